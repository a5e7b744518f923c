/*
 * Edits a client's bank and DP accounts in two grids, plus a block of other bank and DP fields
 * bound through LayoutRoot. Data comes asynchronously over one MasterServiceClient: getRecord
 * loads existing rows, AddClick switches to insert or update mode and calls FillMaster, whose
 * completion builds the lookup editors and seeds blank rows, and a beneficiary-master request
 * fills the list that marks beneficiary DP rows. Grid handlers lock and unlock columns as focus
 * and values change, applying rules such as limiting the default bank row to one, and a DP delete
 * first asks the service for demat records. Dispose aborts the client and detaches handlers.
 */
#pragma warning disable 1591

namespace FenraTo.ClientMaster
{
    using AppControls;
    using TalteTra;
    using FenraTo.MasterProxy;
    using FenraTo.ClientMaster.Helper;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Editors.Settings;
    using DevExpress.Xpf.LayoutControl;
    using DevExpress.Xpf.Docking;
    using System.Windows.Threading;
    using DevExpress.Xpf.Ribbon;
    using DevExpress.Xpf.Bars;
    using DevExpress.Xpf.Core;
    using DevExpress.XtraPrinting;

    public partial class BankDetails : BaseControl, IBaseControl
    {
        public enum Flag
        {
            Y = 0,
            N = 1
        }
        #region Properties

        /// <summary>
        /// Application object cast to the app's own type. Its lcLicVal string decides which bank
        /// columns the constructor shows, whether FillMaster's completion prefills Crtgsname, and
        /// whether CellValueChanged copies masked account text back into Cbankactno.
        /// </summary>
        private FenraTo.App app = (FenraTo.App)Application.Current;
        /// <summary>
        /// One service client shared by every request in this control. FillMaster and getRecord
        /// each create a fresh one, while AddClick and the DP delete path reuse whichever one
        /// exists, so one of those two must run first. Dispose aborts it and detaches its
        /// completion handlers.
        /// </summary>
        private MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Working list of bank rows. CreateRow appends to it and binds it as the bank grid's
        /// ItemsSource, and the load completion replaces it with the loaded rows, so it is usually
        /// the same object as BankDetailContext.
        /// </summary>
        public List<BankDetailsSC> loclientdp = new List<BankDetailsSC>();
        /// <summary>
        /// DP counterpart of loclientdp. CreateRowDP and the load completion use it in the same way
        /// for the DP grid.
        /// </summary>
        public List<DPDetailsSC> loclientdp1 = new List<DPDetailsSC>();
        private ClientInformationSC ClientDataContext = null;
        private StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Reused for several combo editors in getMasterDetailsCompleted. The instance assigned
        /// last holds the product list, and CreateRow and CreateRowDP read their default product
        /// name from it, so both depend on that assignment order.
        /// </summary>
        private ComboBoxEditSettings lcdpidcond = new ComboBoxEditSettings();
        /// <summary>
        /// Bank master rows taken from the first master result. cBankname_Validate looks up a
        /// BankCode here by exact bank name, and AddClick refetches master data while this list is
        /// empty.
        /// </summary>
        private List<BankMasterDetailSC> _lcBankCode = new List<BankMasterDetailSC>();
        /// <summary>
        /// Beneficiary master rows filled by the getBenMasterDetails completion. While it is null,
        /// leaving the Cdpid column skips beneficiary detection entirely.
        /// </summary>
        List<getBenMasterDetailSC> lo = null;
        List<ProductMasterDetailSC> _getProductDetails = new List<ProductMasterDetailSC>();
        /// <summary>
        /// Holds the focused DP row's displayed DP code and DP id. It is built just before the
        /// demat check request and again when a row is matched against cached demat results.
        /// </summary>
        private DPDetailsSC _objDpFilterCriteria = null;
        /// <summary>
        /// Exchange master rows. CreateRowDP takes the first row's Exchcode as a new DP row's
        /// exchange outside insert mode.
        /// </summary>
        private List<ExchMasterDetailSC> _DefaultExch;
        /// <summary>
        /// Last demat check result list. Once it is set, leaving Cdpid or Cdpcode on a row that
        /// matches one of its records unlocks those two columns and drops their editors.
        /// </summary>
        private List<getdematdetails> _loDematDetails;
        public string _lcgetdpid = string.Empty;
        /// <summary>
        /// Smallest Ntrannumber among the loaded bank rows. CellValueChanged swaps this number onto
        /// whichever row becomes default, so the default bank keeps it.
        /// </summary>
        public int lndefaultbroktran = 0;
        /// <summary>
        /// Smallest Ndptransno among the loaded DP rows, computed in the same load completion as
        /// the bank value.
        /// </summary>
        public long lndefaultdpbroktran = 0;
        public string lcDefaultpayoutstatus = string.Empty;
        /// <summary>
        /// Set when the user starts a DP row delete. The demat check completion reads it to decide
        /// whether to delete or flag the focused row, then clears it.
        /// </summary>
        private bool delflag = false;
        /// <summary>
        /// Cutoff compared with DateTime.Now. Before it, FillMaster gives Cpoagiven the Y/N combo
        /// and CreateRowDP unlocks that column for every new row. From the cutoff on, FillMaster
        /// only unlocks it, and CreateRowDP unlocks it only in insert mode.
        /// </summary>
        private DateTime dtPOAgiven = new DateTime(2022, 9, 01);

        /// <summary>
        /// Reads and writes the bank grid's ItemsSource directly, so setting this property rebinds
        /// the grid, and a null value leaves the grid empty.
        /// </summary>
        public List<BankDetailsSC> BankDetailContext
        {
            get { return (List<BankDetailsSC>)gridConBankDetails.ItemsSource; }
            set { gridConBankDetails.ItemsSource = value; }
        }
        /// <summary>
        /// Same pass-through for the DP grid's ItemsSource.
        /// </summary>
        public List<DPDetailsSC> DpDetailContext
        {
            get { return (List<DPDetailsSC>)gridConDpDetails.ItemsSource; }
            set { gridConDpDetails.ItemsSource = value; }
        }
        /// <summary>
        /// Backed by LayoutRoot.DataContext, so every field bound under LayoutRoot follows this
        /// object and is replaced with it.
        /// </summary>
        public BankandDpOtherDetailsSC BankDpDetailContext
        {
            get { return (BankandDpOtherDetailsSC)LayoutRoot.DataContext; }
            set
            {
                // Both DP id lookups are unhooked while the DataContext changes. Rebinding can
                // change their selection, and their SelectedIndexChanged handlers write into
                // BankDpDetailContext, so the rebinding itself must not run them. The handlers are
                // reattached once the new context is in place.
                leCsClientdpid.SelectedIndexChanged -= leCsClientdpid_SelectedIndexChanged;
                leNsClientdpid.SelectedIndexChanged -= leNsClientdpid_SelectedIndexChanged;

                LayoutRoot.DataContext = value;

                leCsClientdpid.SelectedIndexChanged += leCsClientdpid_SelectedIndexChanged;
                leNsClientdpid.SelectedIndexChanged += leNsClientdpid_SelectedIndexChanged;
            }
        }

        #endregion
        /// <summary>
        /// Starts with empty bound lists and an empty context and keeps the client information
        /// passed in. Cell menus and the column chooser stay off until AddClick or the master load
        /// turns editing on.
        /// </summary>
        public BankDetails(ClientInformationSC ClientinformationDataContext)
        {
            InitializeComponent();
            BankDetailContext = new List<BankDetailsSC>();
            DpDetailContext = new List<DPDetailsSC>();
            BankDpDetailContext = new BankandDpOtherDetailsSC();

            // The cNACHUMRN column is shown only for the two licence values tested here and hidden
            // for every other value.
            if (app.lcLicVal == "SSL-000001" || app.lcLicVal == "MAG-000001")
            {
                gridConBankDetails.Columns["cNACHUMRN"].Visible = true;
            }
            else
            {
                gridConBankDetails.Columns["cNACHUMRN"].Visible = false;
            }
            // A null value here changes how getMasterDetailsCompleted seeds the first bank row: it
            // shows the auto filter row instead of resetting loclientdp.
            ClientDataContext = ClientinformationDataContext;
            grVWBankDetail.IsRowCellMenuEnabled = false;
            grVWDpDetail.IsRowCellMenuEnabled = false;
            grVWBankDetail.HideColumnChooser();
            grVWDpDetail.HideColumnChooser();
            grVWBankDetail.DisposReq = grVWDpDetail.DisposReq = false;

            // Chooses between the masked and the plain account number column by licence value.
            // Both branches also remove one column by position and move CBankAcNo or
            // CBankAcNounmasked, so every positional index used later, such as Columns[1] or
            // Columns[9] in getMasterDetailsCompleted, counts columns after this removal.
            if (app.lcLicVal == "FOR-000001")
            {
                gridConBankDetails.Columns["cMaskedbankactno"].Visible = true;
                gridConBankDetails.Columns["Cbankactno"].Visible = false;
                CBankAcNo.VisibleIndex = 2;
                gridConBankDetails.Columns.RemoveAt(3);
                CBankAcNounmasked.VisibleIndex = 17;
            }
            else
            {
                gridConBankDetails.Columns["cMaskedbankactno"].Visible = false;
                gridConBankDetails.Columns["Cbankactno"].Visible = true;
                gridConBankDetails.Columns.RemoveAt(2);
                CBankAcNounmasked.VisibleIndex = 2;
            }
        }
        /// <summary>
        /// Creates a new service client and requests master lists with code 35. The completion
        /// handler builds all the lookup editors, and the client created here is the one AddClick
        /// then reuses for the beneficiary request.
        /// </summary>
        private void FillMaster()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            _MasterProxy.getMasterDetailsAsync(35, null);
        }
        public void AddClick(string UserAction)
        {

            // Clearing the bank lookup here makes the next test true, so every Inserted or Updated
            // call refetches master data through FillMaster.
            if (UserAction != null)
                leBankName.ItemsSource = null;

            loclientdp = new List<Model.BankDetailsSC>();
            loclientdp1 = new List<DPDetailsSC>();
            if (_static == null)
                _static = new StaticCollection();
            if (leBankName.ItemsSource == null || _lcBankCode.Count == 0)
            {
                if (UserAction == "Inserted" || UserAction == "Updated")
                    FillMaster();
            }

            if (UserAction.Substring(0, 1) == "I")
            {
                if (BankDpDetailContext != null)
                    BankDpDetailContext.IsReadOnly = false;

                // When the tab container is not active, any context left null by a load with no
                // rows is replaced with an empty one, so the grids and LayoutRoot always have an
                // object to bind to.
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
                        BankDpDetailContext = new BankandDpOtherDetailsSC();

                    BankDpDetailContext.IsReadOnly = false;
                }
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // Update mode enables row cell menus and locks every bank column but the last. DP
                // columns are locked too, except Cbenaccount and Cpoagiven, which are left as they
                // are so existing rows can still change those two flags.
                grVWBankDetail.IsRowCellMenuEnabled = true;
                grVWDpDetail.IsRowCellMenuEnabled = true;

                BankDpDetailContext.IsReadOnly = false;
                for (int i = 0; i < gridConBankDetails.Columns.Count - 1; i++)
                {
                    gridConBankDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }

                for (int i = 0; i < gridConDpDetails.Columns.Count - 1; i++)
                {
                    if (gridConDpDetails.Columns[i].FieldName != "Cbenaccount" && gridConDpDetails.Columns[i].FieldName != "Cpoagiven")
                        gridConDpDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                if (BankDpDetailContext != null)
                    BankDpDetailContext.IsReadOnly = false;
            }

            // The beneficiary master is requested with an empty client code, and its completion
            // fills lo. This call uses _MasterProxy as it already stands, so FillMaster or
            // getRecord must have created it first.
            if (UserAction != null)
            {
                string lcClientcode = string.Empty;
                _MasterProxy.getBenMasterDetailsCompleted += new EventHandler<getBenMasterDetailsCompletedEventArgs>(_MasterProxy_getBenMasterDetailsCompleted);
                _MasterProxy.getBenMasterDetailsAsync(lcClientcode, null);
            }

            // Grid navigation handlers are attached here rather than in the constructor, so the
            // column lock rules apply only after AddClick has run.
            gridConBankDetails.CurrentItemChanged += new CurrentItemChangedEventHandler(gridConBankDetails_CurrentItemChanged);
            gridConBankDetails.CurrentColumnChanged += new CurrentColumnChangedEventHandler(gridConBankDetails_CurrentColumnChanged);
            gridConDpDetails.CurrentColumnChanged += new CurrentColumnChangedEventHandler(gridConDpDetails_CurrentColumnChanged);
            gridConDpDetails.CurrentItemChanged += new CurrentItemChangedEventHandler(gridConDpDetails_CurrentItemChanged);
        }
        private void grVWDpDetail_GotFocus(object sender, RoutedEventArgs e)
        {

        }
        /// <summary>
        /// In insert mode only, when the selection moves while the Cdefault column is current and
        /// more than one bank row is marked default, shows an error and clears Cdefault on the row
        /// just above the focused one.
        /// </summary>
        private void gridConBankDetails_SelectedItemChanged(object sender, SelectedItemChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    int lndefault = Convert.ToInt32(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, gridConBankDetails.Columns["Cdefault"]));

                    var list1 = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                    if (gridConBankDetails.ItemsSource != null && UserAction.CrudState == "Inserted")
                    {
                        if (gridConBankDetails.CurrentColumn.FieldName == "Cdefault")
                        {
                            // Counts rows whose Cdefault is true across the whole bound list, not
                            // only the visible rows.
                            IEnumerable<BankDetailsSC> list2 = list1.Where(j => j.Cdefault == true);
                            List<BankDetailsSC> lnlist2 = new List<BankDetailsSC>();
                            gridConBankDetails.Columns["Cdelbankflag"].AllowFocus = true;
                            lnlist2.AddRange(list2.ToList());
                            if (lnlist2.Count > 1)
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
        /// Applies the bank grid's two linked lock rules whenever the focused row changes: Cdefault
        /// is editable only on a row whose Cdelbankflag is set, and Cdelbankflag only on a row
        /// whose Cdefault is set. The same rules are repeated in CurrentColumnChanged,
        /// CellValueChanging and CellValueChanged, so changing one rule means changing all four.
        /// </summary>
        private void gridConBankDetails_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (grVWBankDetail.FocusedRowHandle >= 0)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        // The | operator binds tighter than &&, so this reads as ItemsSource not
                        // null and CrudState either Inserted or Updated.
                        if (gridConBankDetails.ItemsSource != null && UserAction.CrudState == "Inserted" | UserAction.CrudState == "Updated")
                        {
                            if (gridConBankDetails.CurrentColumn.FieldName == "Cdefault")
                            {
                                bool lbtemp = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag"));

                                if (lbtemp)
                                {
                                    gridConBankDetails.Columns["Cdefault"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                                else
                                {
                                    // When Cdefault is locked, a second default is resolved by
                                    // clearing Cdefault on the row above the focused one and
                                    // stopping. For example, defaults on rows 0 and 1 with row 1
                                    // focused leave only row 1 as default.
                                    gridConBankDetails.Columns["Cdefault"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    var list1 = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                                    IEnumerable<BankDetailsSC> list2 = list1.Where(j => j.Cdefault == true);
                                    List<BankDetailsSC> lnlist2 = new List<BankDetailsSC>();
                                    gridConBankDetails.Columns["Cdelbankflag"].AllowFocus = true;
                                    lnlist2.AddRange(list2.ToList());
                                    if (lnlist2.Count > 1)
                                    {

                                        gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle - 1, "Cdefault", false);
                                        return;
                                    }
                                }
                            }
                            if (gridConBankDetails.CurrentColumn.FieldName == "Cdelbankflag")
                            {
                                bool lbtemp = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault"));

                                if (lbtemp)
                                {
                                    gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                                else
                                {
                                    gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.False; ;
                                }
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Applies the same lock rules as CurrentItemChanged, but runs when the focused column
        /// changes. Here a surplus default is cleared on the focused row itself, and the
        /// CurrentColumn null checks cover the moment when no column is focused.
        /// </summary>
        private void gridConBankDetails_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (grVWBankDetail.FocusedRowHandle >= 0)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        // As above, | groups the two CrudState tests before && is applied.
                        if (gridConBankDetails.ItemsSource != null && gridConBankDetails.Columns.Count > 0 && UserAction.CrudState == "Inserted" | UserAction.CrudState == "Updated")
                        {

                            if (gridConBankDetails.CurrentColumn != null && gridConBankDetails.CurrentColumn.FieldName == "Cdefault")
                            {
                                bool lbtemp = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag"));

                                if (lbtemp)
                                {
                                    gridConBankDetails.Columns["Cdefault"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                                else
                                {
                                    gridConBankDetails.Columns["Cdefault"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;


                                    var list1 = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                                    IEnumerable<BankDetailsSC> list2 = list1.Where(j => j.Cdefault == true);
                                    List<BankDetailsSC> lnlist2 = new List<BankDetailsSC>();
                                    gridConBankDetails.Columns["Cdelbankflag"].AllowFocus = true;
                                    lnlist2.AddRange(list2.ToList());
                                    if (lnlist2.Count > 1)
                                    {
                                        gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault", false);
                                    }
                                }
                            }
                            if (gridConBankDetails.CurrentColumn != null && gridConBankDetails.CurrentColumn.FieldName == "Cdelbankflag")
                            {
                                bool lbtemp = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault"));

                                if (lbtemp)
                                {
                                    gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                                else
                                {
                                    gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.False; ;
                                }
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Builds every lookup editor from the master lists and, in insert or update mode, seeds
        /// the first blank bank and DP rows. Result items are read by position: 0 banks, 1 DP
        /// masters, 2 exchanges, 3 products, 31 NSDL and 32 CDSL entries.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> Result = null;
            // IsLoading is cleared before the error checks, so the loading state ends even when
            // those checks stop the rest of the method.
            IsLoading = false;
            // DeCompressor.ErrorHandle and Execute gate all the work. If either returns false,
            // nothing below runs and the grids keep their previous editors.
            if (DeCompressor.ErrorHandle(e.Error, this.ToString(), null, string.Empty))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out Result, false, this.ToString(), string.Empty))
                {
                    // Both views are opened for editing, but every column except the last is
                    // locked, so cells become editable only where the navigation handlers unlock
                    // them. DpName is the one DP column unlocked up front.
                    grVWBankDetail.AllowEditing = true;
                    grVWDpDetail.AllowEditing = true;
                    for (int i = 0; i < gridConBankDetails.Columns.Count - 1; i++)
                    {
                        gridConBankDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }

                    for (int i = 0; i < gridConDpDetails.Columns.Count - 1; i++)
                    {
                        gridConDpDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }

                    DpName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    // The bank lookup is sorted by name and uses the name as both display and
                    // value, so the grid stores BankName. cBankname_Validate then derives BankCode
                    // from _lcBankCode.
                    _lcBankCode = DeCompressor.Execute<List<BankMasterDetailSC>>(Result[0].ListItem, string.Empty);
                    leBankName.ItemsSource = _lcBankCode.OrderBy(i => i.BankName);
                    leBankName.DisplayMember = "BankName";
                    leBankName.ValueMember = "BankName";
                    // The positional bank column indexes used here (1, 3, 6, 9, 10 and 11) count
                    // columns after the constructor removed one. Reordering the columns or
                    // changing that removal moves these editors onto other fields.
                    gridConBankDetails.Columns[1].EditSettings = leBankName;

                    // Each editor below gets its own ComboBoxEditSettings instance. lcdpidcond is
                    // only a reused variable, and whichever instance it holds last is what
                    // CreateRow reads.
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

                    List<DPMasterDetailSC> lcDpCode = DeCompressor.Execute<List<DPMasterDetailSC>>(Result[1].ListItem, string.Empty);
                    // DP masters are bound as a List so that gridConDpDetails_CurrentColumnChanged
                    // can cast _DpCode.ItemsSource back to List<DPMasterDetailSC> to find a DP
                    // name. The ToList call is what makes that cast succeed.
                    _DpCode.ItemsSource = lcDpCode.OrderBy(i => i.DpName).ToList();
                    _DpCode.DisplayMember = "DpCode";
                    _DpCode.ValueMember = "DpCode";
                    gridConDpDetails.Columns["Cdpid"].EditSettings = _DpCode;

                    // The exchange lookup shows and stores Exchcode, and its popup is widened to
                    // 300.
                    ComboBoxEditSettings leexchname = new ComboBoxEditSettings();
                    leexchname.AutoComplete = true;
                    leexchname.PopupWidth = 300;
                    leexchname.ItemsSource = DeCompressor.Execute<List<ExchMasterDetailSC>>(Result[2].ListItem, string.Empty);
                    // _DefaultExch comes from a second Execute call on the same exchange list and
                    // is kept for CreateRowDP's default exchange.
                    _DefaultExch = DeCompressor.Execute<List<ExchMasterDetailSC>>(Result[2].ListItem, string.Empty);
                    leexchname.AutoComplete = true;
                    leexchname.ImmediatePopup = true;
                    leexchname.DisplayMember = "Exchcode";
                    leexchname.ValueMember = "Exchcode";
                    gridConDpDetails.Columns["Cexchangecode"].EditSettings = leexchname;

                    lcdpidcond = new ComboBoxEditSettings();
                    lcdpidcond.DisplayMember = "DisplayMember";
                    lcdpidcond.ValueMember = "CValueMember";
                    lcdpidcond.ItemsSource = _static.Flag;
                    lcdpidcond.AutoComplete = true;
                    lcdpidcond.ImmediatePopup = true;
                    // DP columns 5 to 11 get the Y/N editor, except Productcode and Cpoagiven,
                    // which keep their own editors. CDdpiflag is also set by name, wherever it
                    // sits in the column order.
                    for (int i = 5; i < 12; i++)
                    {
                        if (gridConDpDetails.Columns[i].FieldName != "Productcode" && gridConDpDetails.Columns[i].FieldName != "Cpoagiven")
                            gridConDpDetails.Columns[i].EditSettings = lcdpidcond;
                    }
                    gridConDpDetails.Columns["CDdpiflag"].EditSettings = lcdpidcond;

                    // Before the dtPOAgiven cutoff, Cpoagiven uses the Y/N combo. From the cutoff
                    // on, it keeps its own editor and is unlocked instead.
                    if (DateTime.Now < dtPOAgiven.Date)
                    {
                        gridConDpDetails.Columns["Cpoagiven"].EditSettings = lcdpidcond;
                    }
                    else
                        gridConDpDetails.Columns["Cpoagiven"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    // From here on, lcdpidcond holds the product editor. It is assigned to bank
                    // column 9 and the DP Productname column only after the NSDL and CDSL lookups
                    // are set up, and it stays in lcdpidcond for CreateRow and CreateRowDP.
                    _getProductDetails = DeCompressor.Execute<List<ProductMasterDetailSC>>(Result[3].ListItem, string.Empty);
                    lcdpidcond = new ComboBoxEditSettings();
                    lcdpidcond.ItemsSource = _getProductDetails;
                    lcdpidcond.DisplayMember = "Productname";
                    lcdpidcond.ValueMember = "Productname";
                    lcdpidcond.AutoComplete = true;
                    lcdpidcond.ImmediatePopup = true;

                    // NSDL entries are kept when their Nsdpid contains "IN" or equals a single
                    // space. The CDSL filter below uses the opposite test, so an id containing
                    // "IN" goes only to the NSDL lookup and a single-space id appears in both.
                    // Each lookup is left unchanged if its list is null or empty.
                    List<NSDLMasterDetailSC> lc_NSDL = DeCompressor.Execute<List<NSDLMasterDetailSC>>(Result[31].ListItem, string.Empty);
                    if (lc_NSDL != null && lc_NSDL.Count > 0)
                    {
                        leNsClientdpid.ItemsSource = lc_NSDL.Where(x => x.Nsdpid.Contains("IN") | x.Nsdpid == " ").OrderBy(i => i.Nsdpid).ToList();
                        leNsClientdpid.DisplayMember = "Nsdpid";
                        leNsClientdpid.ValueMember = "Nsdpid";
                        leNsClientdpid.AutoComplete = true;
                    }

                    List<CDSLMasterDetailSC> lc_CDSL = DeCompressor.Execute<List<CDSLMasterDetailSC>>(Result[32].ListItem, string.Empty);

                    if (lc_CDSL != null && lc_CDSL.Count > 0)
                    {
                        leCsClientdpid.ItemsSource = lc_CDSL.Where(x => !x.Csdpid.Contains("IN") | x.Csdpid == " ").OrderBy(i => i.Csdpid).ToList();
                        leCsClientdpid.DisplayMember = "Csdpid";
                        // The CDSL lookup shows Csdpid but stores Csdpcode as its value.
                        // leCsClientdpid_SelectedIndexChanged reads both from the selected item.
                        leCsClientdpid.ValueMember = "Csdpcode";
                        leCsClientdpid.AutoComplete = true;
                        leCsClientdpid.ImmediatePopup = true;
                    }

                    // The same product editor instance serves the bank grid's column 9 and the DP
                    // Productname column, so they share one item list.
                    gridConBankDetails.Columns[9].EditSettings = lcdpidcond;
                    gridConDpDetails.Columns["Productname"].EditSettings = lcdpidcond;
                    gridConDpDetails.CurrentColumnChanged += new CurrentColumnChangedEventHandler(gridConDpDetails_CurrentColumnChanged);


                    // In insert or update mode, an empty grid gets a first row: the bank grid
                    // through CreateRow and the DP grid through CreateRowDP. Both must run here,
                    // after the product editor exists, because they take their default product
                    // from it.
                    if (UserAction.CrudState != null)
                    {
                        if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                        {
                            grVWBankDetail.IsRowCellMenuEnabled = true;
                            grVWDpDetail.IsRowCellMenuEnabled = true;
                            if (gridConBankDetails.VisibleRowCount == 0)
                            {
                                // With no client information passed to the constructor, the auto
                                // filter row is shown. With it, loclientdp is reset first so
                                // CreateRow falls back to the grid's own list, and the editor
                                // CreateRow opened is closed again.
                                if (ClientDataContext == null)
                                {
                                    grVWBankDetail.ShowAutoFilterRow = true;
                                    CreateRow();
                                    // Except under the licence value tested here, the first row's
                                    // Crtgsname is prefilled with the client's full name, or with
                                    // an empty string when that name is null.
                                    if (app.lcLicVal != "CSL-000001")
                                        gridConBankDetails.SetCellValue(0, "Crtgsname", ((object)Clientcode.ClientFullName == null ? string.Empty : Clientcode.ClientFullName.ToString()));
                                }
                                else
                                {
                                    loclientdp = new List<BankDetailsSC>();
                                    CreateRow();
                                    gridConBankDetails.CurrentColumn = gridConBankDetails.Columns["BankName"];
                                    gridConBankDetails.View.CloseEditor();
                                    if (app.lcLicVal != "CSL-000001")
                                        gridConBankDetails.SetCellValue(0, "Crtgsname", ((object)Clientcode.ClientFullName == null ? string.Empty : Clientcode.ClientFullName.ToString()));
                                }
                            }
                            // The DP grid is seeded independently of the bank grid, so a client
                            // with bank rows but no DP rows still gets one blank DP row.
                            if (gridConDpDetails.VisibleRowCount == 0)
                            {
                                loclientdp1 = new List<DPDetailsSC>();
                                CreateRowDP();
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// When a bank cell editor closes in insert or update mode, warns about an empty bank name
        /// or account number on the focused row and marks the event handled. Nothing is rolled
        /// back; the messages only point the user at the column.
        /// </summary>
        private void grVWBankDetail_HiddenEditor(object sender, EditorEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var lc = gridConBankDetails.GetFocusedRowCellValue("BankName");
                    if (lc != null)
                    {
                        // The && operator binds tighter than ||, so this warns either when the
                        // BankName cell was just cleared or whenever the row's bank name is blank,
                        // whichever column was edited. A null BankName on the row skips both
                        // checks.
                        if (e.Column.FieldName == "BankName" && e.Value == null || string.IsNullOrWhiteSpace(lc.ToString()))
                            MessageHelper.Show("Bank Name can not be left Empty", "Message Box", true, gridConBankDetails, gridConBankDetails.Columns[e.Column.FieldName]);

                        if (lc != null)
                        {
                            var lc1 = gridConBankDetails.GetFocusedRowCellValue("Cbankactno");
                            // The same precedence applies, so a blank or null account number
                            // raises the message whichever column was being edited.
                            if (lc1 == null && e.Column.FieldName == "Cbankactno" || string.IsNullOrWhiteSpace(Convert.ToString(lc1)))
                                MessageHelper.Show("Bank Account No can not be left Empty", "Message Box", true, gridConBankDetails, gridConBankDetails.Columns["Cbankactno"]);
                        }
                    }
                    e.Handled = true;
                }
            }
        }
        /// <summary>
        /// Drives the DP grid's field rules as the user leaves a column. e.OldColumn names the
        /// column just left, and that column's value decides what to fill in and which other
        /// columns to lock or unlock. A final check against cached demat results can reopen Cdpid
        /// and Cdpcode as plain text columns.
        /// </summary>
        private void gridConDpDetails_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (grVWDpDetail.FocusedRowHandle >= 0)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                    {
                        if (gridConDpDetails.ItemsSource != null && gridConDpDetails.Columns.Count > 0)
                        {
                            var lndpid = grVWDpDetail.FocusedRowHandle;
                            // Cbenaccount is unlocked on every column move, so the beneficiary
                            // flag stays editable throughout insert and update.
                            gridConDpDetails.Columns["Cbenaccount"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            // Leaving Cdpid looks the DP up twice: by code in the DP master to
                            // fill CDpName, and by DP id plus DP code in the beneficiary list lo.
                            // Both lookups compare trimmed strings.
                            if (e.OldColumn.FieldName == "Cdpid")
                            {
                                if (lo != null)
                                {
                                    var _SelDpid = gridConDpDetails.GetFocusedRowCellValue(gridConDpDetails.Columns["Cdpid"]);
                                    var _SelDCode = gridConDpDetails.GetFocusedRowCellValue(gridConDpDetails.Columns["Cdpcode"]); ;
                                    List<DPMasterDetailSC> list1 = _DpCode.ItemsSource as List<DPMasterDetailSC>;
                                    if (list1 != null)
                                    {
                                        DPMasterDetailSC loRes = list1.Where(x => x.DpCode.Trim() == Convert.ToString(_SelDpid).Trim()).FirstOrDefault();
                                        if (loRes != null)
                                            gridConDpDetails.SetFocusedRowCellValue("CDpName", loRes.DpName);
                                        loRes = null;
                                    }
                                    if (_SelDpid != null && _SelDCode != null)
                                    {

                                        // A beneficiary match marks the row as a beneficiary
                                        // account, copies its description and product, resets the
                                        // DDPI, POA, restrict and margin flags to N and unlocks
                                        // three of them. No match sets Cbenaccount to N and locks
                                        // CDdpiflag.
                                        var sellist = lo.Where(i => i.Cbendpid.Trim() == _SelDpid.ToString().Trim() && i.Cbendpcode.Trim() == _SelDCode.ToString().Trim()).ToList();
                                        if (sellist != null && sellist.Count > 0)
                                        {
                                            gridConDpDetails.SetFocusedRowCellValue("Cbenificiaryaccount", sellist.FirstOrDefault().cDescription);
                                            gridConDpDetails.SetFocusedRowCellValue("Cbenaccount", "Y");
                                            ((DPDetailsSC)gridConDpDetails.SelectedItem).Productname = sellist.FirstOrDefault().ProductDesc;

                                            ((DPDetailsSC)gridConDpDetails.SelectedItem).Productcode = (int)Convert.ToInt16(sellist.FirstOrDefault().NProductCode);
                                            gridConDpDetails.SetFocusedRowCellValue("CDdpiflag", "N");
                                            gridConDpDetails.SetFocusedRowCellValue("Cpoagiven", "N");
                                            gridConDpDetails.SetFocusedRowCellValue("Crestrict", "N");
                                            gridConDpDetails.SetFocusedRowCellValue("Cmarginbenifit", "N");
                                            gridConDpDetails.Columns["CDdpiflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                            gridConDpDetails.Columns["Crestrict"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                            gridConDpDetails.Columns["Cmarginbenifit"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                                        }
                                        else
                                        {
                                            gridConDpDetails.SetFocusedRowCellValue("Cbenaccount", "N");
                                            gridConDpDetails.Columns["CDdpiflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                        }
                                    }
                                }
                            }
                            else if (e.OldColumn.FieldName == "Ndefault")
                            {
                                bool lcDefaultSet = Convert.ToBoolean(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Ndefault"));
                                if (lcDefaultSet)
                                {
                                    gridConDpDetails.SetFocusedRowCellValue("Crestrict", "N");
                                    gridConDpDetails.Columns["Crestrict"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                    gridConDpDetails.Columns["Cdeldpflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;


                                    var lndefault = Convert.ToInt32(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, gridConDpDetails.Columns["Ndefault"]));
                                    var list1 = gridConDpDetails.ItemsSource as List<DPDetailsSC>;
                                    IEnumerable<DPDetailsSC> list2 = list1.Where(j => j.Ndefault == true);
                                    List<DPDetailsSC> lnlist2 = new List<DPDetailsSC>();
                                    lnlist2.AddRange(list2.ToList());
                                    if (lnlist2.Count > 1)
                                    {
                                        MessageHelper.Show("Default Record is set for more than 1 record");
                                        gridConDpDetails.SetCellValue(grVWDpDetail.FocusedRowHandle, "Ndefault", false);
                                    }
                                }
                                else
                                {
                                    gridConDpDetails.Columns["Cdeldpflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    gridConDpDetails.Columns["Crestrict"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                }
                            }
                            else if (e.OldColumn.FieldName == "CDdpiflag")
                            {
                                string lcDdpiflag = (gridConDpDetails.GetFocusedRowCellValue("CDdpiflag")).ToString();
                                gridConDpDetails.SetFocusedRowCellValue("Cmarginbenifit", lcDdpiflag);
                                if (lcDdpiflag == "Y")
                                {
                                    gridConDpDetails.Columns["Cmarginbenifit"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                }
                                else
                                {
                                    gridConDpDetails.Columns["Cmarginbenifit"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                            }
                            else if (e.OldColumn.FieldName == "Cdeldpflag")
                            {
                                // The delete flag stays editable only on the default DP row; on
                                // any other row it is locked.
                                bool lcDefaultSet = Convert.ToBoolean(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Ndefault"));
                                if (lcDefaultSet)
                                {
                                    gridConDpDetails.Columns["Cdeldpflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                                else
                                {
                                    gridConDpDetails.Columns["Cdeldpflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                }
                            }
                            else if (e.OldColumn.FieldName == "Crestrict")
                            {
                                string lcBenAcc = (gridConDpDetails.GetFocusedRowCellValue("Cbenaccount")).ToString();
                                bool lcDefaultSet = Convert.ToBoolean(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Ndefault"));
                                string lcRestrict = (gridConDpDetails.GetFocusedRowCellValue("Crestrict")).ToString();
                                if (lcRestrict == "Y")
                                {
                                    if (lcBenAcc == "Y" || lcDefaultSet)
                                    {
                                        MessageHelper.Show("Beneficiary account cannot be Restrict Y");
                                        gridConDpDetails.SetFocusedRowCellValue("Crestrict", "N");
                                        gridConDpDetails.Columns["Crestrict"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                    }
                                    else
                                    {
                                        gridConDpDetails.Columns["Ndefault"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                    }
                                }
                                else if (lcRestrict == "N")
                                {
                                    gridConDpDetails.Columns["Ndefault"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                }
                            }
                            else if (e.OldColumn.FieldName == "Cbenaccount")
                            {
                                string lcBenAcc = Convert.ToString(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Cbenaccount"));
                                if (lcBenAcc == "Y")
                                {
                                    gridConDpDetails.Columns["CDdpiflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                    gridConDpDetails.Columns["Cpoagiven"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                                else
                                {
                                    gridConDpDetails.Columns["CDdpiflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    gridConDpDetails.Columns["Cpoagiven"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                }
                            }
                            // After leaving Cdpid or Cdpcode, a cached demat record for this
                            // client with the same displayed DP code and id unlocks both columns
                            // and removes their editors, so they edit as plain text. Nothing
                            // happens here until a DP delete check has filled _loDematDetails.
                            if (e.OldColumn.FieldName == "Cdpid" || e.OldColumn.FieldName == "Cdpcode")
                            {
                                if (_loDematDetails != null)
                                {
                                    _objDpFilterCriteria = new DPDetailsSC();
                                    _objDpFilterCriteria.Cdpcode = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, gridConDpDetails.Columns["Cdpcode"]);
                                    _objDpFilterCriteria.Cdpid = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, gridConDpDetails.Columns["Cdpid"]);
                                    getdematdetails lodp = _loDematDetails.Find(i => i.CCLIENTCODE == Clientcode.ClientID && i.DpCode == _objDpFilterCriteria.Cdpcode && i.DpId == _objDpFilterCriteria.Cdpid);
                                    if (lodp != null)
                                    {
                                        gridConDpDetails.Columns["Cdpid"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                        gridConDpDetails.Columns["Cdpcode"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                        gridConDpDetails.Columns["Cdpid"].EditSettings = null;
                                        gridConDpDetails.Columns["Cdpcode"].EditSettings = null;

                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        private void gridConDpDetails_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
        }

        /// <summary>
        /// Rejects a client DP code shorter than eight characters by cancelling the whole row edit.
        /// For example, "1234567" (seven characters) is refused and "12345678" is accepted. A null
        /// value converts to an empty string and is refused too, while longer codes pass this
        /// check.
        /// </summary>
        private void clCdpcode_Validate(object sender, GridCellValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    string lc = Convert.ToString(e.Value);
                    int _len = lc.Length;
                    if (_len < 8)
                    {
                        MessageHelper.Show("Client dp code should be 8 digit", "Alert", true, gridConDpDetails, gridConDpDetails.Columns[e.Column.FieldName]);
                        grVWDpDetail.CancelRowEdit();
                    }
                }
            }
        }
        /// <summary>
        /// A blank name cancels the row edit. Otherwise BankCode is set from the first _lcBankCode
        /// entry with exactly that name, and an unknown name leaves BankCode unchanged. A null
        /// value skips both branches.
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
                            string _getBankName = e.Value.ToString();
                            var _result = _lcBankCode.Where(i => i.BankName == _getBankName).ToList();
                            if (_result.Count > 0)
                                gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle, "BankCode", _result.FirstOrDefault().BankCode);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Replaces lo with the beneficiary list when a result arrives. Execute writes that list
        /// through its out parameter, so the empty body is enough. A null result leaves the
        /// previous lo in place.
        /// </summary>
        private void _MasterProxy_getBenMasterDetailsCompleted(object sender, getBenMasterDetailsCompletedEventArgs e)
        {
            if (e.Result != null)
            {
                lo = new List<getBenMasterDetailSC>();
                if (DeCompressor.ErrorHandle(e.Error, this.ToString(), null, string.Empty) && DeCompressor.Execute<List<getBenMasterDetailSC>>(e.Result, e.Error, out lo))
                {
                }
            }
        }
        /// <summary>
        /// Loads the client's bank and DP data; an empty or null client code sends nothing. The
        /// bound lists are emptied and IsLoading is set before the request, and a fresh service
        /// client is created that later AddClick and delete calls reuse. RecordNo is passed through
        /// unchanged.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                IsLoading = true;
                BankDetailContext = new List<BankDetailsSC>();
                DpDetailContext = new List<DPDetailsSC>();
                BankDpDetailContext = new BankandDpOtherDetailsSC();
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getBankandDpDetailsCompleted += new EventHandler<getBankandDpDetailsCompletedEventArgs>(_MasterProxy_getBankandDpDetailsCompleted);
                _MasterProxy.getBankandDpDetailsAsync(RecordNo, Clientcode, string.Empty, string.Empty, null);
            }
        }
        /// <summary>
        /// Appends a blank bank row, or reuses the blank row already there, then binds loclientdp,
        /// moves to the last row and opens the BankName editor. The default product name comes from
        /// the first item in lcdpidcond's product list, so this method runs only after
        /// getMasterDetailsCompleted has built that editor.
        /// </summary>
        private void CreateRow()
        {
            var list1 = lcdpidcond.ItemsSource as List<ProductMasterDetailSC>;
            // An empty working list is swapped for the grid's own list, so rows loaded by
            // getRecord are kept and the new row is appended to them.
            if (loclientdp == null || loclientdp.Count == 0)
            {
                loclientdp = gridConBankDetails.ItemsSource as List<Model.BankDetailsSC>;
            }

            if (loclientdp != null)
            {
                // A new row is added only if no row exists with both the bank name and the account
                // number blank. Otherwise the existing blank row is reused. A null name or
                // number counts as blank.
                List<BankDetailsSC> lcemptylist = loclientdp.Where(p => string.IsNullOrWhiteSpace(p.BankName) & string.IsNullOrWhiteSpace(p.Cbankactno)).ToList();

                // A row added to an existing list is not marked default, while the rows created
                // below for a missing list are, so the first bank row of a new client starts as
                // default.
                if (lcemptylist.Count == 0)
                {
                    loclientdp.Add(new Model.BankDetailsSC
                    {
                        BankCode = string.Empty,
                        Ntrannumber = 0,
                        Cbankactno = string.Empty,
                        cMaskedbankactno = string.Empty,
                        Nbankacttype = "Savings",
                        Cbranchcode = string.Empty,
                        Cbankmicrcode = string.Empty,
                        Productname = list1.FirstOrDefault().Productname.Trim().ToString(),
                        Cpoagiven = "N",
                        Cwmsflag = "N",
                        Cdefaultmode = " ",
                        BankName = string.Empty,
                        cNACHUMRN = "",
                        cupiid = ""
                    }
                    );
                }
                else
                {
                    // A blank row is already present. The grid is rebound only if its list is
                    // empty, and the method returns before moving focus.
                    IEnumerable<BankDetailsSC> list = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                    if (list != null)
                    {
                        if (list.Count() == 0)
                            gridConBankDetails.ItemsSource = loclientdp;
                        return;
                    }
                    else
                    {
                        // No List is bound to the grid, so a new list is started with a single
                        // default row.
                        loclientdp = new List<Model.BankDetailsSC>();
                        loclientdp.Add(new Model.BankDetailsSC
                        {
                            Nbankacttype = "Savings",
                            Productname = list1.FirstOrDefault().Productname.Trim().ToString(),
                            Cpoagiven = "N",
                            Cwmsflag = "N",
                            Cdefaultmode = " ",
                            Cdefault = true,
                            cNACHUMRN = " ",
                            cupiid = " "
                        }
                            );
                    }
                }
            }
            else
            {
                // With no list at all, the same single default row is created.
                loclientdp = new List<Model.BankDetailsSC>();
                loclientdp.Add(new Model.BankDetailsSC
                {
                    Nbankacttype = "Savings",
                    Productname = list1.FirstOrDefault().Productname.Trim().ToString(),
                    Cpoagiven = "N",
                    Cwmsflag = "N",
                    Cdefaultmode = " ",
                    Cdefault = true,
                    cNACHUMRN = " ",
                    cupiid = " "
                }
                    );
            }

            // Rebinding, moving to the last row and refreshing happen before BankName is chosen,
            // so the editor opens on the last row.
            gridConBankDetails.ItemsSource = loclientdp;
            grVWBankDetail.MoveLastRow();
            gridConBankDetails.RefreshData();
            gridConBankDetails.CurrentColumn = gridConBankDetails.Columns["BankName"];
            gridConBankDetails.View.ShowEditor();
        }
        /// <summary>
        /// DP counterpart of CreateRow: a row whose Cdpcode is blank counts as the empty row. In
        /// insert mode, a new row is prefilled with the DefaultDpDetails DP code, DP id and
        /// exchange; other modes take the first exchange from _DefaultExch. After binding, the
        /// method locks DP columns 5 to 10 except Cpoagiven and focuses Cdpcode.
        /// </summary>
        private void CreateRowDP()
        {
            var list1 = lcdpidcond.ItemsSource as List<ProductMasterDetailSC>;
            var Cben = (string)gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Cbenificiaryaccount");
            if (loclientdp1 == null || loclientdp1.Count == 0)
            {
                loclientdp1 = gridConDpDetails.ItemsSource as List<DPDetailsSC>;
            }
            if (loclientdp1 != null)
            {
                // Only a blank Cdpcode marks a row as empty here, unlike CreateRow, which also
                // needs a blank account number.
                List<DPDetailsSC> lcemptylist = loclientdp1.Where(p => string.IsNullOrWhiteSpace(p.Cdpcode)).ToList();
                if (lcemptylist.Count == 0)
                {
                    loclientdp1.Add(new DPDetailsSC
                    {
                        Cdpcode = Convert.ToString(UserAction.CrudState) == "Inserted" ? DefaultDpDetails.DpCode : string.Empty,
                        Cdpid = Convert.ToString(UserAction.CrudState) == "Inserted" ? DefaultDpDetails.DpID : string.Empty,
                        Cexchangecode = Convert.ToString(UserAction.CrudState) == "Inserted" ? DefaultDpDetails.Exchange : _DefaultExch != null ? _DefaultExch.FirstOrDefault().Exchcode.ToString() : string.Empty,
                        Cbenaccount = "N",
                        Cpoagiven = "N",
                        Crestrict = "N",
                        Cdpproddesc = list1 != null ? list1.FirstOrDefault().Productname.Trim().ToString() : string.Empty,
                        Cmarginbenifit = "N",
                        Cdefault = "N",
                        Ndptransno = 0,
                        CDprecoveryflag = "N",
                        nSpicepoa = 0,
                        nSpicenonpoa = 0,
                        CDdpiflag="N"
                    }
                    );
                }
                else
                {
                    // When a blank DP row already exists, no row is added. Focus moves to the last
                    // row with the Cdpcode editor open, and the method returns before the column
                    // locks below.
                    IEnumerable<DPDetailsSC> list = gridConDpDetails.ItemsSource as List<DPDetailsSC>;
                    if (list != null)
                    {
                        if (list.Count() == 0)
                            gridConDpDetails.ItemsSource = loclientdp1;

                        gridConDpDetails.RefreshData();
                        grVWDpDetail.MoveLastRow();
                        gridConDpDetails.CurrentColumn = gridConDpDetails.Columns["Cdpcode"];
                        gridConDpDetails.View.ShowEditor();
                        return;
                    }
                    else
                    {
                        // No List is bound to the grid, so a single new row is created with N
                        // flags and the first exchange.
                        loclientdp1 = new List<DPDetailsSC>();
                        loclientdp1.Add(new DPDetailsSC
                        {
                            Cexchangecode = _DefaultExch != null ? _DefaultExch.FirstOrDefault().Exchcode.ToString() : string.Empty,
                            Cbenaccount = "N",
                            Cpoagiven = "N",
                            Cdpproddesc = list1.FirstOrDefault().Productname.Trim().ToString(),
                            Crestrict = "N",
                            Cmarginbenifit = "N",
                            Cdefault = "N",
                            CDprecoveryflag = "N",
                            nSpicepoa = 0,
                            nSpicenonpoa = 0,
                            CDdpiflag="N"
                        }
                            );
                    }
                }
            }
            else
            {
                loclientdp1 = new List<DPDetailsSC>();
                loclientdp1.Add(new DPDetailsSC
                {
                    Cexchangecode = _DefaultExch != null ? _DefaultExch.FirstOrDefault().Exchcode.ToString() : string.Empty,
                    Cbenaccount = "N",
                    Cpoagiven = "N",
                    Cdpproddesc = list1.FirstOrDefault().Productname.Trim().ToString(),
                    Crestrict = "N",
                    Cmarginbenifit = "N",
                    Cdefault = "N",
                    CDprecoveryflag = "N",
                    nSpicepoa = 0,
                    nSpicenonpoa = 0,
                    CDdpiflag="N"
                }
                                );
            }

            gridConDpDetails.ItemsSource = loclientdp1;
            grVWDpDetail.MoveLastRow();
            gridConDpDetails.RefreshData();
            // Columns 5 to 10 are locked on every new row, with Cpoagiven excepted. The
            // column-leave rules in gridConDpDetails_CurrentColumnChanged unlock them again as
            // values are chosen. Cpoagiven itself is unlocked before the dtPOAgiven cutoff or in
            // insert mode.
            for (int i = 5; i <= 10; i++)
            {
                if (gridConDpDetails.Columns[i].FieldName != "Cpoagiven")
                    gridConDpDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            if (DateTime.Now < dtPOAgiven.Date || UserAction.CrudState== "Inserted")
                gridConDpDetails.Columns["Cpoagiven"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            gridConDpDetails.CurrentColumn = gridConDpDetails.Columns["Cdpcode"];
            gridConDpDetails.View.ShowEditor();
        }
        /// <summary>
        /// Context menu add for the bank grid. Like Enter, it reuses any blank row through
        /// CreateRow.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            CreateRow();
        }
        /// <summary>
        /// Context menu add for the DP grid through CreateRowDP.
        /// </summary>
        private void addRowItemdp_ItemClick(object sender, ItemClickEventArgs e)
        {
            CreateRowDP();
        }
        /// <summary>
        /// Binds the loaded rows and the other-details object. All three contexts are set to null
        /// first, so a result with no bank or DP rows leaves that context null; AddClick and
        /// CreateRow handle a null list by creating one.
        /// </summary>
        private void _MasterProxy_getBankandDpDetailsCompleted(object sender, getBankandDpDetailsCompletedEventArgs e)
        {
            List<ListContainer> Result = null;
            BankDetailContext = null;
            DpDetailContext = null;
            BankDpDetailContext = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, this.ToString(), null, string.Empty))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out Result, false, this.ToString(), string.Empty))
                {
                    // Result item 0 holds bank rows, item 1 DP rows and item 2 the other details,
                    // of which only the first entry is used.
                    loclientdp = DeCompressor.Execute<List<Model.BankDetailsSC>>(Result[0].ListItem, string.Empty);
                    if (loclientdp != null)
                    {
                        if (loclientdp.Count > 0)
                        {
                            BankDetailContext = loclientdp;
                            // lndefaultbroktran is the lowest bank transaction number. For
                            // example, rows numbered 12, 7 and 9 give 7, the number
                            // CellValueChanged later moves onto a newly chosen default row.
                            lndefaultbroktran = loclientdp.Min(j => j.Ntrannumber);
                            grVWBankDetail.ShowAutoFilterRow = true;

                        }
                    }
                    loclientdp1 = DeCompressor.Execute<List<Model.DPDetailsSC>>(Result[1].ListItem, string.Empty);
                    if (loclientdp1 != null)
                    {
                        if (loclientdp1.Count > 0 && loclientdp1 != null)
                        {
                            DpDetailContext = loclientdp1;
                            lndefaultdpbroktran = loclientdp1.Min(j => j.Ndptransno);
                            grVWDpDetail.ShowAutoFilterRow = true;
                        }
                    }
                    List<BankandDpOtherDetailsSC> lcbankotherdetails = DeCompressor.Execute<List<BankandDpOtherDetailsSC>>(Result[2].ListItem, string.Empty);
                    if (lcbankotherdetails != null)
                    {
                        if (lcbankotherdetails.Count > 0)
                            BankDpDetailContext = lcbankotherdetails[0];
                    }
                    // In update mode, bank columns but the last are locked and a blank DP row is
                    // supplied if none loaded. DP columns except Cbenaccount and Cpoagiven are
                    // then locked before the other details are enabled.
                    if (UserAction.CrudState == "Updated")
                    {
                        for (int i = 0; i < gridConBankDetails.Columns.Count - 1; i++)
                        {
                            gridConBankDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }

                        // On update, a client with no DP rows gets one blank row. A null DP result
                        // is treated the same way.
                        if (loclientdp1 == null || loclientdp1.Count == 0)
                        {
                            loclientdp1 = new List<DPDetailsSC>();
                            CreateRowDP();
                        }

                        for (int i = 0; i < gridConDpDetails.Columns.Count - 1; i++)
                        {
                            if (gridConDpDetails.Columns[i].FieldName != "Cbenaccount" && gridConDpDetails.Columns[i].FieldName != "Cpoagiven")
                                gridConDpDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                        if (BankDpDetailContext != null)
                        {
                            BankDpDetailContext.IsEnable = true;
                            BankDpDetailContext.IsReadOnly = false;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Deletes the focused bank row after a Yes answer, directly from the grid with no service
        /// check. Row handle 0, the first row, is refused. A No answer only clears delflag.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            var lcMessage = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNo);
            if (lcMessage == ErrorWindow.Result.Yes)
            {
                if (grVWBankDetail.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
                }
                else
                {
                    BankDetailsSC bs = (BankDetailsSC)gridConBankDetails.SelectedItem;
                    grVWBankDetail.DeleteRow(grVWBankDetail.FocusedRowHandle);
                    gridConBankDetails.RefreshRow(grVWBankDetail.FocusedRowHandle);
                    gridConBankDetails.RefreshData();
                }
            }
            else if (lcMessage == ErrorWindow.Result.No)
            {
                delflag = false;
            }
        }
        /// <summary>
        /// Finishes the DP delete started in deleteRowItemdp_ItemClick and caches the demat results
        /// in _loDematDetails. The local lo here is a demat record and hides the beneficiary field
        /// of the same name.
        /// </summary>
        private void _MasterProxy_DematMasterCheckCompleted(object sender, DematMasterCheckCompletedEventArgs e)
        {
            IsLoading = false;
            List<Model.getdematdetails> lcDematDetails = new List<Model.getdematdetails>();
            if (DeCompressor.ErrorHandle(e.Error, this.ToString(), null, string.Empty) && DeCompressor.Execute<List<Model.getdematdetails>>(e.Result, out lcDematDetails, false, this.ToString(), string.Empty))
            {
                _loDematDetails = new List<getdematdetails>();
                _loDematDetails = lcDematDetails;
                // A demat record for this client opens Cdpid and Cdpcode as plain text columns.
                // For a pending delete, it refuses the delete with a message and clears delflag.
                getdematdetails lo = _loDematDetails.Find(i => i.CCLIENTCODE == Clientcode.ClientID);
                if (lo != null)
                {
                    gridConDpDetails.Columns["Cdpid"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gridConDpDetails.Columns["Cdpcode"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gridConDpDetails.Columns["Cdpid"].EditSettings = null;
                    gridConDpDetails.Columns["Cdpcode"].EditSettings = null;
                    if (delflag)
                    {
                        gridConDpDetails.CurrentColumn.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        delflag = false;
                        MessageHelper.Show("Client Dp Details cannot be Deleted as Records Exist");
                    }
                }
                else
                {
                    // No demat record: Cdpid gets the DP master lookup and Cdpcode a regex-masked
                    // text editor limited to at most eight characters, and both columns are
                    // locked.
                    TextEditSettings teset = new TextEditSettings();
                    teset.MaskType = MaskType.RegEx;
                    teset.Mask = @"[\0-9]{0,8}";
                    teset.DisplayFormat = "n";
                    gridConDpDetails.Columns["Cdpid"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    gridConDpDetails.Columns["Cdpcode"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    gridConDpDetails.Columns["Cdpid"].EditSettings = _DpCode;
                    gridConDpDetails.Columns["Cdpcode"].EditSettings = teset;
                    // A pending delete removes a row whose Ndptransno is 0 at once. A row with any
                    // other number is only flagged with Cdeldpflag, on both the item and the grid
                    // cell, and stays in the grid.
                    if (delflag)
                    {
                        DPDetailsSC dp = (DPDetailsSC)gridConDpDetails.SelectedItem;
                        if (dp.Ndptransno == 0)
                        {
                            grVWDpDetail.DeleteRow(grVWDpDetail.FocusedRowHandle);
                            gridConDpDetails.RefreshRow(grVWDpDetail.FocusedRowHandle);
                            gridConDpDetails.RefreshData();
                        }
                        else
                        {
                            dp.Cdeldpflag = true;
                            gridConDpDetails.SetCellValue(grVWDpDetail.FocusedRowHandle, "Cdeldpflag", true);
                        }

                        delflag = false;
                    }
                }
            }
        }
        /// <summary>
        /// On lost focus in insert or update mode, copies non-blank cheque name text into
        /// cchequprintname. Blank text leaves the previous name in place.
        /// </summary>
        private void ctxtchequename_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    if ((UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated") & e.UpdateSource.ToString() == "LostFocus")
                    {
                        if (!string.IsNullOrWhiteSpace(ctxtchequename.Text))
                        {
                            BankDpDetailContext.cchequprintname = ctxtchequename.Text;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Starts a DP row delete. After a Yes answer on any row but the first, it records the
        /// row's displayed DP code and id and asks the service whether demat records exist for the
        /// client. DematMasterCheckCompleted then deletes, flags or refuses the row.
        /// </summary>
        private void deleteRowItemdp_ItemClick(object sender, ItemClickEventArgs e)
        {
            var lcMessage = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNo);
            delflag = true;
            if (lcMessage == ErrorWindow.Result.Yes)
            {
                if (grVWDpDetail.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
                    delflag = false;
                }
                else
                {
                    _objDpFilterCriteria = new DPDetailsSC();
                    _objDpFilterCriteria.Cdpcode = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, gridConDpDetails.Columns["Cdpcode"]);
                    _objDpFilterCriteria.Cdpid = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, gridConDpDetails.Columns["Cdpid"]);
                    // Reuses the existing _MasterProxy, so getRecord or FillMaster must already
                    // have created it.
                    _MasterProxy.DematMasterCheckCompleted += new EventHandler<DematMasterCheckCompletedEventArgs>(_MasterProxy_DematMasterCheckCompleted);
                    _MasterProxy.DematMasterCheckAsync(Clientcode.ClientID, _objDpFilterCriteria, null);
                }
            }
        }
        #region IBaseControl implementation 
        /// <summary>
        /// Puts the control in view mode: the other-details context becomes read-only, both views
        /// stop editing and row cell menus are turned off.
        /// </summary>
        public void IsReadOnly()
        {
            BankDpDetailContext.IsReadOnly = true;
            grVWBankDetail.AllowEditing = false;
            grVWDpDetail.AllowEditing = false;
            grVWBankDetail.IsRowCellMenuEnabled = false;
            grVWDpDetail.IsRowCellMenuEnabled = false;
            for (int i = 0; i < gridConBankDetails.Columns.Count - 1; i++)
            {
                gridConBankDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }

            for (int i = 0; i < gridConDpDetails.Columns.Count - 1; i++)
            {
                gridConDpDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
        }

        /// <summary>
        /// Marks the other-details context enabled while leaving both grids uneditable.
        /// </summary>
        public void IsEnable()
        {
            BankDpDetailContext.IsEnable = true;
            grVWBankDetail.AllowEditing = false;
            grVWDpDetail.AllowEditing = false;
        }
        public string GetTitle()
        {
            return "Bank and DP Details";
        }

        /// <summary>
        /// The bank grid is the control that takes initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return gridConBankDetails;
            }
        }

        /// <summary>
        /// Releases the control: it aborts and detaches the service client, unhooks grid and editor
        /// handlers, clears both grids and the lookup editors, and empties and drops the cached
        /// lists.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                // Removing with a new delegate works because delegates compare equal by target and
                // method, so these lines detach the handlers added earlier.
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getBankandDpDetailsCompleted -= new EventHandler<getBankandDpDetailsCompletedEventArgs>(_MasterProxy_getBankandDpDetailsCompleted);
                _MasterProxy.getBenMasterDetailsCompleted -= new EventHandler<getBenMasterDetailsCompletedEventArgs>(_MasterProxy_getBenMasterDetailsCompleted);
                _MasterProxy.DematMasterCheckCompleted -= new EventHandler<DematMasterCheckCompletedEventArgs>(_MasterProxy_DematMasterCheckCompleted);
                _MasterProxy = null;
            }
            gridConDpDetails.CurrentColumnChanged -= gridConDpDetails_CurrentColumnChanged;
            gridConDpDetails.CurrentItemChanged -= gridConDpDetails_CurrentItemChanged;
            gridConBankDetails.CurrentItemChanged -= gridConBankDetails_CurrentItemChanged;
            gridConBankDetails.CurrentColumnChanged -= gridConBankDetails_CurrentColumnChanged;
            grVWBankDetail.HiddenEditor -= grVWBankDetail_HiddenEditor;
            leCsClientdpid.SelectedIndexChanged -= leCsClientdpid_SelectedIndexChanged;
            leCsClientdpid.LostFocus -= leCsClientdpid_LostFocus;
            leCsClientdpid.PopupOpened -= PopupOpenedEvent;
            leNsClientdpid.SelectedIndexChanged -= leNsClientdpid_SelectedIndexChanged;
            leNsClientdpid.LostFocus -= leNsClientdpid_LostFocus;
            gridConBankDetails.SelectedItemChanged -= gridConBankDetails_SelectedItemChanged;
            chkHrtClient.Checked -= chkHrtClient_Checked;
            chkHrtClient.Unchecked -= chkHrtClient_Checked;
            if (gridConDpDetails != null)
            {
                gridConDpDetails.DataContext = null;
                gridConDpDetails.ItemsSource = null;
                // Columns are cleared together with the edit settings assigned to them in
                // getMasterDetailsCompleted.
                gridConDpDetails.Columns.Clear();
                gridConDpDetails = null;
                grVWDpDetail = null;
            }

            if (gridConBankDetails != null)
            {
                gridConBankDetails.DataContext = null;
                gridConBankDetails.ItemsSource = null;
                gridConBankDetails.Columns.Clear();
                gridConBankDetails = null;
                grVWDpDetail = null;
            }

            leCsClientdpid.KeyDown -= ComboBoxKeyEvent;
            cBankname.Validate -= cBankname_Validate;
            cbcBankCms.KeyDown -= ComboBoxKeyEvent;
            cbcInterestFreq.KeyDown -= ComboBoxKeyEvent;
            cbcPayoutStatus.KeyDown -= ComboBoxKeyEvent;
            cbcPriorityGrade.KeyDown -= ComboBoxKeyEvent;
            // The chained assignments clear data context, display and value members and items for
            // all seven lookup editors in one statement per property.
            _DpCode.DataContext = leBankName.DataContext = cbcInterestFreq.DataContext = cbcBankCms.DataContext = leNsClientdpid.DataContext = cbcPayoutStatus.DataContext = cbcPriorityGrade.DataContext = null;
            _DpCode.DisplayMember = leBankName.DisplayMember = cbcInterestFreq.DisplayMember = cbcBankCms.DisplayMember = leNsClientdpid.DisplayMember = cbcPayoutStatus.DisplayMember = cbcPriorityGrade.DisplayMember = null;
            _DpCode.ValueMember = leBankName.ValueMember = cbcInterestFreq.ValueMember = cbcBankCms.ValueMember = leNsClientdpid.ValueMember = cbcPayoutStatus.ValueMember = cbcPriorityGrade.ValueMember = null;
            _DpCode.ItemsSource = leBankName.ItemsSource = cbcInterestFreq.ItemsSource = cbcBankCms.ItemsSource = leNsClientdpid.ItemsSource = cbcPayoutStatus.ItemsSource = cbcPriorityGrade.ItemsSource = null;
            cbcInterestFreq = cbcBankCms = cbcPayoutStatus = cbcPriorityGrade = null;
            leNsClientdpid = null;
            leBankName = _DpCode = null;
            ctxtInterestrate.ToolTip = ctxtCrInterest.ToolTip = ctxtchequename.ToolTip = txtNspoacode.ToolTip = txtCspoacode.ToolTip = Ntxtholdingcost.ToolTip = null;
            ctxtInterestrate.Mask = ctxtCrInterest.Mask = ctxtchequename.Mask = Ntxtholdingcost.Mask = null;
            ctxtInterestrate.Text = ctxtCrInterest.Text = ctxtchequename.Text = Ntxtholdingcost.Text = null;
            ctxtInterestrate = ctxtCrInterest = ctxtchequename = Ntxtholdingcost = null;
            chkBankInvestClient = null;
            _objDpFilterCriteria = null;
            _getProductDetails.Clear();
            _getProductDetails = null;
            loclientdp.Clear();
            loclientdp = null;
            loclientdp1.Clear();
            loclientdp1 = null;
            _lcBankCode.Clear();
            _lcBankCode = null;
            // _loDematDetails is checked first because it stays null until the first DP delete
            // check completes.
            if (_loDematDetails != null)
                _loDematDetails.Clear();
            _loDematDetails = null;
            lcdpidcond.ItemsSource = null;
            lcdpidcond = null;
            lo = null;
            ClientDataContext = null;
            _static = null;
            _lcgetdpid = string.Empty;
            LayoutRoot.DataContext = null;
            Content = null;
        }
        #endregion

        #region Events

        /// <summary>
        /// Forwards opened popups to the shared StaticCollection helper.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }
        /// <summary>
        /// Space toggles a focused combo box popup: an open read-only popup is closed; otherwise
        /// the popup is shown.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control _loControl = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (_loControl is ComboBoxEdit)
                {
                    ComboBoxEdit _loDp = (ComboBoxEdit)_loControl;
                    if ((_loDp.IsPopupOpen && _loDp.IsReadOnly))
                        _loDp.ClosePopup();
                    else
                    {
                        _loDp.ShowPopup();
                    }
                }
                if (_loControl is LookUpEditBase)
                {
                    LookUpEditBase _loDp = (LookUpEditBase)_loControl;
                    if ((_loDp.IsPopupOpen && _loDp.IsReadOnly))
                        _loDp.ShowPopup();
                    else
                    {
                        _loDp.ClosePopup();
                    }
                }
            }
        }

        /// <summary>
        /// Copies the selected NSDL entry's code and id into the other-details context. Unlike the
        /// CDSL handler, this runs whenever CrudState is set, not only in insert or update mode.
        /// </summary>
        private void leNsClientdpid_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                NSDLMasterDetailSC _loselect = leNsClientdpid.SelectedItem as NSDLMasterDetailSC;
                if (_loselect != null)
                {
                    BankDpDetailContext.lcNsdlPoaDpcode = _loselect.Nsdpcode;
                    BankDpDetailContext.Nsdpid = _loselect.Nsdpid;
                }
            }
        }
        /// <summary>
        /// Copies the selected CDSL entry's Csdpcode and Csdpid into the other-details context in
        /// insert or update mode. A cleared selection leaves the previous values.
        /// </summary>
        private void leCsClientdpid_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    CDSLMasterDetailSC _loselect = leCsClientdpid.SelectedItem as CDSLMasterDetailSC;
                    if (_loselect != null)
                    {
                        BankDpDetailContext.lcCdslPoaDpcode = _loselect.Csdpcode;
                        BankDpDetailContext.Csdpid = _loselect.Csdpid;
                    }
                }
            }
        }
        /// <summary>
        /// Leaving the NSDL lookup moves focus to the CDSL lookup, and leaving that lookup moves
        /// focus to payout status, giving a fixed tab order.
        /// </summary>
        private void leNsClientdpid_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (leCsClientdpid != null)
                    leCsClientdpid.Focus();
            }
        }
        private void leCsClientdpid_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (cbcPayoutStatus != null)
                    cbcPayoutStatus.Focus();
            }
        }
        /// <summary>
        /// Enter on one of the listed trailing bank columns adds a row through CreateRow and
        /// returns to BankName. Because CreateRow reuses a blank row, repeated Enter presses do not
        /// pile up empty rows.
        /// </summary>
        private void grVWBankDetail_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState != null && (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated"))
                {
                    if (gridConBankDetails.IsValidRowHandle(grVWBankDetail.FocusedRowHandle))
                    {
                        if (e.KeyEventArgs.Key == Key.Return)
                        {
                            if (gridConBankDetails.CurrentColumn.FieldName == "Cdelbankflag" |
                              gridConBankDetails.CurrentColumn.FieldName == "Cbranchcode" |
                              gridConBankDetails.CurrentColumn.FieldName == "Cbankmicrcode" |
                              gridConBankDetails.CurrentColumn.FieldName == "Crtgsname" |
                              gridConBankDetails.CurrentColumn.FieldName == "Cifsccode")
                            {
                                CreateRow();
                                grVWBankDetail.CloseEditor();
                                gridConBankDetails.CurrentColumn = gridConBankDetails.Columns["BankName"];
                                grVWBankDetail.IsHitTestVisible = true;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Enter on any DP column outside the excluded list adds a DP row, but only once the
        /// focused row has a DP code; otherwise the message points at Cdpcode and nothing is added.
        /// Focus then returns to the first column.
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
                            if (gridConDpDetails.CurrentColumn.FieldName != "Cdpid" &
                              gridConDpDetails.CurrentColumn.FieldName != "Cexchangecode" &
                              gridConDpDetails.CurrentColumn.FieldName != "Productname" &
                              gridConDpDetails.CurrentColumn.FieldName != "Cbenaccount" &
                              gridConDpDetails.CurrentColumn.FieldName != "Cpoagiven" &
                              gridConDpDetails.CurrentColumn.FieldName != "Crestrict" &
                              gridConDpDetails.CurrentColumn.FieldName != "Cmarginbenifit" &
                              gridConDpDetails.CurrentColumn.FieldName != "CDdpiflag")
                            {
                                if (string.IsNullOrWhiteSpace((gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Cdpcode")).ToString()))
                                {
                                    MessageHelper.Show("DP Code cannot be left empty", "Message Box", true, gridConDpDetails, gridConDpDetails.Columns["Cdpcode"]);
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
        /// Sets the selected DP row's Productcode from the product whose name matches exactly.
        /// Unknown names and null values leave it unchanged.
        /// </summary>
        private void ColProduct_Validate(object sender, GridCellValidationEventArgs e)
        {
            if (e.Value != null)
            {
                string _getProdName = e.Value.ToString();
                ProductMasterDetailSC lcprodname = _getProductDetails.Where(i => i.Productname == _getProdName).FirstOrDefault();
                if (lcprodname != null)
                {
                    ((DPDetailsSC)gridConDpDetails.SelectedItem).Productcode = lcprodname.Productcode;
                }
            }
        }
        /// <summary>
        /// Same exact-name lookup for the bank grid, writing Nproductcode on the selected bank row.
        /// </summary>
        private void ColProdBank_Validate(object sender, GridCellValidationEventArgs e)
        {
            if (e.Value != null)
            {
                string _getProdName = e.Value.ToString();
                ProductMasterDetailSC lcprodname = _getProductDetails.Where(i => i.Productname == _getProdName).FirstOrDefault();
                if (lcprodname != null)
                {
                    ((BankDetailsSC)gridConBankDetails.SelectedItem).Nproductcode = lcprodname.Productcode;
                }
            }
        }

        /// <summary>
        /// After a bank cell value is committed in insert or update mode, re-applies the Cdefault
        /// and Cdelbankflag lock rules and moves the lowest transaction number onto a newly chosen
        /// default row. Under one licence value, it also copies masked account input into
        /// Cbankactno.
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
                                bool lbtemp = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag"));

                                if (lbtemp)
                                {
                                    gridConBankDetails.Columns["Cdefault"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                                else
                                {
                                    gridConBankDetails.Columns["Cdefault"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    var list1 = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                                    IEnumerable<BankDetailsSC> list2 = list1.Where(j => j.Cdefault == true);
                                    List<BankDetailsSC> lnlist2 = new List<BankDetailsSC>();
                                    lnlist2.AddRange(list2.ToList());
                                    if (lnlist2.Count > 1)
                                    {
                                        gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault", false);
                                        return;
                                    }

                                    // Checking Cdefault swaps transaction numbers so the default
                                    // row always holds lndefaultbroktran. For example, an old
                                    // default numbered 5 and a selected row numbered 8 become 8
                                    // and 5, the old row loses Cdefault, and the cheque print name
                                    // takes the new row's Crtgsname.
                                    var _SelBankCode = gridConBankDetails.SelectedItem as BankDetailsSC;
                                    if (((CellValueEventArgs)e).Column.FieldName == "Cdefault" && Convert.ToBoolean(((CellValueEventArgs)e).Value))
                                    {
                                        foreach (var it in BankDetailContext)
                                        {
                                            if (it.Ntrannumber == lndefaultbroktran)
                                            {
                                                it.Ntrannumber = _SelBankCode.Ntrannumber;
                                                BankDpDetailContext.cchequprintname = _SelBankCode.Crtgsname;
                                                it.Cdefault = false; break;
                                            }
                                        };
                                        _SelBankCode.Ntrannumber = lndefaultbroktran;
                                        _SelBankCode.Cdefault = true;
                                    }
                                }
                            }

                            // The default row cannot also carry the delete flag. On that row
                            // Cdelbankflag is unlocked but reset to false if set, and on other
                            // rows the column is locked.
                            if (gridConBankDetails.CurrentColumn.FieldName == "Cdelbankflag")
                            {
                                bool lbtemp = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault"));
                                bool lbtemp1 = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag"));

                                if (lbtemp)
                                {
                                    gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                    if (lbtemp1)
                                        gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag", false);
                                }
                                else
                                {
                                    gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                }
                            }
                            if (gridConBankDetails.CurrentColumn.FieldName == "cMaskedbankactno")
                            {
                                if (app.lcLicVal == "FOR-000001")
                                {
                                    string lcMaskedBankNo = string.Empty;
                                    lcMaskedBankNo = Convert.ToString(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "cMaskedbankactno"));
                                    // If the masked text contains "**" anywhere, the stored real
                                    // number is kept. Otherwise the typed text becomes the
                                    // account number.
                                    if (lcMaskedBankNo.IndexOf("**") >= 0)
                                        lcMaskedBankNo = Convert.ToString(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cbankactno"));
                                    else
                                        lcMaskedBankNo = Convert.ToString(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "cMaskedbankactno"));

                                    // For example, typing 12345678 stores it as Cbankactno, while
                                    // text containing ** keeps the stored number. A blank result
                                    // changes nothing.
                                    if (!string.IsNullOrWhiteSpace(lcMaskedBankNo))
                                    {
                                        var _SelBankCode = gridConBankDetails.SelectedItem as BankDetailsSC;

                                        _SelBankCode.Cbankactno = lcMaskedBankNo;
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Runs while a bank cell value is changing. Checking Cdefault is refused with a message
        /// when any row is already default, and the Cdefault and Cdelbankflag locks are applied as
        /// in the other handlers.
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
                            bool lbtemp = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag"));

                            if (lbtemp)
                            {
                                gridConBankDetails.Columns["Cdefault"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            }
                            else
                            {
                                gridConBankDetails.Columns["Cdefault"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                var list1 = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                                IEnumerable<BankDetailsSC> list2 = list1.Where(j => j.Cdefault == true);
                                List<BankDetailsSC> lnlist2 = new List<BankDetailsSC>();
                                lnlist2.AddRange(list2.ToList());
                                // Existing defaults are counted with > 0, and the incoming value
                                // is tested separately, so a single existing default is enough to
                                // refuse a second one.
                                if (lnlist2.Count > 0 && Convert.ToBoolean(((CellValueEventArgs)e).Value))
                                {
                                    MessageHelper.Show("Default record already selected", "Error Message", true, gridConBankDetails, gridConBankDetails.Columns["Cdefault"]);

                                    gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault", false);
                                    return;
                                }
                            }
                        }
                        if (gridConBankDetails.CurrentColumn.FieldName == "Cdelbankflag")
                        {
                            bool lbtemp = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault"));

                            if (lbtemp)
                            {
                                gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            }
                            else
                            {
                                gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.False; ;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Checking the box sets Cpoagiven to Y on the first default bank row only; other rows are
        /// untouched.
        /// </summary>
        private void chkHrtClient_Checked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (chkHrtClient.IsChecked == true && BankDetailContext != null)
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
        /// <summary>
        /// Unchecking the box sets Cpoagiven back to N on the first default bank row only.
        /// </summary>
        private void chkHrtClient_Unchecked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (chkHrtClient.IsChecked == false && BankDetailContext != null)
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

        private void grVWDpDetail_FocusedRowChanged(object sender, FocusedColumnChangedEventArgs e)
        {
        }
        #endregion

        public class MyClass
        {
            public string BankName { get; set; }
            public string BankCode { get; set; }
            public string cbankacttype { get; set; }
        }
    }
}
#pragma warning restore 1591
