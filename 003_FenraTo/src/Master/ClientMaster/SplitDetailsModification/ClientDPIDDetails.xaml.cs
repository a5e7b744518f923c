/*
 * Shows one client's DP ID details, a header of client, DP and cost fields above a grid of DP
 * rows, and lets the user edit and save them. The search dialog, the OK button and FillDetails
 * each send GetClientMastDPID, and its reply fills the header and binds the grid. Edit unlocks
 * fields, loads the exchange, product and DP lookups and runs a demat check. After that, focus and
 * cell events lock or unlock grid columns row by row. Save requires a default row, packs the rows
 * into one string through Assign, posts it with GetdpidDetails and reloads the client.
 * CurrCRUDState carries the mode between these steps.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using AppControls;
using Model;
using System.Collections.Generic;
using DevExpress.Xpf.Grid;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Bars;
using TalteTra;
using FenraTo.MasterProxy;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Editors.Settings;
using System.Linq;
using System.Reflection;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class ClientDPIDDetails : BaseControl, IBaseControl
    {
        #region Variables

        #region Private Variables
        private const string OrderFieldName = "Order";
        /// <summary>
        /// Search dialog reused for every search. The constructor hooks its SearchDone,
        /// RadioButtonChecked and Closed events, btnBasic_SearchClick rebuilds its columns before
        /// each ShowDialog, and Dispose unhooks the events and drops the reference.
        /// </summary>
        LDSearchWindow gcSearch = new LDSearchWindow();
        private int? ln_RecNo = 1;
        private int ln_MaxRecNo = 0;
        /// <summary>
        /// Value written into the twelfth '~' field of each visible row record in Assign. Assign
        /// resets it to "N" before every row, so visible rows always send "N" there, while deleted
        /// rows carry their DELFLAG in that same slot.
        /// </summary>
        private string lcGridRowSelect = "N";
        /// <summary>
        /// Mode string shared by the toolbar, the grid handlers and Assign. EditFunc sets
        /// "Updated", CancelFunc sets "Cancel", clearing the DP code box sets "Deleted", a
        /// successful save sets the empty string and Dispose sets null. Most grid handlers act only
        /// when it equals "Updated". Assign sends its first letter as the user action, so "Updated"
        /// becomes "U".
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Row list that CreateRow appends to and binds to the grid. FetchingRecord replaces it
        /// with the rows it loads, so rows added afterwards join the fetched rows in the same list.
        /// </summary>
        List<getclimastdpidgrid> loclientdp = new List<getclimastdpidgrid>();
        /// <summary>
        /// Rows removed from the grid during an edit, each with DELFLAG set to "Y". Assign appends
        /// them after the visible rows so the server receives the deletions. CancelFunc and a
        /// successful save set it to null, and both delete handlers recreate it when it is null.
        /// </summary>
        List<getclimastdpidgrid> _loDelFlag = null;

        /// <summary>
        /// Product list from the fourth container of the lookup reply. CreateRow takes its first
        /// description as a new row's default, and the header DP lookup handlers pick the entry
        /// with NPRODUCTCODE 0 for row 0. Assign turns each row's description back into
        /// NPRODUCTCODE, so the list has to be loaded, by the Edit path, before those run.
        /// </summary>
        private List<GetProductMaster> _ProdCode;
        private string _DefaultPoa = string.Empty;
        private string _DefaultRestrict = string.Empty;
        private string _DefaultProduct = string.Empty;
        /// <summary>
        /// Y/N value that the header DP lookup handlers write into row 0's CBENGRAC: "Y" when the
        /// chosen DP id appears as a Cbendpid in lo, "N" otherwise. The getBenMasterDetails reply
        /// resets it to "N" before its own check.
        /// </summary>
        private string _DefaultBen = "N";
        /// <summary>
        /// Rows from the latest successful getBenMasterDetails reply. The grid focus handlers and
        /// the header DP lookup handlers search it by Cbendpid to decide whether a row's CBENGRAC
        /// becomes "Y".
        /// </summary>
        List<getBenMasterDetailSC>lo;
        /// <summary>
        /// Service client for most requests. Most call sites assign a freshly created client here
        /// before subscribing. The getBenMasterDetails calls reuse whichever client it holds, and
        /// the constructor's FillPoaIdCode call sets the first one. Handlers that detach themselves
        /// detach from the client held here when the reply arrives.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Separate client for the GetSplitDPMaster name lookup, so that request does not replace
        /// mClient or disturb handlers attached to it.
        /// </summary>
        MasterServiceClient mclientdpname = null;
        /// <summary>
        /// Demat records from DematDetailsCheck. A grid row whose DP code and DP id match one of
        /// them cannot be deleted, and the focus handlers lock the DP code and id columns on rows
        /// whose DP code appears here.
        /// </summary>
        List<getdematdetails> _loDematDetails;
        /// <summary>
        /// Exchange list from the third container of the lookup reply. Its first entry seeds CEXCH
        /// on new rows and on row 0 when a DP is picked in the header lookup.
        /// </summary>
        List<getExchangemaster> _DefaultExch;
        String _lcgetdpid = string.Empty;
        /// <summary>
        /// Set by mClient_DematDetailsCheckCompleted when the loaded client has demat records, and
        /// cleared by CancelFunc. The grid focus handlers apply one set of column-locking rules
        /// when it is true and another when it is false. When it is true, Validation does not
        /// unlock the first four columns.
        /// </summary>
        private bool loFlagTrue = false;
        /// <summary>
        /// True while a lookup started from the OK button is pending. FetchingRecord then shows
        /// "Client Code not Found" on an empty header reply, and because the flag stays true it
        /// leaves the DP fields and the grid as they were. A found client resets the flag to false
        /// so the rows are loaded.
        /// </summary>
        private bool loClientCodeCheck = false;
        /// <summary>
        /// Fixed cutoff. While the current time is before it, CreateRow and MaskSetting let the
        /// CPOA column be edited; from then on MaskSetting locks that column.
        /// </summary>
        private DateTime dtPOAgiven = new DateTime(2022, 9, 1);
        #endregion Private Variables

        #region Public Properties

        /// <summary>
        /// Typed view of the grid's ItemsSource. The getter uses as, so it yields null when the
        /// grid is unbound or bound to another type, and callers check for that. The setter
        /// refreshes the grid so the new list shows at once.
        /// </summary>
        public List<getclimastdpidgrid> GridItemSource
        { 
            get
            {
                return this.grConClientDPID.ItemsSource as List<getclimastdpidgrid>;
            }
            set
            {
                this.grConClientDPID.ItemsSource = value;
                this.grConClientDPID.RefreshData();
            }
        }

        /// <summary>
        /// Cast of LayoutRoot's DataContext, which the constructor sets to a new object. The NSDL
        /// and CDSL lookup handlers write the chosen POA code and id into it.
        /// </summary>
        public BankandDpOtherDetailsSC BankDpDetailContext
        {
            get
            {
                return (BankandDpOtherDetailsSC)this.LayoutRoot.DataContext;
            }
            set
            {
                this.LayoutRoot.DataContext = value;
            }
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        #endregion Public Properties

         /// <summary>
         /// Rows whose CBENGRAC is "Y", taken from loclientdp by FillDetails. The header DP lookup
         /// handlers declare locals of the same name, which hide this field inside them.
         /// </summary>
         List<getclimastdpidgrid> _getBenValue = new List<getclimastdpidgrid>();
        List<getclimastdpidgrid> _GridItemSource = null;
        #endregion Variables

        #region Constructor

        public ClientDPIDDetails()
        {
            this.AllowMultipleInstance = false;
            // InitializeComponent must run first, since every later step touches named controls.
            InitializeComponent();
            ShortCutBind();

            // The dialog is created with its field, so its events can be hooked here and stay
            // hooked until Dispose removes them.
            this.gcSearch.SearchDone += gcSearch_SearchDone;
            this.gcSearch.RadioButtonChecked += gc_RadioButtonChecked;
            this.gcSearch.Closed += gcSearch_Closed;

            // Starts with an empty deletion list. CancelFunc and a successful save later set it to
            // null, and the delete handlers recreate it.
            _loDelFlag = new List<getclimastdpidgrid>();
            // The form opens in view mode: header fields read-only, POA lookups disabled, and grid
            // editing and its row menu off until Edit is pressed.
            this.grVwdpid.IsRowCellMenuEnabled = false;
            TextReadOnly(true);
            // Sends the getMasterDetails request that fills the NSDL and CDSL POA lookups. It also
            // creates the first mClient, which the DP lookup handlers later reuse.
            FillPoaIdCode();
            ToolTips();
            // Gives LayoutRoot a fresh context object. BankDpDetailContext casts it, and the POA
            // selection handlers write into it, so it must exist before any selection is made.
            BankDpDetailContext = new BankandDpOtherDetailsSC();
            this.grVwdpid.AllowEditing = false;
            // Wires the toolbar's Edit, Search, Save, Cancel and Info actions last, after the
            // view-mode state is in place.
            CrudNavigation();
        }


        #endregion Constructor

        // Describe the CRUD Navigation option by sending function parameters
        private void CrudNavigation()
        {
            // Hands the crud toolbar to the base control. Each function below runs the matching
            // action and returns true.
            _CurrCRUDControl = crud;
            crud.EditFunc = new Func<bool>(() =>
            {
                // The state must be set before btnBasic_EditClick runs, because the grid handlers
                // it attaches act only in the "Updated" state.
                CurrCRUDState = "Updated"; 
                btnBasic_EditClick(null, null);
                return true;
            });

            crud.SearchFunc = new Func<bool>(() =>
            {
                btnBasic_SearchClick(null, null);
                return true;
            });

            crud.SaveFunc = new Func<bool>(() =>
            {
                btnBasic_SaveClick(null, null);
                return true;
            });

            crud.CancelFunc = new Func<bool>(() =>
            {
                // Cancel drops the pending deletions and undoes what Edit changed: header boxes
                // back to read-only, client code entry and OK button usable again, and grid
                // editing and the row menu off. loFlagTrue is cleared so the next edit starts from
                // a fresh demat check.
                CurrCRUDState = "Cancel";
                _loDelFlag = null;
                this.IsLoading = false;
                txtclname.IsEnabled = true;
                txtcode.IsEnabled = true;
                loFlagTrue = false;
                this.grVwdpid.IsRowCellMenuEnabled = false;
                txtterminal.IsEnabled = true;
                txtclientdpname.IsEnabled = true;
                TextReadOnly(true);
                grVwdpid.AllowEditing = false;
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                // Focus is moved through the dispatcher so it happens after the current toolbar
                // action finishes.
                MyExtendedMethods.BeginInvoke(Dispatcher, () =>
                {
                    if (txtClientcode != null) txtClientcode.Focus();
                });
                   
                // Locks every grid column, the same as gridReadOnly does.
                for(int i=0;i<=this.grConClientDPID.Columns.Count-1;i++)
                {
                    this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                return true;
            });

            crud.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });


        }
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {
            // Rows for the shortcut help grid, each holding the action name, its key and a
            // description. Only the Edit row carries a fourth value.
            List<tbllds> lo = new List<tbllds>();

            lo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CLIENTEDT" });
            lo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lo.Add(new tbllds() { STr1 = "Delete", STr2 = "Delete", STr3 = "Delete Row" });
            lo.Add(new tbllds() { STr1 = "Add Row", STr2 = "Add", STr3 = "New Row" });
            ShortcutKeyInfo.FillGrid(lo, true);
        }

        #region Methods

        /// <summary>
        /// Used for Enabling Search Grid Columns
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // The columns are cleared first, so each search rebuilds them instead of adding
                // duplicates.
                this.gcSearch.Columns.Clear();
                SearchBox loSearch = new SearchBox();

                string lc_ColCaption = string.Empty;
                string lc_colWidth = string.Empty;
                string lc_ColType = string.Empty;
                string cols = string.Empty;
                string lc_AllowGrouping = string.Empty;
                string lcShowColmn = string.Empty;

                // Each setting is a '|' list read by position: the nth entry of every list belongs
                // to the nth field in cols. For example, the first column shows OOWNCODE under
                // "Client Code" with width 100 and type "C". Only the first entry of lcShowColmn
                // is "Y".
                lc_ColCaption = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                cols = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                lc_colWidth = "100|250|100|120|100|100|100|100";
                lc_ColType = "C|C|C|C|C|C|C|C";
                lc_AllowGrouping = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcShowColmn = "Y|N|N|N|N|N|N|N|N";

                loSearch.Generate(lc_ColCaption, cols, lc_AllowGrouping, lc_colWidth, lc_ColType, lcShowColmn, gcSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Creates New Row for the Grid
        /// </summary>
        private void CreateRow()
        {
            string lcbenAcc = (string)grConClientDPID.GetCellValue(this.grVwdpid.FocusedRowHandle, "CBENGRAC");
            String exch = string.Empty;
            String product = string.Empty;
            // The cell handler is detached while the new row is built, so setting cells does not
            // start a getBenMasterDetails lookup. It is attached again at the end of the method.
            this.grVwdpid.CellValueChanged -= grVwdpid_CellValueChanged;

            // Defaults for the new row are the first product description and the first exchange
            // code, or empty strings when those lookups have not been loaded.
            if (_ProdCode != null && _ProdCode.Count > 0) product = _ProdCode[0].CPRODUCTDESCRIPTION;
            if (_DefaultExch != null && _DefaultExch.Count > 0) exch = _DefaultExch[0].CODE;

            if (loclientdp != null)
            {
                // Only one blank row is allowed. If a row with a blank DP code already exists, no
                // row is added and the editor reopens on the last row's DP code. For example, with
                // rows A, B and a blank third row, pressing Add again just moves back to that
                // third row.
                List<getclimastdpidgrid> _getValue = loclientdp.Where(p => p.CDPCDGRID.Trim() == string.Empty).ToList();

                if (_getValue.Count == 0)
                {
                    // A new row starts with blank DP code, DP id and name, and with "N" in every
                    // one of its Y/N flags.
                    loclientdp.Add(new getclimastdpidgrid
                    {
                        CDPCDGRID = string.Empty,
                        CDPIDGRID = string.Empty,
                        CBENACNAME = string.Empty,
                        CEXCH = exch,
                        CBENGRAC = "N",
                        CPOA = "N",
                        CRESTRICT = "N",
                        CPRODUCTDESCRIPTION = product,
                        CMB = "N",
                        CDdpiflag = "N"
                    });
                }
                else
                {
                    // When the grid is bound to an empty list, it is rebound to loclientdp so the
                    // existing blank row becomes visible.
                    List<getclimastdpidgrid> _item = GridItemSource;
                    if (_item != null)
                    {
                        if (_item.Count() == 0) GridItemSource = loclientdp;
                        grConClientDPID.RefreshData();
                        this.grVwdpid.MoveLastRow();
                        this.grConClientDPID.CurrentColumn = (ColumnBase)this.grConClientDPID.Columns["CDPCDGRID"];
                        grConClientDPID.View.ShowEditor();
                        return;
                    }

                    else
                    {
                        // With no bound list, a fresh list holding one default row replaces
                        // loclientdp. Here the exchange comes from the first entry's EXCHANGE
                        // rather than CODE, and CDEFAULT starts as "N".
                        loclientdp = new List<getclimastdpidgrid>();
                        loclientdp.Add(new getclimastdpidgrid { CEXCH = _DefaultExch != null ? _DefaultExch.FirstOrDefault().EXCHANGE.ToString() : string.Empty, CBENGRAC = "N", CPOA = "N", CPRODUCTDESCRIPTION = product, CRESTRICT = "N", CMB = "N", CDdpiflag = "N", CDEFAULT = "N" });
                    }
                }
            }
            else
            {
                // The same fresh start is used when loclientdp itself is null.
                loclientdp = new List<getclimastdpidgrid>();
                loclientdp.Add(new getclimastdpidgrid { CEXCH = _DefaultExch != null ? _DefaultExch.FirstOrDefault().EXCHANGE.ToString() : string.Empty, CBENGRAC = "N", CPOA = "N", CPRODUCTDESCRIPTION = product, CRESTRICT = "N", CMB = "N", CDdpiflag = "N", CDEFAULT = "N" });
            }
            // Rebinding through GridItemSource refreshes the grid, and moving to the last row puts
            // focus on the row just added.
            GridItemSource = loclientdp;
            this.grVwdpid.MoveLastRow();
            this.grConClientDPID.RefreshData();

            // Unlocks columns by position, indexes 0 to 10 except 4, so the grid must have at
            // least eleven columns in this order.
            for (int i = 0; i <= 10; i++)
            {
                if (i != 4)
                    this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            }

            if (DateTime.Now < dtPOAgiven.Date)
                this.grConClientDPID.Columns["CPOA"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            // Focus goes to the DP code cell and its editor opens, so the user can type the code
            // straight away.
            this.grConClientDPID.CurrentColumn = (ColumnBase)this.grConClientDPID.Columns["CDPCDGRID"];
            this.grConClientDPID.Columns["CDPCDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            grConClientDPID.View.ShowEditor();
            this.grVwdpid.CellValueChanged += grVwdpid_CellValueChanged;
        }

        /// <summary>
        /// Builds the DP details for updation
        /// </summary>
        /// <returns></returns>
        private ClientmasterSplitdpid Assign()
        {
            // Header values come from the text boxes. The DP code, DP id and beneficiary values
            // are replaced below by the default row's values.
            string mclname = txtclname.Text, mclientcode = txtcode.Text, mterminal = txtterminal.Text, mdpcode = txtclientdpcode.Text, mdpid = leClientdpid.Text, mdpname = txtclientdpname.Text, mbenificiary = txtbenificiary.Text;
            double mdrcost = !string.IsNullOrWhiteSpace(txtdrcost.Text) ? Convert.ToDouble(txtdrcost.Text) : 0, mdrcostper = !string.IsNullOrWhiteSpace(txtdrcostper.Text) ? Convert.ToDouble(txtdrcostper.Text) : 0, mcrcost = !string.IsNullOrWhiteSpace(txtcrcost.Text) ? Convert.ToDouble(txtcrcost.Text) : 0, mcrcostper = !string.IsNullOrWhiteSpace(txtcrcostper.Text) ? Convert.ToDouble(txtcrcostper.Text) : 0, mplcost = !string.IsNullOrWhiteSpace(txtplcost.Text) ? Convert.ToDouble(txtplcost.Text) : 0, mplcostper = !string.IsNullOrWhiteSpace(txtplcostper.Text) ? Convert.ToDouble(txtplcostper.Text) : 0, munplcost = !string.IsNullOrWhiteSpace(txtunplcost.Text) ? Convert.ToDouble(txtunplcost.Text) : 0, munplcostper = !string.IsNullOrWhiteSpace(txtunplcostper.Text) ? Convert.ToDouble(txtunplcostper.Text) : 0, mhcost = !string.IsNullOrWhiteSpace(txtholdingcost.Text) ? Convert.ToDouble(txtholdingcost.Text) : 0;
            // These per-row fields are sent empty; the rows themselves travel in icDpDeatil.
            string lcgrClientCode = string.Empty, lcgrClientdpId = string.Empty, lcgrbenAc = string.Empty, lcgrexch = string.Empty, lcgraccno = string.Empty, lcgrpoa = string.Empty, lcgrrestrico = string.Empty, lcgrprodDesc = string.Empty, lcgrmb = string.Empty;
            string lcDpDeatil = string.Empty;
            // Constant values that fill fixed slots of every row record.
            string mu_cdpdm = "N", mu_cdpdpe = "N";
            string lcbenAcc = string.Empty;
            string mu_cdpf_dpnt = "0";
            string mu_cdpf_dpts = "0";
            List<getclimastdpidgrid> _Items = new List<getclimastdpidgrid>();
            // Sorting by NDefault descending puts the default row first. OrderByDescending is
            // stable, so the other rows keep their grid order. For example, rows A, B (default)
            // and C are sent as B, A, C.
            if (GridItemSource != null && GridItemSource.Count > 0)
                _Items = GridItemSource.OrderByDescending(row => row.NDefault).ToList();
            
            String _lcproduct = string.Empty;
            int i = 0;
            // Walks as many items as the grid shows as visible rows, starting from the default
            // row.
            while (i <= this.grConClientDPID.VisibleRowCount-1)
            {
                string _getproddesc =string.Empty;
                lcGridRowSelect = "N";
                   _getproddesc =_Items.ElementAt(i).CPRODUCTDESCRIPTION;
                if (_getproddesc != null)
                {
                     // Turns the row's product description into its NPRODUCTCODE through
                     // _ProdCode.
                     _lcproduct = _ProdCode.Where(j => j.CPRODUCTDESCRIPTION == _getproddesc).FirstOrDefault().NPRODUCTCODE.ToString();
                }
                // The default row gets CDEFAULT "Y" and supplies the header's DP code, DP id and
                // beneficiary. Every other row gets "N".
                if (_Items.ElementAt(i).NDefault == true)
                {
                    _Items.ElementAt(i).CDEFAULT = "Y";
                    var _CDPCDGRID = _Items.ElementAt(i).CDPCDGRID;
                    var _CDPIDGRID = _Items.ElementAt(i).CDPIDGRID;
                    var _CBENGRAC = _Items.ElementAt(i).CBENGRAC;
                    mdpcode= _CDPCDGRID;
                    mdpid = _CDPIDGRID;
                    mbenificiary = _CBENGRAC;


                }
                else
                    _Items.ElementAt(i).CDEFAULT = "N";
                // A missing transaction number is sent as "0" and is also stored back on the row.
                if(_Items.ElementAt(i).CDPTRANSACTIONNO== null)
                    _Items.ElementAt(i).CDPTRANSACTIONNO = "0";
                // Each row becomes 18 fields, each followed by '~', and the record ends with '|'.
                // A blank account name is sent as one space, so the slot is never empty. For
                // example, a default row with code X, id Y and no name starts "X~Y~ ~Y~", then the
                // exchange, CBENGRAC, POA, restrict, product code, CMB, transaction number, "N",
                // the constants and CDdpiflag follow.
                lcDpDeatil = lcDpDeatil + _Items.ElementAt(i).CDPCDGRID + '~' + _Items.ElementAt(i).CDPIDGRID + '~' + (string.IsNullOrEmpty(_Items.ElementAt(i).CBENACNAME) ? " " : _Items.ElementAt(i).CBENACNAME) + '~' + _Items.ElementAt(i).CDEFAULT + '~' + _Items.ElementAt(i).CEXCH + '~' + _Items.ElementAt(i).CBENGRAC + '~' + _Items.ElementAt(i).CPOA + '~' + _Items.ElementAt(i).CRESTRICT + '~' + _lcproduct + '~' + _Items.ElementAt(i).CMB + '~' + _Items.ElementAt(i).CDPTRANSACTIONNO + '~' + lcGridRowSelect + '~' + mu_cdpdm + '~' + mu_cdpdpe + '~' + lcbenAcc + '~' + mu_cdpf_dpnt + '~' + mu_cdpf_dpts + '~' + _Items.ElementAt(i).CDdpiflag + '~' + "|";
                i++;
            }

            // Deleted rows follow the visible ones in the same 18-field layout. Their twelfth slot
            // holds DELFLAG where visible rows carry "N", so the server can tell the two kinds
            // apart.
            if (_loDelFlag != null)
            {
                i = 0;
                while (i <= _loDelFlag.Count - 1)
                {
                    string _getproddesc = _loDelFlag.ElementAt(i).CPRODUCTDESCRIPTION;
                    if (_getproddesc != null)
                    {
                        _lcproduct = _ProdCode.Where(j => j.CPRODUCTDESCRIPTION == _getproddesc).FirstOrDefault().NPRODUCTCODE.ToString();
                    }

                    lcDpDeatil = lcDpDeatil + _loDelFlag.ElementAt(i).CDPCDGRID + '~' + _loDelFlag.ElementAt(i).CDPIDGRID + '~' + _loDelFlag.ElementAt(i).CBENACNAME + '~' + _loDelFlag.ElementAt(i).CDEFAULT + '~' + _loDelFlag.ElementAt(i).CEXCH + '~' + _loDelFlag.ElementAt(i).CBENGRAC + '~' + _loDelFlag.ElementAt(i).CPOA + '~' + _loDelFlag.ElementAt(i).CRESTRICT + '~' + _lcproduct + '~' + _loDelFlag.ElementAt(i).CMB + '~' + _loDelFlag.ElementAt(i).CDPTRANSACTIONNO + '~' + _loDelFlag.ElementAt(i).DELFLAG + '~' + mu_cdpdm + '~' + mu_cdpdpe + '~' + lcbenAcc + '~' + mu_cdpf_dpnt + '~' + mu_cdpf_dpts + '~' + _loDelFlag.ElementAt(i).CDdpiflag + '~' + "|";
                    i++;
                }
            }
            // Builds the request. The user action is the first letter of CurrCRUDState, for
            // example "U" for "Updated". Blank NSDL and CDSL POA ids and codes are sent as a
            // single space.
            ClientmasterSplitdpid o = new ClientmasterSplitdpid{icfirmnumber = CurrentCompany.Firmnumber, icclientcode = mclientcode, icclientname = mclname, iccterminal = mterminal, icclientdpid = mdpid, icclientdpcode = mdpcode, icclientdpname = mdpname, icclientbenac = mbenificiary, icdrcostmin = mdrcost, icdrcostminper = mdrcostper, iccrcostmin = mcrcost, iccrcostminper = mcrcostper, icpledgecostmin = mplcost, icpledgecostminper = mplcostper, icunpledgecostmin = munplcost, icunpledgecostminper = munplcostper, icholdingcost = mhcost, 
                icgrclientcode = lcgrClientCode, 
                icgrclientdpid = lcgrClientdpId, 
                icgrbenaccount = lcgrbenAc, 
                icgrexchange = lcgrexch, 
                icgracno = lcgraccno, 
                icgrpoa = lcgrpoa, 
                icgrrestrico = lcgrrestrico, 
                icgrproddesc = lcgrprodDesc, 
                icgrmb = lcgrmb, 
                icDpDeatil = lcDpDeatil, 
                icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1), 
                icnsdlpoaid = string.IsNullOrWhiteSpace(leNsClientdpid.Text) ? " " : leNsClientdpid.Text, 
                icnsdlpoacode = string.IsNullOrWhiteSpace(txtNspoacode.Text) ? " " : txtNspoacode.Text,
                iccsdslpoaid = string.IsNullOrWhiteSpace(leCsClientdpid.Text) ? " " : leCsClientdpid.Text, 
                    
                iccdslpoacode = string.IsNullOrWhiteSpace(txtCspoacode.Text) ? " " : txtCspoacode.Text};
            return o;
        }
        public void FetchingRecord(int? nRecordNo, string cclientcode)
        {
            try
            {
                 // Loads the header and rows of one client. IsLoading is raised now and cleared at
                 // the end of the reply handler, whatever the outcome.
                 this.IsLoading = true;
                 mClient = ServiceFactory.CreateMasterClient();
                // The handler is attached to a client created for this call, so each reply is
                // handled once.
                mClient.GetClientMastDPIDCompleted += delegate(object src, GetClientMastDPIDCompletedEventArgs e)
                {
                    List<ListContainer> lstcon = null;
                    if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out lstcon))
                    {
                        
                         // A successful reply switches the DP id area from the lookup editor back
                         // to the plain text box used in view mode.
                         this.lytClientdpid.Visibility = System.Windows.Visibility.Collapsed;
                        this.lyttxtdpid.Visibility = System.Windows.Visibility.Visible;
                        // The first container holds the header row and the second holds the grid
                        // rows.
                        List<getclimastdpidmast> values = DeCompressor.Execute<List<getclimastdpidmast>>(lstcon[0].ListItem);
                        // Only the first header row is used. The client code entry box is cleared
                        // after the values are copied.
                        if (values.Count > 0)
                        {
                            this.txtcode.Text = values.FirstOrDefault().CLIENTCODE;
                            this.txtclname.Text = values.FirstOrDefault().CLIENTNAME;
                            this.txtterminal.Text = values.FirstOrDefault().CTERMINAL;
                            this.txtdrcost.Text = values.FirstOrDefault().DEBITCOSTMIN.ToString();
                            this.txtdrcostper.Text = values.FirstOrDefault().DEBITCOSTPER.ToString();
                            this.txtcrcost.Text = values.FirstOrDefault().CREDITCOSTMIN.ToString();
                            this.txtcrcostper.Text = values.FirstOrDefault().CREDITCOSTPER.ToString();
                            this.txtholdingcost.Text = values.FirstOrDefault().HOLDINGCOST.ToString();
                            this.txtplcost.Text = values.FirstOrDefault().PLEDGECOSTMIN.ToString();
                            this.txtplcostper.Text = values.FirstOrDefault().PLEDGECOSTPER.ToString();
                            this.txtunplcost.Text = values.FirstOrDefault().UNPLEDGECOSTMIN.ToString();
                            this.txtunplcostper.Text = values.FirstOrDefault().UNPLEDGECOSTPER.ToString();
                            this.leNsClientdpid.Text = values.FirstOrDefault().cnsdlpoadpid.ToString();
                            this.txtNspoacode.Text = values.FirstOrDefault().cnsdlpoadpcode.ToString();
                            this.leCsClientdpid.Text = values.FirstOrDefault().ccdslpoadpid.ToString();
                            this.txtCspoacode.Text = values.FirstOrDefault().ccdslpoadpcode.ToString();
                            this.txtClientcode.Text = string.Empty;
                            loClientCodeCheck = false;
                        }
                        else if (values.Count == 0)
                        {
                            // An empty header reply is reported only for lookups started from the
                            // OK button.
                            if (loClientCodeCheck)
                                MessageHelper.Show("Client Code not Found ", "Message Box", txtClientcode);
                        }

                        List<getclimastdpidgrid> values1 = DeCompressor.Execute<List<getclimastdpidgrid>>(lstcon[1].ListItem);

                        // The rows are loaded only when the client was found or the lookup did not
                        // come from the OK button. A missing client leaves the previous DP fields
                        // and grid in place.
                        if (!loClientCodeCheck)
                        {
                            // The first row supplies the DP code, DP id, beneficiary and name
                            // fields. The grid and loclientdp are bound to the rows and the first
                            // row becomes current. An empty row list clears those fields and
                            // unbinds the grid.
                            if (values1.Count > 0)
                            {
                                this.txtclientdpcode.Text = values1.FirstOrDefault().CDPCODE;
                                this.txtClientdpid.Text = values1.FirstOrDefault().CDPID;
                                this.leClientdpid.Text = values1.FirstOrDefault().CDPID;
                                this.txtbenificiary.Text = values1.FirstOrDefault().CBENAC;
                                this.txtclientdpname.Text = values1.FirstOrDefault().CDPNAME;
                                List<getclimastdpidgrid> obj = DeCompressor.Execute<List<getclimastdpidgrid>>(lstcon[1].ListItem);
                                this.GridItemSource = loclientdp = obj;
                                this.grConClientDPID.CurrentItem = obj[0];
                            }
                            else
                            {
                                this.txtclientdpcode.Text = "";
                                this.txtClientdpid.Text = "";
                                this.txtbenificiary.Text = "";
                                this.txtclientdpname.Text = "";
                                this.GridItemSource = null;
                            }
                        }
                    }
                    this.IsLoading = false;
                };
                // Sends the record number, false and the client code. The search dialog and the OK
                // button pass a null record number.
                mClient.GetClientMastDPIDAsync(nRecordNo, false, cclientcode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        public void FillDetails(string cCalledFor)
        {
            try
            {
                // Loads a client by the given code like FetchingRecord does. It also applies the
                // reply's role buttons to the toolbar, but it does not switch the DP id layout or
                // look at loClientCodeCheck.
                this.IsLoading = true;

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetClientMastDPIDCompleted += delegate(object src, GetClientMastDPIDCompletedEventArgs e)
                {
                    List<ListContainer> lstcon = null;
                    if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out lstcon))
                    {
                        Helper.RoleButton(crud, e.RoleButton);
                        // The first header row fills the client and cost boxes; the POA fields are
                        // left untouched here.
                        List<getclimastdpidmast> values = DeCompressor.Execute<List<getclimastdpidmast>>(lstcon[0].ListItem);

                        this.txtcode.Text = values.FirstOrDefault().CLIENTCODE;
                        this.txtclname.Text = values.FirstOrDefault().CLIENTNAME;
                        this.txtterminal.Text = values.FirstOrDefault().CTERMINAL;
                        this.txtdrcost.Text = values.FirstOrDefault().DEBITCOSTMIN.ToString();
                        this.txtdrcostper.Text = values.FirstOrDefault().DEBITCOSTPER.ToString();
                        this.txtcrcost.Text = values.FirstOrDefault().CREDITCOSTMIN.ToString();
                        this.txtcrcostper.Text = values.FirstOrDefault().CREDITCOSTPER.ToString();
                        this.txtholdingcost.Text = values.FirstOrDefault().HOLDINGCOST.ToString();
                        this.txtplcost.Text = values.FirstOrDefault().PLEDGECOSTMIN.ToString();
                        this.txtplcostper.Text = values.FirstOrDefault().PLEDGECOSTPER.ToString();
                        this.txtunplcost.Text = values.FirstOrDefault().UNPLEDGECOSTMIN.ToString();
                        this.txtunplcostper.Text = values.FirstOrDefault().UNPLEDGECOSTPER.ToString();


                        List<getclimastdpidgrid> values1 = DeCompressor.Execute<List<getclimastdpidgrid>>(lstcon[1].ListItem);
                        // When rows exist, the first one fills the DP fields, the DP code column
                        // is locked and the grid is bound to the rows. _getBenValue is taken from
                        // the rows in loclientdp whose CBENGRAC is "Y".
                        if (values1.Count > 0)
                        {
                            this.txtClientdpid.Text = values1.FirstOrDefault().CDPID;
                            this.leClientdpid.Text = values1.FirstOrDefault().CDPID;
                            this.txtclientdpcode.Text = values1.FirstOrDefault().CDPCODE;
                            this.txtbenificiary.Text = values1.FirstOrDefault().CBENAC;
                            this.txtclientdpname.Text = values1.FirstOrDefault().CDPNAME; 
                            this.grConClientDPID.Columns["CDPCDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            List<getclimastdpidgrid> obj = DeCompressor.Execute<List<getclimastdpidgrid>>(lstcon[1].ListItem);
                            this.GridItemSource = obj;
                            this._getBenValue = loclientdp.Where(i => i.CBENGRAC == "Y").ToList();
                        }
                    }
                    // The loading flags are cleared after any reply, successful or not.
                    this.IsLoading = false;
                    grConClientDPID.ShowLoadingPanel = false;
                };

                mClient.GetClientMastDPIDAsync(null, false, cCalledFor);

                // Focus moves to the client code box through the dispatcher, without waiting for
                // the reply.
                MyExtendedMethods.BeginInvoke(Dispatcher, () =>
                {
                    if (txtClientcode != null) txtClientcode.Focus();

                });

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the NSDL and CDSL POA lookups
        /// </summary>

        private void FillPoaIdCode()
        {
            // Requests master lists with the fixed argument 35. mClient_getMasterDetailsCompleted
            // reads the NSDL and CDSL POA lists from containers 31 and 32 of the reply.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getMasterDetailsCompleted += mClient_getMasterDetailsCompleted;
            mClient.getMasterDetailsAsync(35);
        }

        public void gridReadOnly()
        {
            // Locks every column. btnBasic_EditClick and the row-0 branch of the column handler
            // call it first and then unlock only the columns they allow.
            for (int i = 0; i <= this.grConClientDPID.Columns.Count - 1; i++)
            {
                this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
        }

        /// <summary>
        /// Sets TextBox Readonly Property
        /// </summary>
        /// <param name="vIsReadOnly"></param>
        public void TextReadOnly(bool vIsReadOnly)
        {
            // The header client and cost boxes and the NSDL/CDSL POA fields follow the flag.
            txtclname.IsReadOnly = txtcode.IsReadOnly = txtterminal.IsReadOnly = txtunplcostper.IsReadOnly = txtcrcost.IsReadOnly = txtcrcostper.IsReadOnly = txtdrcost.IsReadOnly = txtdrcostper.IsReadOnly = txtholdingcost.IsReadOnly = txtplcost.IsReadOnly = txtplcostper.IsReadOnly = txtunplcost.IsReadOnly = leNsClientdpid.IsReadOnly = txtNspoacode.IsReadOnly = leCsClientdpid.IsReadOnly = txtCspoacode.IsReadOnly = vIsReadOnly;
            
            // In read-only mode the POA lookups are also disabled, so they cannot be opened at
            // all.
            if (vIsReadOnly)
            {
                leCsClientdpid.IsEnabled = leNsClientdpid.IsEnabled = false;
            }
            else
            {
                leCsClientdpid.IsEnabled = leNsClientdpid.IsEnabled = true;
            }
                    
            // The DP code, DP id, DP name and beneficiary boxes are read-only whatever the flag.
            // The demat check reply and the DP code handler reopen some of them.
            txtclientdpcode.IsReadOnly = txtClientdpid.IsReadOnly = leClientdpid.IsReadOnly = txtclientdpname.IsReadOnly = txtbenificiary.IsReadOnly = true;
        }

        /// <summary>
        /// Clears Textbox Values
        /// </summary>
        public void TextClear()
        {
            // The DP text fields get a single space and the costs get "0.00", so Assign parses
            // those costs as 0.
            leClientdpid.Text = txtClientdpid.Text = txtclientdpcode.Text = txtclientdpname.Text = txtbenificiary.Text = " ";
            txtcrcost.Text = txtcrcostper.Text = txtdrcost.Text = txtdrcostper.Text = txtholdingcost.Text = txtplcost.Text = txtplcostper.Text = txtunplcost.Text = txtunplcostper.Text = "0.00";            
        }

        /// <summary>
        /// Shows ToolTips
        /// </summary>
        public void ToolTips()
        {
            ToolTipService.SetToolTip(this.txtclientdpcode, "Enter DP Code");
            ToolTipService.SetToolTip(this.txtClientdpid, "Enter DP Id");
            ToolTipService.SetToolTip(this.txtclientdpname, "Enter DP Name");
            ToolTipService.SetToolTip(this.txtbenificiary, "Enter Beneficiary Account");
            ToolTipService.SetToolTip(this.txtdrcost, "Enter the Minimum Debit Rate as per Transaction of Purchase");
            ToolTipService.SetToolTip(this.txtdrcostper, "Specify the Maximum Debit Rate to be levied");
            ToolTipService.SetToolTip(this.txtcrcost, "Enter the Minimum Credit Rate as per Transaction of Sales");
            ToolTipService.SetToolTip(this.txtcrcostper, "Specify the Maximum Credit Rate to be levied of Sales");
            ToolTipService.SetToolTip(this.txtholdingcost, "Specify the holding cost to be levied");
            ToolTipService.SetToolTip(this.txtplcost, "Enter the Minimum Pledge Rate as per Transaction of Purchase");
            ToolTipService.SetToolTip(this.txtplcostper, "Specify the Maximum Pledge Rate to be levied");
            ToolTipService.SetToolTip(this.txtunplcost, "Enter the Minimum Unpledge Rate as per Transaction of Sales");
            ToolTipService.SetToolTip(this.txtunplcostper, "Specify the Maximum Unpledge Rate to be levied of Sales");
            ToolTipService.SetToolTip(this.txtClientcode, "Enter Clientcode");            
        }
        private void MaskSetting(string vColumnName = "")
        {

            // Builds one Y/N drop-down that is shared by every column it is given to.
            List<getclimastdpidgrid> isDefaultList = new List<getclimastdpidgrid>();
            isDefaultList.Add(new getclimastdpidgrid { CYN = "Y" });
            isDefaultList.Add(new getclimastdpidgrid { CYN = "N" });

            ComboBoxEditSettings losearchSettings = new ComboBoxEditSettings();
                  losearchSettings.DisplayMember = "CYN";
                   losearchSettings.ValueMember = "CYN";
                   losearchSettings.ItemsSource = isDefaultList;
                   losearchSettings.AutoComplete = true;
                  losearchSettings.ImmediatePopup = true;

                  // With no column name, every Y/N column gets the drop-down: CBENGRAC, CPOA,
                  // CRESTRICT, CMB and CDdpiflag. CPOA gets it only before the cutoff and is
                  // locked after it. CRESTRICT, CMB and CDdpiflag are made editable, while
                  // CBENGRAC keeps its editing state.
                  if (string.IsNullOrWhiteSpace(vColumnName))
                  {
                      this.grConClientDPID.Columns["CBENGRAC"].EditSettings = losearchSettings;
                      if (DateTime.Now < dtPOAgiven.Date)
                      {
                          this.grConClientDPID.Columns["CPOA"].EditSettings = losearchSettings;
                      }
                      else
                          this.grConClientDPID.Columns["CPOA"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                      this.grConClientDPID.Columns["CRESTRICT"].EditSettings = losearchSettings;
                      this.grConClientDPID.Columns["CRESTRICT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                      this.grConClientDPID.Columns["CMB"].EditSettings = losearchSettings;
                      this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                      this.grConClientDPID.Columns["CDdpiflag"].EditSettings = losearchSettings;
                      this.grConClientDPID.Columns["CDdpiflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                  }
                  else
                  {
                      // With a name, only "CMB" is handled; any other name changes nothing.
                      if (vColumnName == "CMB")
                      {
                          this.grConClientDPID.Columns["CMB"].EditSettings = losearchSettings;
                          this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                      
                      }
                  }
        }

        private void Validation()
        {
            List<getdematdetails> _Items = new List<getdematdetails>();
            object _SelDepcode = grConClientDPID.GetFocusedRowCellValue("CDPCDGRID");
            object _getDepid = grConClientDPID.GetFocusedRowCellValue("CDPIDGRID");
            _Items = new List<getdematdetails>();
            if (_Items.Count > 0)
                _Items.AddRange(_loDematDetails.Where(obj => obj.DpCode == _SelDepcode.ToString() && obj.DpId == _getDepid.ToString()).ToList());
            // A focused row matched in the demat records keeps its current column locked.
            if (_Items.Count > 0)
            {
                this.grConClientDPID.CurrentColumn.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                // Otherwise grid-wide editing is switched off, and the rules below set the column
                // flags for the focused row.
                object _getGoDpCode = grConClientDPID.GetFocusedRowCellValue("CDPCDGRID");
                this.grVwdpid.AllowEditing = false;

                if (_getGoDpCode != null)
                {
                    // Rows sharing the header DP code follow the main-row rules in the loop below.
                    // Other rows unlock their first four columns when loFlagTrue is false, and
                    // they reload the lookup lists. The CBENGRAC and CDdpiflag rules after that
                    // apply to both kinds of row.
                    if (_getGoDpCode.ToString() == txtclientdpcode.Text)
                    {
                        for (int i = 0; i < this.grConClientDPID.Columns.Count - 1; i++)
                        {
                            if (i == 0 |i==1|i==2 && this.grVwdpid.FocusedRowHandle == 0)
                            {
                                this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                            }
                            else if (i == 3)
                            {
                                this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                            }
                            else if (i == 4)
                            {
                                for (int j = 4; j <= 8; j++)
                                {
                                    object _getrowvalue = grConClientDPID.GetCellValue(j, this.grConClientDPID.Columns[j].FieldName ?? "");
                                    if (_getrowvalue == null || (j != 7 && j != 4))
                                    {
                                        this.grConClientDPID.Columns[j].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                                    }
                                    else
                                    {

                                        this.grConClientDPID.Columns[j].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    }
                                }
                            }
                        }
                    }

                    else
                    {

                        if (loFlagTrue != true)
                        {
                            for (int i = 0; i <= 3; i++)
                            {
                                this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            }
                        }
                        // Reloads the exchange, product and DP lookups. The reply handler also
                        // sets column 7's editing state for the focused row.
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetClientMastDPIDCompleted += new EventHandler<GetClientMastDPIDCompletedEventArgs>(mClient_GetClientMastDPIDCompleted);
                        mClient.GetClientMastDPIDAsync(0, false, "");
                    }
                    List<getclimastdpidgrid> isDefaultList = new List<getclimastdpidgrid>();
                    isDefaultList.Add(new getclimastdpidgrid { CYN = "Y" });
                    isDefaultList.Add(new getclimastdpidgrid { CYN = "N" });

                    ComboBoxEditSettings losearchSettings = new ComboBoxEditSettings();

                    string _ImportBen2 = string.Empty;

                    // CBENGRAC "Y" locks columns 4 to 8. CBENGRAC "N" gives columns 5 and 6 the
                    // Y/N drop-down and unlocks them, except column 6 on a row sharing the header
                    // DP code, which stays locked.
                    if (grConClientDPID.GetFocusedRowCellValue("CBENGRAC") != null)
                        _ImportBen2 = (string)this.grConClientDPID.GetFocusedRowCellValue("CBENGRAC");
                    if (_ImportBen2 == "Y")
                    {
                        for (int i = 4; i < 9; i++)
                        {
                            this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                    }
                    else if (_ImportBen2 == "N")
                    {

                        losearchSettings.DisplayMember = "CYN";
                        losearchSettings.ValueMember = "CYN";
                        losearchSettings.ItemsSource = isDefaultList;
                        losearchSettings.AutoComplete = true;
                        losearchSettings.ImmediatePopup = true;

                        for (int i = 5; i <= 6; i++)
                        {

                            if (_getGoDpCode.ToString() == txtclientdpcode.Text && i == 6)
                            {
                                this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                this.grConClientDPID.Columns[i].EditSettings = losearchSettings;
                            }
                            else
                            {
                                this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                this.grConClientDPID.Columns[i].EditSettings = losearchSettings;
                            }
                        }
                    }
                    string _ImportBen3 = string.Empty;
                    // CDdpiflag decides the CMB column. "N" locks it and removes its drop-down.
                    // "Y" restores the drop-down, unlocks the column and opens the editor.
                    if (grConClientDPID.GetFocusedRowCellValue("CDdpiflag") != null)
                        _ImportBen3 = (string)this.grConClientDPID.GetFocusedRowCellValue("CDdpiflag");
                    if (_ImportBen3 == "N")
                    {
                        this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        this.grConClientDPID.Columns["CMB"].EditSettings = null;

                    }
                    else if (_ImportBen3 == "Y")
                    {

                        losearchSettings.DisplayMember = "CYN";
                        losearchSettings.ValueMember = "CYN";
                        losearchSettings.ItemsSource = isDefaultList;
                        losearchSettings.AutoComplete = true;
                        losearchSettings.ImmediatePopup = true;
                        this.grConClientDPID.Columns["CMB"].EditSettings = losearchSettings;
                        this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        this.grVwdpid.ShowEditor();


                    }
                }
            }
        }

        #region DPID ClientDPID LookUp

       private void leClientdpid_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
       {

           // Finds the DP entries whose DpCode equals the lookup text and shows the first one's
           // name. The DP id text box is cleared.
           List<DPSplitMasterDetailSC> DPMatch = this.leClientdpid.ItemsSource as List<DPSplitMasterDetailSC>;
           List<DPSplitMasterDetailSC> getMatch = DPMatch.Where(j => j.DpCode == this.leClientdpid.Text).ToList();

           this.txtClientdpid.Text = string.Empty;
           if (getMatch.Count > 0)
           {

               this.txtclientdpname.Text = getMatch.FirstOrDefault().DpName;
           }
           if (this.leClientdpid != null)
           {

               // Asks for getBenMasterDetails for the header DP code on the current mClient.
               // mClient_getBenMasterDetailsCompleted then fills lo and the focused row. The
               // handler is attached again on each call.
               string appCode = this.txtclientdpcode.Text.Trim();
               mClient.getBenMasterDetailsCompleted += new EventHandler<getBenMasterDetailsCompletedEventArgs>(mClient_getBenMasterDetailsCompleted);
               mClient.getBenMasterDetailsAsync(appCode);
           }
       }
       private void leClientdpid_PopupClosed(object sender, ClosePopupEventArgs e)
       {
           // Does the same as leClientdpid_SelectedIndexChanged when the lookup popup closes, so
           // closing it without a new selection still refreshes the name and repeats the lookup.
           List<DPSplitMasterDetailSC> DPMatch = this.leClientdpid.ItemsSource as List<DPSplitMasterDetailSC>;
           List<DPSplitMasterDetailSC> getMatch = DPMatch.Where(j => j.DpCode == this.leClientdpid.Text).ToList();

           this.txtClientdpid.Text = string.Empty;

           if (getMatch != null && getMatch.Count > 0)
           {

               this.txtclientdpname.Text = getMatch.FirstOrDefault().DpName;
           }
           if (this.leClientdpid != null)
           {

               string appCode = this.txtclientdpcode.Text.Trim();
               mClient.getBenMasterDetailsCompleted += new EventHandler<getBenMasterDetailsCompletedEventArgs>(mClient_getBenMasterDetailsCompleted);
               mClient.getBenMasterDetailsAsync(appCode);
           }
       }

       #endregion

        private void grVwdpid_ShowGridMenu(object sender, DevExpress.Xpf.Grid.GridMenuEventArgs e)
        {
            // In edit mode the editor is opened and the first two menu items are enabled. In any
            // other mode the menu keeps its default state.
            if (CurrCRUDState == "Updated")
            {
                this.grVwdpid.ShowEditor();
                for (int i = 0; i < 2; i++)
                {
                    e.Items.ElementAt(i).IsEnabled = true;
                }

            }
        }

        private void grVwdpid_HiddenEditor(object sender, EditorEventArgs e)
        {
        }

        private void grVwdpid_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            try
            {
              
                // Negative row handles are not data rows and are skipped.
                if (e.RowHandle < 0)
                    return;
                // The rules use the grid's current item, not the row of the editor being shown.
                getclimastdpidgrid lo = (getclimastdpidgrid)grConClientDPID.CurrentItem;
                if (e.Value != null && lo != null)
                {
                    // CDdpiflag "N" on the current row locks CMB. CMB itself is editable only when
                    // CDdpiflag is "Y", through MaskSetting("CMB").
                    if (e.Column.FieldName == "CDdpiflag")
                    {
                        if (lo.CDdpiflag == "N")
                            this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else if (e.Column.FieldName == "CMB")
                    {
                        if (lo.CDdpiflag == "Y")
                            this.MaskSetting("CMB");
                        else
                            this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else if (e.Column.FieldName == "NDefault")
                    {
                        // Marking a row as default needs a DP code and a DP id. An unrestricted
                        // row is checked against the other rows, and if one is already default a
                        // message is shown and focus moves to CRESTRICT. For example, with A
                        // marked default, opening B's NDefault editor gives the message. A
                        // restricted row, one whose CRESTRICT is not "N", is refused outright.
                        if (lo != null && !string.IsNullOrWhiteSpace(lo.CDPCDGRID) && !(string.IsNullOrWhiteSpace(lo.CDPIDGRID)))
                        {
                                if (lo.CRESTRICT == "N")
                                {
                                    List<getclimastdpidgrid> _count = null;
                                    if (GridItemSource != null)
                                    {
                                        foreach (getclimastdpidgrid _itm in GridItemSource)
                                        {
                                            if (lo == _itm)
                                                continue;
                                            if (_itm.NDefault)
                                            {
                                                if (_count == null)
                                                    _count = new List<getclimastdpidgrid>();
                                                _count.Add(_itm);
                                            }
                                        }
                                        if (_count != null && _count.Count() > 0)
                                        {
                                            MessageHelper.Show("Default record already selected !!!");

                                            this.grConClientDPID.CurrentColumn = (ColumnBase)this.grConClientDPID.Columns["CRESTRICT"];
                                        }
                                    }

                                }
                                else
                                {
                                    MessageHelper.Show("Restricted Details found, Can't mark Default !!!");
                                    this.grConClientDPID.CurrentColumn = (ColumnBase)this.grConClientDPID.Columns["CRESTRICT"];

                                }
                            
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // A new row is refused while the focused row has no DP code, and the message points at
            // that column. A null cell counts as blank.
            if (string.IsNullOrWhiteSpace((string)this.grConClientDPID.GetCellValue(this.grVwdpid.FocusedRowHandle, "CDPCDGRID")))
            {
                MessageHelper.Show("DP Code cannot be left empty", "Message Box", true, grConClientDPID, grConClientDPID.Columns["CDPCDGRID"]);
                return;
            }
            CreateRow();
        }

        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (this.grConClientDPID.IsValidRowHandle(this.grVwdpid.FocusedRowHandle))
            {
                ErrorWindow.Result re = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNo);
                if (re == ErrorWindow.Result.Yes)
                {

                    // The first grid row cannot be deleted.
                    if (this.grVwdpid.FocusedRowHandle == 0)
                    {
                        MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
                        return;
                    }

                    // Rows whose DP code and DP id both match a demat record are kept; the
                    // comparison trims both sides.
                    var _grDpCode = grConClientDPID.GetCellDisplayText(this.grConClientDPID.View.FocusedRowHandle, "CDPCDGRID");
                    List<getdematdetails> _dp = _loDematDetails.Where(i => i.DpCode == _grDpCode).ToList();
                    string _SelDepid = (grConClientDPID.GetFocusedRowCellValue("CDPIDGRID")).ToString().Trim();
                    var _lcgetdpid = _loDematDetails.Where(i => i.DpCode.Trim() == _grDpCode.Trim() && i.DpId.Trim() == _SelDepid).ToList();
                    if (_lcgetdpid.Count > 0)
                    {
                        MessageHelper.Show("Client Dp Details cannot be Deleted as Records Exist");
                        return;
                    }


                    // The row is flagged and remembered before it leaves the grid, so Assign can
                    // send the deletion. Rows without both a DP code and a DP id were never saved
                    // and are only removed from the grid.
                    if (_loDelFlag == null) _loDelFlag = new List<getclimastdpidgrid>();
                    getclimastdpidgrid _items = (getclimastdpidgrid)grConClientDPID.SelectedItem;
                    _items.DELFLAG = "Y";
                    if (!string.IsNullOrWhiteSpace(_items.CDPCDGRID) && !string.IsNullOrWhiteSpace(_items.CDPIDGRID)) _loDelFlag.Add(_items);
                    this.grVwdpid.DeleteRow(this.grVwdpid.FocusedRowHandle);
                }
            }
            else
                return;
        }

        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // Firm numbers in this list get a message, and the form stays in view mode.
                if (CurrentCompany.Firmnumber == "TBS-000001" || CurrentCompany.Firmnumber == "TBC-000001" || CurrentCompany.Firmnumber == "REN-000001" || CurrentCompany.Firmnumber == "SHD-000001" || CurrentCompany.Firmnumber == "KCP-000001" || CurrentCompany.Firmnumber == "RMSB-00001" || CurrentCompany.Firmnumber == "RMC-000001" || CurrentCompany.Firmnumber == "NSB-000001" || CurrentCompany.Firmnumber == "NSC-000001" || CurrentCompany.Firmnumber == "RSC-000001" || CurrentCompany.Firmnumber == "PUR-000001" || CurrentCompany.Firmnumber == "ASK-000001" || CurrentCompany.Firmnumber == "ASK-000002" || CurrentCompany.Firmnumber == "LMS-000001" || CurrentCompany.Firmnumber == "ASK-000004" || CurrentCompany.Firmnumber == "AAS-000001" || CurrentCompany.Firmnumber == "AASM-00001" || CurrentCompany.Firmnumber == "VCO-000001" || CurrentCompany.Firmnumber == "SRC-000001" || CurrentCompany.Firmnumber == "SRS-000001" || CurrentCompany.Firmnumber == "LKP-000002" || CurrentCompany.Firmnumber == "ICC-000001" || CurrentCompany.Firmnumber == "IND-000001" || CurrentCompany.Firmnumber == "INC-000001" || CurrentCompany.Firmnumber == "GEPL-00001" || CurrentCompany.Firmnumber == "ACPL-00001" || CurrentCompany.Firmnumber == "GEPLFIN-01")
                {
                    MessageHelper.Show("Record Modification has been disabled at your End.", "Client Modification");
                    return;
                }
                
                    // From here on, typing in the beneficiary box copies the header DP values into
                    // row 0.
                    this.txtbenificiary.EditValueChanged += txtbenificiary_EditValueChanged;
                
                MyExtendedMethods.BeginInvoke(Dispatcher, () =>
                {
                    if (txtclientdpcode != null) txtclientdpcode.Focus();

                });
                // All columns are locked first and specific ones are unlocked below. The DP id
                // lookup editor then replaces the plain text box.
                this.gridReadOnly();
                this.lytClientdpid.Visibility = System.Windows.Visibility.Visible;
                this.lyttxtdpid.Visibility = System.Windows.Visibility.Collapsed;
                string _getMainCode = (string)this.grConClientDPID.GetFocusedRowCellValue("CDPCDGRID");
                // When the focused row is the main DP row, its DP code column stays locked.
                if (_getMainCode == txtclientdpcode.Text)
                this.grConClientDPID.Columns["CDPCDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                TextReadOnly(false);

                leNsClientdpid.IsEnabled = leCsClientdpid.IsEnabled = true;

                leClientdpid.IsEnabled = true;
                // The client code entry and the OK button are blocked during editing. The focus
                // handlers test that read-only box to know an edit is in progress.
                txtClientcode.IsReadOnly = true;
                navCrudOK.IsEnabled = false;
                txtclientdpname.IsEnabled = false;
                this.grVwdpid.IsRowCellMenuEnabled = true;
                this.grVwdpid.SearchPanelClearOnClose = true;
                this.IsLoading = false;
                this.grVwdpid.AllowEditing = true;
                // The grid handlers that apply the editing rules are attached here.
                // CellValueChanged and ShowGridMenu check CurrCRUDState before acting, so they do
                // nothing outside edit mode.
                this.grVwdpid.CellValueChanged += grVwdpid_CellValueChanged;
                grVwdpid.ShowFilterPanelMode =  DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;

                this.grVwdpid.ShowGridMenu += new GridMenuEventHandler(grVwdpid_ShowGridMenu);
                
                this.grVwdpid.ShowingEditor += new ShowingEditorEventHandler(grVwdpid_ShowingEditor);
                this.txtclname.IsEnabled = false;
                this.txtcode.IsEnabled = false;
                this.txtterminal.IsEnabled = false;
                // Gives the Y/N columns their drop-downs and unlocks column 10.
                this.MaskSetting();
                this.grConClientDPID.Columns[10].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                // Two requests go out, first the lookup lists and then the demat check. After
                // this, mClient holds the demat-check client.
                mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetClientMastDPIDCompleted += new EventHandler<GetClientMastDPIDCompletedEventArgs>(mClient_GetClientMastDPIDCompleted);
                    mClient.GetClientMastDPIDAsync(0, false, "");
                
                    // The demat reply sets loFlagTrue and decides which header DP boxes stay
                    // locked.
                    base.StartLoadingPanel("Checking in Demat Details..");
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.DematDetailsCheckCompleted += mClient_DematDetailsCheckCompleted;
                    mClient.DematDetailsCheckAsync(this.txtcode.Text);

                    // Column filters are cleared so every row is visible while editing.
                    foreach (GridColumn col in grConClientDPID.Columns)
                    {
                        grConClientDPID.ClearColumnFilter(col.FieldName);
                    }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void grVwdpid_ShowFilterPopup(object sender, FilterPopupEventArgs e)
        {
            // Keeps the filter panel hidden whenever a filter popup opens.
            for (int i = 0; i <= this.grConClientDPID.Columns.Count - 1; i++)
                this.grVwdpid.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
        }

        private void grConClientDPID_PreviewKeyDown(object sender, KeyEventArgs e)
        {
          
            // Keys are handled only on a valid data row.
            if (this.grConClientDPID.IsValidRowHandle(this.grVwdpid.FocusedRowHandle))
            {
                if (e.Key == Key.Enter)
                {
                    // Enter on any column except the seven listed, such as the DP code or NDefault
                    // column, adds a row as the Add menu does. It then commits the edit, returns
                    // to the DP code column and reloads the lookups.
                    if (this.grConClientDPID.CurrentColumn.FieldName != "CDPIDGRID" && this.grConClientDPID.CurrentColumn.FieldName != "CEXCH" && this.grConClientDPID.CurrentColumn.FieldName != "CPRODUCTDESCRIPTION" && this.grConClientDPID.CurrentColumn.FieldName != "CBENGRAC" && this.grConClientDPID.CurrentColumn.FieldName != "CPOA" && this.grConClientDPID.CurrentColumn.FieldName != "CRESTRICT" && this.grConClientDPID.CurrentColumn.FieldName != "CDdpiflag")
                    {
                        if (string.IsNullOrWhiteSpace((string)this.grConClientDPID.GetCellValue(this.grVwdpid.FocusedRowHandle, "CDPCDGRID")))
                        {
                            MessageHelper.Show("DP Code cannot be left empty", "Message Box", true, grConClientDPID, grConClientDPID.Columns["CDPCDGRID"]);

                            return;
                        }

                        CreateRow();
                        this.grVwdpid.CloseEditor();
                        this.grVwdpid.CommitEditing();
                        this.grConClientDPID.CurrentColumn = (ColumnBase)this.grConClientDPID.Columns["CDPCDGRID"];

                        this.grVwdpid.IsHitTestVisible = true;
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetClientMastDPIDCompleted += new EventHandler<GetClientMastDPIDCompletedEventArgs>(mClient_GetClientMastDPIDCompleted);
                        mClient.GetClientMastDPIDAsync(0, false, "");
                    }

                }
                else if (e.Key == Key.Delete)
                {
                    // Delete works only in edit mode and asks for confirmation first.
                    if (CurrCRUDState == "Updated")
                    {
                        if (this.grConClientDPID.IsValidRowHandle(this.grVwdpid.FocusedRowHandle))
                        {
                            ErrorWindow.Result re = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNo);
                            if (re == ErrorWindow.Result.Yes)
                            {

                                // The Delete key follows the same rules as the menu item.
                                if (this.grVwdpid.FocusedRowHandle == 0)
                                {
                                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
                                    return;
                                }

                                string _delDpCode = grConClientDPID.GetCellDisplayText(this.grConClientDPID.View.FocusedRowHandle, "CDPCDGRID");
                                string _delDpId = Convert.ToString(grConClientDPID.GetFocusedRowCellValue("CDPIDGRID")).Trim();
                                // A null _loDematDetails means there are no demat records to block
                                // the deletion.
                                if (_loDematDetails != null && _loDematDetails.Any(i => i.DpCode.Trim() == _delDpCode.Trim() && i.DpId.Trim() == _delDpId))
                                {
                                    MessageHelper.Show("Client Dp Details cannot be Deleted as Records Exist");
                                    return;
                                }



                                // Only rows with both a DP code and a DP id are remembered for
                                // Assign.
                                if (_loDelFlag == null) _loDelFlag = new List<getclimastdpidgrid>();
                                getclimastdpidgrid _items = (getclimastdpidgrid)grConClientDPID.SelectedItem;
                                _items.DELFLAG = "Y";
                                if (!string.IsNullOrWhiteSpace(_items.CDPCDGRID) && !string.IsNullOrWhiteSpace(_items.CDPIDGRID)) _loDelFlag.Add(_items);
                                this.grVwdpid.DeleteRow(this.grVwdpid.FocusedRowHandle);
                            }
                        }
                        else
                        {
                            return;
                        }
                    }
                }
                else
                    return;
            }
            else
                return;
        }

        private void txtbenificiary_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Acts only while the box is editable. Row 0 receives the header DP code, the lookup
            // DP id and the beneficiary text, and the Y/N drop-downs are applied again.
            if (txtbenificiary.IsReadOnly != true)
            {
                grConClientDPID.SetCellValue(0, "CDPCDGRID", txtclientdpcode.Text);
                grConClientDPID.SetCellValue(0, "CDPIDGRID", leClientdpid.Text);
                grConClientDPID.SetCellValue(0, "CBENACNAME", txtbenificiary.Text);
                MaskSetting();
            }
        }

        private void txtclientdpcode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Clearing the DP code empties the DP and cost fields, locks the header and unbinds
            // the grid. In edit mode the DP code box is kept editable. The state becomes
            // "Deleted", so Assign would send "D", and handlers that wait for "Updated" stop
            // acting.
            if (string.IsNullOrWhiteSpace(txtclientdpcode.Text))
            {
                TextClear();
                TextReadOnly(true);
                GridItemSource = null;
                if (this.CurrCRUDState == "Updated")
                    txtclientdpcode.IsReadOnly = false;
                this.CurrCRUDState = "Deleted";
            }
        }

        private void grConClientDPID_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            // Runs only during an edit, which the read-only client code box confirms.
            if (CurrCRUDState == "Updated")
            {
                if (txtClientcode.IsReadOnly == true)
                {
                    // Rows after the first, without demat records: CBENGRAC is set to "Y" when the
                    // row's DP id is in lo. Validation then runs, and the current column is locked
                    // on a row matching both the header DP code and the DP id.
                    if (this.grVwdpid.FocusedRowHandle != 0)
                    {
                        if (loFlagTrue != true)
                        {
                            if (lo != null)
                            {
                                var _SelDpid = grConClientDPID.GetFocusedRowCellValue("CDPIDGRID");
                                var _ImportBen = lo.Find(i => i.Cbendpid == _SelDpid.ToString());
                                if (_ImportBen != null)
                                {
                                    grConClientDPID.SetFocusedRowCellValue("CBENGRAC", "Y");
                                }
                            }
                            Validation();
                            if (this.grConClientDPID.CurrentColumn.FieldName == "CPRODUCTDESCRIPTION" && this.grConClientDPID.View.FocusedRowHandle == 0)
                            {
                                this.grConClientDPID.CurrentColumn.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                            }
                            if (GridItemSource != null | this.grConClientDPID.VisibleRowCount > 0)
                            {
                                string CDPCDGRID = (string)this.grConClientDPID.GetFocusedRowCellValue("CDPCDGRID"), CDPIDGRID = (string)this.grConClientDPID.GetFocusedRowCellValue("CDPIDGRID");
                                if (CDPCDGRID == txtclientdpcode.Text && CDPIDGRID == txtClientdpid.Text)
                                {
                                    this.grConClientDPID.CurrentColumn.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                                }

                            }
                        }
                        else if (loFlagTrue == true)
                        {
                            // With demat records, a row whose DP code has demat records, or row 0
                            // with the header DP code, gets its DP code and id locked, plus
                            // CBENACNAME on row 0. Columns 2 up to the one before last are
                            // unlocked except column 4. Other rows after the first get their DP
                            // code and id unlocked.
                            var _grDpCode = grConClientDPID.GetCellDisplayText(this.grConClientDPID.View.FocusedRowHandle, "CDPCDGRID");
                            List<getdematdetails> _SelDep = _loDematDetails.Where(i => i.DpCode == _grDpCode).ToList();

                            object _grfirstrow = grConClientDPID.GetFocusedRowCellValue("CDPCDGRID");
                            if (_SelDep.Count > 0 | (this.grVwdpid.FocusedRowHandle == 0 && _grfirstrow.ToString() == txtclientdpcode.Text))   // demat row selected
                            {
                                this.grConClientDPID.Columns["CDPCDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                this.grConClientDPID.Columns["CDPIDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                if (this.grVwdpid.FocusedRowHandle == 0)
                                    this.grConClientDPID.Columns["CBENACNAME"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                for (int i = 2; i < this.grConClientDPID.Columns.Count - 1; i++)
                                {
                                    if (i == 4)
                                        this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    else
                                        this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                                Validation();
                                return;


                            }

                            if (_SelDep.Count == 0 && this.grVwdpid.FocusedRowHandle != 0) // Additional row with demat row already exisits
                            {
                                this.grConClientDPID.Columns["CDPCDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                this.grConClientDPID.Columns["CDPIDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                Validation();
                                return;
                            }
                        }
                    }
                    else
                    {
                        // Row 0: CEXCH is editable and CMB follows CDdpiflag. When row 0 matches
                        // the header DP code and id, CBENGRAC "N" unlocks CEXCH and CDdpiflag and
                        // locks CBENGRAC. A value other than "Y" or "N" runs Validation.
                        if (this.grVwdpid.FocusedRowHandle == 0)
                        {
                            this.grConClientDPID.Columns["CEXCH"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            string CDPCDGRID = (string)this.grConClientDPID.GetFocusedRowCellValue("CDPCDGRID"), CDPIDGRID = (string)this.grConClientDPID.GetFocusedRowCellValue("CDPIDGRID"), CBENGRAC = (string)this.grConClientDPID.GetFocusedRowCellValue("CBENGRAC"), CDdpiflag = (string)this.grConClientDPID.GetFocusedRowCellValue("CDdpiflag");

                            if (CDdpiflag == "Y")
                                this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            else if (CDdpiflag == "N")
                                this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            if (CDPCDGRID == txtclientdpcode.Text && CDPIDGRID == txtClientdpid.Text)
                            {
                                if (CBENGRAC == "N")
                                {
                                    this.grConClientDPID.Columns["CEXCH"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                    this.grConClientDPID.Columns["CBENGRAC"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    this.grConClientDPID.Columns["CDdpiflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                                }
                                else if (CBENGRAC != "Y")
                                    Validation();
                            }
                        }
                    }
                }
            }
        }

        private void txtbenificiary_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                object _getPod = this.grConClientDPID.GetCellValue(0, "CDPCDGRID");
            }
        }

        private void txtClientdpid_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    // Acts only when the Edit button is disabled and only on focus loss. The DP id
                    // is looked up on its own client, and the reply fills the DP name and copies
                    // the lookup id into row 0.
                    if (!crud.GetButton(ButtonType.Edit).IsEnabled)
                    {
                        string lcDpid = txtClientdpid.Text;
                        mclientdpname = ServiceFactory.CreateMasterClient();
                        mclientdpname.GetSplitDPMasterCompleted += mclientdpname_GetSplitDPMasterCompleted;
                        mclientdpname.GetSplitDPMasterAsync(lcDpid);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void grConClientDPID_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            // Same structure as grConClientDPID_CurrentItemChanged, run whenever the current
            // column moves; the differences are noted below.
            if (CurrCRUDState == "Updated")
            {
                if (txtClientcode.IsReadOnly == true)
                {
                    if (this.grVwdpid.FocusedRowHandle != 0)
                    {
                        if (loFlagTrue != true)
                        {
                            // Here CBENGRAC is also reset to "N" when the row's DP id is not in
                            // lo.
                            if (lo != null)
                            {
                                var _SelDpid = grConClientDPID.GetFocusedRowCellValue("CDPIDGRID");
                                var _ImportBen = lo.Find(i => i.Cbendpid == _SelDpid.ToString());
                                if (_ImportBen != null)
                                {
                                    grConClientDPID.SetFocusedRowCellValue("CBENGRAC", "Y");
                                }
                                else
                                    grConClientDPID.SetFocusedRowCellValue("CBENGRAC", "N");
                            }
                            Validation();
                            if (this.grConClientDPID.CurrentColumn.FieldName == "CPRODUCTDESCRIPTION" && this.grConClientDPID.View.FocusedRowHandle == 0)
                            {
                                this.grConClientDPID.CurrentColumn.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                            }
                            if (GridItemSource != null | this.grConClientDPID.VisibleRowCount > 0)
                            {
                                string CDPCDGRID = (string)this.grConClientDPID.GetFocusedRowCellValue("CDPCDGRID"), CDPIDGRID = (string)this.grConClientDPID.GetFocusedRowCellValue("CDPIDGRID");
                                if (CDPCDGRID == txtclientdpcode.Text && CDPIDGRID == txtClientdpid.Text)
                                {
                                    this.grConClientDPID.CurrentColumn.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                                }

                            }
                        }
                        else if (loFlagTrue == true)
                        {
                            var _grDpCode = grConClientDPID.GetCellDisplayText(this.grConClientDPID.View.FocusedRowHandle, "CDPCDGRID");
                            List<getdematdetails> _SelDep = _loDematDetails.Where(i => i.DpCode == _grDpCode).ToList();

                            var _grfirstrow = grConClientDPID.GetFocusedRowCellValue("CDPCDGRID");
                            if (_SelDep.Count > 0 | (this.grVwdpid.FocusedRowHandle == 0 && _grfirstrow.ToString() == txtclientdpcode.Text))   // demat row selected
                            {
                                this.grConClientDPID.Columns["CDPCDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                this.grConClientDPID.Columns["CDPIDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                if (this.grVwdpid.FocusedRowHandle == 0)
                                    this.grConClientDPID.Columns["CBENACNAME"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                for (int i = 2; i < this.grConClientDPID.Columns.Count - 1; i++)
                                {
                                    if (i == 4)
                                        this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    else
                                        this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                                Validation();
                                return;


                            }

                            // Any other row after the first gets its DP code and DP id unlocked.
                            if (_SelDep.Count == 0 | (this.grVwdpid.FocusedRowHandle != 0))  // Demat Not Selected
                            {
                                this.grConClientDPID.Columns["CDPCDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                this.grConClientDPID.Columns["CDPIDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                Validation();
                                return;
                            }
                            if (GridItemSource != null | this.grConClientDPID.VisibleRowCount > 0)
                            {
                                string CDPCDGRID = (string)this.grConClientDPID.GetFocusedRowCellValue("CDPCDGRID"), CDPIDGRID = (string)this.grConClientDPID.GetFocusedRowCellValue("CDPIDGRID");
                                if (CDPCDGRID == txtclientdpcode.Text && CDPIDGRID == txtClientdpid.Text)
                                {
                                    this.grConClientDPID.CurrentColumn.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                                }

                            }
                        }
                    }
                    else
                    {
                        // Row 0: everything is locked first, then CMB follows CDdpiflag.
                        if (this.grVwdpid.FocusedRowHandle == 0)
                        {
                            this.gridReadOnly();
                            string CDPCDGRID = (string)this.grConClientDPID.GetFocusedRowCellValue("CDPCDGRID"), CDPIDGRID = (string)this.grConClientDPID.GetFocusedRowCellValue("CDPIDGRID"), CBENGRAC = (string)this.grConClientDPID.GetFocusedRowCellValue("CBENGRAC"), CDdpiflag = (string)this.grConClientDPID.GetFocusedRowCellValue("CDdpiflag");

                            if (CDdpiflag == "Y")
                                this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            else if (CDdpiflag == "N")
                                this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            // The else branches belong to the inner if. On a matching row, or any
                            // row with CBENGRAC "Y", the value "Y" locks the current column. "N"
                            // unlocks CEXCH and CDdpiflag and locks CBENGRAC, and any other value
                            // runs Validation.
                            if ((CDPCDGRID == txtclientdpcode.Text && CDPIDGRID == txtClientdpid.Text) || CBENGRAC == "Y")
                                if (CBENGRAC == "Y")
                                    this.grConClientDPID.CurrentColumn.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                else if (CBENGRAC == "N")
                                {
                                    this.grConClientDPID.Columns["CEXCH"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                    this.grConClientDPID.Columns["CBENGRAC"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    this.grConClientDPID.Columns["CDdpiflag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                                }
                                else
                                    Validation();
                            // CEXCH ends up editable on row 0 in every case.
                            this.grConClientDPID.Columns["CEXCH"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;


                        }
                    }
                }
            }
        }

        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // Columns are rebuilt before each showing. Results arrive through the radio button
                // and SearchDone handlers.
                GridColumnGenerator();
                gcSearch.ShowDialog();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                this.IsLoading = true;
                if (GridItemSource != null)
                {
                    if (GridItemSource != null)
                    {
                            // When the grid is bound, at least one row must have NDefault set.
                            // Otherwise the message points at NDefault, the toolbar transaction is
                            // cancelled and loading is cleared. An unbound grid, for example after
                            // the DP code was cleared, skips this check.
                            var _itm = GridItemSource.Where(j => j.NDefault == true);
                            List<getclimastdpidgrid> _getBenValueLo = new List<getclimastdpidgrid>();
                            _getBenValueLo.AddRange(_itm.ToList());
                           
                            if(_getBenValueLo.Count==0)
                        {
                            MessageHelper.Show("Select One Default Record for DP Details", "Alert Message", true, grConClientDPID, grConClientDPID.Columns["NDefault"]);
                            this.grConClientDPID.CurrentColumn = (ColumnBase)this.grConClientDPID.Columns["NDefault"];
                           
                            crud.CancelTransaction();
                            IsLoading = false;
                            return;
                        }
                    }
                }
                // Assign runs here, before the request is sent. An exception it throws lands in
                // the catch below, which clears the loading flag.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetdpidDetailsCompleted += mClient_GetdpidDetailsCompleted;
                mClient.GetdpidDetailsAsync(Assign(), Convert.ToString(CurrCRUDState));
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void mClient_DematDetailsCheckCompleted(object sender, DematDetailsCheckCompletedEventArgs e)
        {
            // Detaches itself from mClient, which Edit last set to the demat-check client.
            mClient.DematDetailsCheckCompleted -= mClient_DematDetailsCheckCompleted;
            this.IsLoading = false;
            List<getdematdetails> lo = new List<getdematdetails>();
            if (DeCompressor.ErrorHandle(e.Error,"" , null) && DeCompressor.Execute(e.Result, out lo, false))
            {
                _loDematDetails = new List<getdematdetails>();
                _loDematDetails = lo;
                // A demat record for the loaded client code means the client has demat records, so
                // grid-wide editing goes off and loFlagTrue becomes true. If any demat record also
                // has the header DP code, the client code, DP code, DP lookup, DP id and name are
                // locked, and only the beneficiary stays editable.
                getdematdetails _dirow = _loDematDetails.Find(i => i.CCLIENTCODE == txtcode.Text);
                if (_dirow != null)
                {
                    this.grVwdpid.AllowEditing = false;
                    List<getdematdetails> _samerow = _loDematDetails.Where(i => i.DpCode == txtclientdpcode.Text).ToList();
                    if (_samerow.Count > 0)
                    {
                        this.txtClientcode.IsReadOnly = true;
                        this.txtclientdpcode.IsReadOnly = true;
                        this.leClientdpid.IsEnabled = false;
                        this.txtClientdpid.IsReadOnly = true;
                        this.txtclientdpname.IsReadOnly = true;
                        this.txtbenificiary.IsReadOnly = false;
                    }

                    loFlagTrue = true;

                }
                else
                {
                    // Without demat records, the grid and header become editable, the DP id lookup
                    // is shown and loFlagTrue is cleared.
                    this.grVwdpid.AllowEditing = true;
                    this.TextReadOnly(false);
                    this.lytClientdpid.Visibility = System.Windows.Visibility.Visible;
                    this.lyttxtdpid.Visibility = System.Windows.Visibility.Collapsed;
                    loFlagTrue = false;
                }
            }
        }

        private void mClient_getBenMasterDetailsCompleted(object sender, getBenMasterDetailsCompletedEventArgs e)
        {
            // A null result skips parsing and clears the focused row instead; in that case the
            // handler stays attached.
            if (e.Result != null)
            {
                mClient.getBenMasterDetailsCompleted -= mClient_getBenMasterDetailsCompleted;
                lo = new List<getBenMasterDetailSC>();
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, e.Error, out lo))
                {
                    // Starts from "N"; the loop below sets "Y" when it writes CBENGRAC.
                    _DefaultBen = "N";
                    string mDpcode = Convert.ToString(this.grConClientDPID.GetFocusedRowCellValue("CDPCDGRID"));
                    // Only entries whose Cbendpcode equals the focused row's DP code count as a
                    // match.
                    List<getBenMasterDetailSC> _ismDpcode = lo.Where(i => i.Cbendpcode == mDpcode).ToList();

                    if (_ismDpcode != null && _ismDpcode.Count > 0)
                    {
                        // On a match, the focused row takes the DP id of the reply's first entry.
                        // Columns 4 to 8 each get "N", except that the CBENGRAC column, when it is
                        // not column 7, gets "Y". Every pass also sets the product description
                        // from that entry and locks the column. For example, typing a matching DP
                        // code on row 2 fills its DP id, sets CBENGRAC "Y" and the others "N", and
                        // makes columns 4 to 8 read-only.
                        this.grConClientDPID.SetFocusedRowCellValue("CDPIDGRID", lo.FirstOrDefault().Cbendpid.ToString());
                        _lcgetdpid = lo.FirstOrDefault().Cbendpid.ToString();
                        for (int i = 4; i <= 8; i++)
                        {
                            string _getColumnName = ((this.grConClientDPID.Columns[i]).FieldName).ToString();
                            if (_getColumnName == "CBENGRAC" && i!=7)
                                {
                                    this.grConClientDPID.SetFocusedRowCellValue(_getColumnName, "Y");
                                    _DefaultBen = "Y";
                                }
                                else
                                 this.grConClientDPID.SetFocusedRowCellValue(_getColumnName, "N");
                                    this.grConClientDPID.SetFocusedRowCellValue ("CPRODUCTDESCRIPTION",lo.FirstOrDefault().ProductDesc.ToString());
                                    this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                    }
                }
            }
            else
            {
                // With a null result, columns 4 to 8 except column 7 are set to "N". CBENGRAC's
                // column is locked, the others are unlocked, and the DP id cell is cleared.
                _lcgetdpid = string.Empty;
                for (int i = 4; i <= 8; i++)
                {
                    string _getColumnName = ((this.grConClientDPID.Columns[i]).FieldName).ToString();
                    if (i != 7)
                        this.grConClientDPID.SetFocusedRowCellValue(_getColumnName, "N");

                    if (_getColumnName == "CBENGRAC")
                        this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    else
                        this.grConClientDPID.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    
                }
                this.grConClientDPID.SetFocusedRowCellValue("CDPIDGRID",string.Empty);

            }
        }

        private void mClient_getSearchMasterCompleted(object sender, getSearchMasterCompletedEventArgs e)
        {
            try
            {
                // Detaches, clears the search grid and hides the loading panel that
                // gc_RadioButtonChecked showed.
                mClient.getSearchMasterCompleted -= mClient_getSearchMasterCompleted;
                this.gcSearch.GridControl.ItemsSource = "";
                this.gcSearch.GridControl.ShowLoadingPanel = false;

                List<getClientlisttable> lstvalues = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error,"",null) && DeCompressor.Execute(e.Result, e.Error, out lstvalues))
                {
                    // An empty result while a search row is focused shows a message and leaves the
                    // grid empty; otherwise the list is shown.
                    if (gcSearch.GridControl.GetFocusedRow() != null)
                    {
                        if (lstvalues.Count == 0)
                        {
                            MessageHelper.Show("No Data Found for Selection");
                            this.gcSearch.GridControl.ShowLoadingPanel = false;
                            gcSearch.ItemsSource = "";
                            return;
                        }
                    }
                    this.gcSearch.ItemsSource = lstvalues;
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void mClient_GetClientMastDPIDCompleted(object sender, GetClientMastDPIDCompletedEventArgs e)
        {
            try
            {
                // Handles the replies to the GetClientMastDPID(0, false, "") requests sent by
                // Edit, Validation and Enter in the grid.
                mClient.GetClientMastDPIDCompleted -= mClient_GetClientMastDPIDCompleted;
                List<ListContainer> lstcon = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out lstcon))
                {
                    // Reply layout: container 2 holds exchanges, 3 products and 4 DP master
                    // entries. Containers 0 and 1 are not read here.
                    _DefaultExch = DeCompressor.Execute<List<getExchangemaster>>(lstcon[2].ListItem);
                    _ExchCode.ItemsSource = _DefaultExch;
                    _ExchCode.DisplayMember = "CODE";
                    _ExchCode.ValueMember = "CODE";
                    _ExchCode.AutoComplete = true;
                    lcdpidcombo1.DisplayMember = "CPRODUCTDESCRIPTION";
                    lcdpidcombo1.ValueMember = "CPRODUCTDESCRIPTION";
                    lcdpidcombo1.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(lstcon[3].ListItem);
                    lcdpidcombo1.ImmediatePopup = true;
                    lcdpidcombo1.AutoComplete = true;

                    // _ProdCode is filled here, and Assign and CreateRow depend on it.
                    _ProdCode = DeCompressor.Execute<List<GetProductMaster>>(lstcon[3].ListItem);

                    string _ImportBen = string.Empty;

                    // Column 7 is locked on row 0 or when the focused row's CBENGRAC is "Y"; any
                    // other row gets it unlocked. For example, row 2 with "N" can edit it, but row
                    // 0 cannot.
                    if (grConClientDPID.GetFocusedRowCellValue("CBENGRAC") != null)
                        _ImportBen = (string)this.grConClientDPID.GetFocusedRowCellValue("CBENGRAC");

                    if (grVwdpid.FocusedRowHandle == 0 || _ImportBen == "Y")
                        grConClientDPID.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    else if (grVwdpid.FocusedRowHandle != 0 || _ImportBen == "N")
                        grConClientDPID.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    // The DP entries fill the header DP lookup, sorted by name. They also give the
                    // CDPIDGRID column a drop-down keyed by DpCode.
                    List<DPSplitMasterDetailSC> dpcode = DeCompressor.Execute<List<DPSplitMasterDetailSC>>(lstcon[4].ListItem);

                    leClientdpid.ItemsSource = dpcode.OrderBy(i => i.DpName).ToList();

                    List<DPSplitMasterDetailSC> dpid = DeCompressor.Execute<List<DPSplitMasterDetailSC>>(lstcon[4].ListItem);

                    _DpCode.DisplayMember = "DpCode";
                    _DpCode.ValueMember = "DpCode";

                    _DpCode.ItemsSource = dpid.OrderBy(i => i.DpName);
                    this.grConClientDPID.Columns["CDPIDGRID"].EditSettings = _DpCode;
                }



            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

       
        
        private void mClient_GetdpidDetailsCompleted(object sender, GetdpidDetailsCompletedEventArgs e)
        {
            try
            {
                // Loading and the row menu are turned off whatever the outcome.
                this.IsLoading = false;
                this.grVwdpid.IsRowCellMenuEnabled = false;
                // On success the form returns to view mode: header boxes are enabled and
                // read-only, and the client code box and OK button become usable again. It then
                // reloads the saved client by its header code, locks the grid, clears the mode and
                // drops the pending deletions. On failure the toolbar transaction is cancelled and
                // the form stays in edit mode.
                if (DeCompressor.ErrorHandle(e.Error,"",null))
                {
                    MessageHelper.Show("Record Updated Successfully");
                    this.IsLoading = false;
                    txtclname.IsEnabled = true;
                    txtcode.IsEnabled = true;
                    txtterminal.IsEnabled = true;
                    txtclientdpname.IsEnabled = true;
                    TextReadOnly(true);
                    txtClientcode.IsReadOnly = false;
                    navCrudOK.IsEnabled = true;
                    FetchingRecord(null, txtcode.Text);
                    this.grConClientDPID.Columns["CDPCDGRID"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    gridReadOnly();
                    this.grVwdpid.AllowEditing = false;
                    CurrCRUDState = string.Empty;
                    _loDelFlag = null;
                }
                else
                {
                    crud.CancelTransaction();
                }
                
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void mclientdpname_GetSplitDPMasterCompleted(object sender, GetSplitDPMasterCompletedEventArgs e)
        {
            try
            {
                // Detaches from its own client, so mClient is not involved.
                mclientdpname.GetSplitDPMasterCompleted -= mclientdpname_GetSplitDPMasterCompleted;
                this.IsLoading = false;
                List<getdpmaster> loDpMaster = null;
                if (DeCompressor.ErrorHandle(e.Error, "DP ID Error", null) && DeCompressor.Execute(e.Result, out loDpMaster, false))
                {
                    // A found DP shows its name, and row 0 takes the DP id from the lookup editor.
                    // An empty list changes nothing.
                    if (loDpMaster.Count > 0)
                    {
                        this.txtclientdpname.Text = loDpMaster.FirstOrDefault().CDPNAME;
                        grConClientDPID.SetCellValue(0, "CDPIDGRID", leClientdpid.Text);
                    }
                }
                else
                {
                    // An error or an unparsable reply reports the missing DP and sends focus back
                    // to the DP id box.
                    MessageHelper.Show("DP IP does not exist");
                    this.IsLoading = false;
                    MyExtendedMethods.BeginInvoke(Dispatcher, () =>
                    {
                        if (txtClientdpid != null) txtClientdpid.Focus();
                    });
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void mClient_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            try
            {
                List<ListContainer> lstcon = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out lstcon))
                { 
                    // The POA lists sit at containers 31 (NSDL) and 32 (CDSL), and each lookup is
                    // filled only when its list has entries.
                    List<NSDLMasterDetailSC> NsPoaCode = DeCompressor.Execute<List<NSDLMasterDetailSC>>(lstcon[31].ListItem);
                    if (NsPoaCode != null && NsPoaCode.Count > 0)
                    {
                        this.leNsClientdpid.ItemsSource = NsPoaCode.Where(x => x.Nsdpid.Contains("IN") | x.Nsdpid == " ").OrderBy(i => i.Nsdpid).ToList(); //NSDP value having IN & Blank Value
                        this.leNsClientdpid.DisplayMember = "Nsdpid";
                        // The NSDL lookup shows Nsdpid and stores NSDPIDCODE as its value. The
                        // CDSL one shows Csdpid and stores Csdpcode.
                        this.leNsClientdpid.ValueMember = "NSDPIDCODE";
                        this.leNsClientdpid.AutoComplete = true;
                    }

                    List<CDSLMasterDetailSC> CsPoaCode = DeCompressor.Execute<List<CDSLMasterDetailSC>>(lstcon[32].ListItem);
                    if (CsPoaCode != null && CsPoaCode.Count > 0)
                    {
                        this.leCsClientdpid.ItemsSource = CsPoaCode.Where(x => !x.Csdpid.Contains("IN") | x.Csdpid == " ").OrderBy(i => i.Csdpid).ToList(); //CSDP Value not having IN & Blank Value
                        this.leCsClientdpid.DisplayMember = "Csdpid";
                        this.leCsClientdpid.ValueMember = "Csdpcode";
                        this.leCsClientdpid.AutoComplete = true;
                        this.leCsClientdpid.ImmediatePopup = true;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Methods

        #region Search

        /// <summary>
        /// Returns the Title of the Search Box
        /// </summary>
        /// <returns></returns>
        /// 
        public string GetTitle()
        {
            return "Client Master DP ID Details Modification";
        }

        #region LDSearchWindow Retaled
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // The clicked radio button's text is the search filter, with "All" sent as
                // "Refresh". 58 and 1385 are fixed arguments of getSearchMasterAsync, and the
                // reply goes to mClient_getSearchMasterCompleted.
                string lccallfor = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                int mainFuncId = 58;
                if (lccallfor == "All")
                {
                    lccallfor = "Refresh";
                }
                mClient = ServiceFactory.CreateMasterClient();
                this.gcSearch.GridControl.ShowLoadingPanel = true;
                mClient.getSearchMasterCompleted += new EventHandler<getSearchMasterCompletedEventArgs>(mClient_getSearchMasterCompleted);
                mClient.getSearchMasterAsync(mainFuncId, lccallfor, 1385, "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                // Only a finished search with a selected client row loads anything. The header
                // gets the code, name and terminal from that row, and FetchingRecord loads the
                // client by the focused row's OOWNCODE with no record number.
                if (completedWork)
                {
                    getClientlisttable cITEM = gcSearch.GridControl.SelectedItem as getClientlisttable;
                    if (cITEM != null)
                    {
                        txtcode.Text = cITEM.OOWNCODE;
                        txtclname.Text = cITEM.FIBSACCT;
                        txtterminal.Text = cITEM.CTERMCODE;
                        string CCLIENTCODE = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, "OOWNCODE");
                        int? nRecordno = default(int?);
                        this.FetchingRecord(nRecordno, CCLIENTCODE);
                        gcSearch.Hide();
                        completedWork = false;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                // Hides the dialog; the gcSearch field keeps the same instance for later searches.
                gcSearch.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion LDSearchWindow Retaled


        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            string CCLIENTCODE = (string)this.gcSearch.GridControl.GetCellValue(this.gcSearch.GridControl.View.FocusedRowHandle, this.gcSearch.GridControl.Columns["OOWNCODE"]);
        }

        #region ClientDPDIDModification
       
        private void grVwdpid_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                // Acts only in edit mode.
                if (CurrCRUDState == "Updated")
                {
                    // CDdpiflag "Y" unlocks CMB and sets the row's CMB to "Y", and "N" locks CMB
                    // and sets it to "N". The handler is detached around SetCellValue so its own
                    // change does not run it again. For example, switching row 2's CDdpiflag to
                    // "N" turns its CMB to "N".
                    if (e.Value.ToString() == "Y" && e.Column.FieldName == "CDdpiflag")
                    {
                        this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        this.grVwdpid.CellValueChanged -= grVwdpid_CellValueChanged;
                        grConClientDPID.SetCellValue(e.RowHandle, "CMB", "Y");
                        this.grVwdpid.CellValueChanged += grVwdpid_CellValueChanged;
                        return;
                    }
                    else if (e.Value.ToString() == "N" && e.Column.FieldName == "CDdpiflag")
                    {
                        this.grConClientDPID.Columns["CMB"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        this.grVwdpid.CellValueChanged -= grVwdpid_CellValueChanged;
                        grConClientDPID.SetCellValue(e.RowHandle, "CMB", "N");
                        this.grVwdpid.CellValueChanged += grVwdpid_CellValueChanged;
                        return;
                    }
                    // A change while the DP code column is current sends getBenMasterDetails for
                    // the new code on the current mClient. The reply fills that row's DP id and
                    // flags.
                    string lcColumn = this.grConClientDPID.CurrentColumn.FieldName.ToString();
                    if (lcColumn == "CDPCDGRID")
                    {
                        string DpCode = e.Value.ToString();
                        mClient.getBenMasterDetailsCompleted += new EventHandler<getBenMasterDetailsCompletedEventArgs>(mClient_getBenMasterDetailsCompleted);
                        mClient.getBenMasterDetailsAsync(DpCode);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion ClientDPDIDModification

        

        #endregion Search

        private void leClientdpid_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // In edit mode, picking a DP in the header lookup rebuilds row 0 and moves focus on to
            // the beneficiary box.
            if (CurrCRUDState == "Updated")
            {
                MyExtendedMethods.BeginInvoke(Dispatcher, () =>
                {
                    if (txtbenificiary != null) txtbenificiary.Focus();

                });

                List<DPSplitMasterDetailSC> DPMatch = this.leClientdpid.ItemsSource as List<DPSplitMasterDetailSC>;
                
                    if (!string.IsNullOrWhiteSpace(this.leClientdpid.Text))
                    {
                            // _DefaultBen becomes "Y" when lo has an entry with this DP id and "N"
                            // when it has none. When lo is null or empty it keeps its last value.
                            if (lo != null && lo.Count > 0)
                            {
                                var _getBenValue = lo.Where(i => i.Cbendpid== this.leClientdpid.Text).ToList();
                                if (_getBenValue.Count > 0)
                                {
                                    _DefaultBen = "Y";
                                }
                                else
                                    _DefaultBen = "N";
                            }
                            // Row 0 gets the DP id, the first exchange's EXCHANGE value, the
                            // product with NPRODUCTCODE 0, the CBENGRAC value, and "N" for CPOA,
                            // CRESTRICT and CMB. This needs _DefaultExch and _ProdCode loaded by
                            // the lookup reply.
                            grConClientDPID.SetCellValue(0, "CDPIDGRID", this.leClientdpid.Text);
                            grConClientDPID.SetCellValue(0, "CEXCH", _DefaultExch.FirstOrDefault().EXCHANGE);
                            grConClientDPID.SetCellValue(0, "CPRODUCTDESCRIPTION", _ProdCode.Where(i=>i.NPRODUCTCODE==0).SingleOrDefault().CPRODUCTDESCRIPTION);
                            grConClientDPID.SetCellValue(0, "CBENGRAC", _DefaultBen);
                            grConClientDPID.SetCellValue(0, "CPOA", "N");
                            grConClientDPID.SetCellValue(0, "CRESTRICT", "N");
                            grConClientDPID.SetCellValue(0, "CMB", "N");


                            // The DP name comes from the lookup's entry with this DpCode.
                            List<DPSplitMasterDetailSC> DPMatch1 = DPMatch.Where(i => i.DpCode == this.leClientdpid.Text).ToList();
                            this.txtclientdpname.Text = DPMatch1.FirstOrDefault().DpName;
                        

                    }
            }
        }

        private void leClientdpid_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {

            // Repeats leClientdpid_EditValueChanged when the lookup loses focus, except that CEXCH
            // gets the first exchange's CODE value instead of EXCHANGE.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (CurrCRUDState == "Updated")
                {
                    MyExtendedMethods.BeginInvoke(Dispatcher, () =>
                    {
                        if (txtbenificiary != null) txtbenificiary.Focus();

                    });

                    List<DPSplitMasterDetailSC> DPMatch = this.leClientdpid.ItemsSource as List<DPSplitMasterDetailSC>;
               
                        if (!string.IsNullOrWhiteSpace(this.leClientdpid.Text))
                        {
                            if (lo != null && lo.Count > 0)
                                {
                                    var _getBenValue = lo.Where(i => i.Cbendpid == this.leClientdpid.Text).ToList();
                                    if (_getBenValue.Count > 0)
                                    {
                                        _DefaultBen = "Y";
                                    }
                                    else
                                        _DefaultBen = "N";
                                }
                                grConClientDPID.SetCellValue(0, "CDPIDGRID", this.leClientdpid.Text);
                                grConClientDPID.SetCellValue(0, "CEXCH", _DefaultExch.FirstOrDefault().CODE);
                                grConClientDPID.SetCellValue(0, "CPRODUCTDESCRIPTION", _ProdCode.Where(i => i.NPRODUCTCODE == 0).SingleOrDefault().CPRODUCTDESCRIPTION);
                                grConClientDPID.SetCellValue(0, "CBENGRAC", _DefaultBen);
                                grConClientDPID.SetCellValue(0, "CPOA", "N");
                                grConClientDPID.SetCellValue(0, "CRESTRICT", "N");
                                grConClientDPID.SetCellValue(0, "CMB", "N");

                            

                            List<DPSplitMasterDetailSC> DPMatch1 = DPMatch.Where(i => i.DpCode == this.leClientdpid.Text).ToList();
                            this.txtclientdpname.Text = DPMatch1.FirstOrDefault().DpName;
                        }

                }

            }
        }

        private void navCrudOK_Click(object sender, MouseButtonEventArgs e)
        {
            // Marks the lookup as coming from the OK button before fetching, so FetchingRecord
            // reports an unknown client and keeps the current rows. A blank code only shows a
            // prompt.
            loClientCodeCheck = true;
            if(string.IsNullOrWhiteSpace(this.txtClientcode.Text))
            {
                MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);
            }
            else
            {
             int? nRecordno = default(int?);
            this.FetchingRecord(nRecordno, txtClientcode.Text);
            }
        }

        private void leNsClientdpid_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // CurrCRUDState is non-null except after Dispose, so this runs in every mode. The
            // chosen NSDL entry's code and id go into the context, and the lookup text shows the
            // id.
            if (CurrCRUDState != null)
            {
                NSDLMasterDetailSC loNsdl = this.leNsClientdpid.SelectedItem as NSDLMasterDetailSC;
                if (loNsdl != null)
                {
                    BankDpDetailContext.lcNsdlPoaDpcode = loNsdl.Nsdpcode;
                    BankDpDetailContext.Nsdpid = loNsdl.Nsdpid;
                    this.leNsClientdpid.Text = loNsdl.Nsdpid;
                }
            }
        }

        private void leNsClientdpid_LostFocus(object sender, RoutedEventArgs e)
        {
            // Moves focus on to the CDSL lookup.
            if (CurrCRUDState != null)
            {
                if (leCsClientdpid != null) leCsClientdpid.Focus();
            }
        }

        private void leCsClientdpid_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // The CDSL choice is stored in the context only in the "Inserted" or "Updated" state.
            if (CurrCRUDState != null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                CDSLMasterDetailSC loCdsl = this.leCsClientdpid.SelectedItem as CDSLMasterDetailSC;
                if (loCdsl != null)
                {
                    BankDpDetailContext.lcCdslPoaDpcode = loCdsl.Csdpcode;
                    BankDpDetailContext.Csdpid = loCdsl.Csdpid;
                }
            }
        }

        public void Dispose()
        {
            // Pending requests are aborted before their handlers are removed.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getSearchMasterCompleted -= mClient_getSearchMasterCompleted;
                mClient.GetClientMastDPIDCompleted -= mClient_GetClientMastDPIDCompleted;
                mClient.DematDetailsCheckCompleted -= mClient_DematDetailsCheckCompleted;
                mClient.getBenMasterDetailsCompleted -= mClient_getBenMasterDetailsCompleted;
                mClient.GetdpidDetailsCompleted -= mClient_GetdpidDetailsCompleted;
                mClient = null;
            }
            if (mclientdpname != null)
            {
                mclientdpname.Abort();
                mclientdpname.GetSplitDPMasterCompleted -= mclientdpname_GetSplitDPMasterCompleted;
            }

            // Removing a handler that is not attached has no effect, and each line removes at most
            // one attachment, so the repeated lines remove handlers that were attached more than
            // once.
            this.txtbenificiary.EditValueChanged -= txtbenificiary_EditValueChanged;
            this.grVwdpid.CellValueChanged -= grVwdpid_CellValueChanged;
            this.grVwdpid.ShowGridMenu -= grVwdpid_ShowGridMenu;
            this.grVwdpid.ShowingEditor -= grVwdpid_ShowingEditor;
            this.txtbenificiary.EditValueChanged -= txtbenificiary_EditValueChanged;
            this.txtclientdpcode.EditValueChanged -= txtclientdpcode_EditValueChanged;
            this.grConClientDPID.CurrentItemChanged -= grConClientDPID_CurrentItemChanged;
            this.txtbenificiary.Validate -= txtbenificiary_LostFocus;
            this.grConClientDPID.CurrentColumnChanged -= grConClientDPID_CurrentColumnChanged;
            this.txtClientdpid.Validate -= txtClientdpid_LostFocus;
            this.leClientdpid.SelectedIndexChanged -= leClientdpid_SelectedIndexChanged;
            this.leCsClientdpid.SelectedIndexChanged -= leCsClientdpid_SelectedIndexChanged;
            this.leNsClientdpid.SelectedIndexChanged -= leNsClientdpid_SelectedIndexChanged;
            this.leClientdpid.PopupClosed -= leClientdpid_PopupClosed;
            this.grVwdpid.ShowGridMenu -= grVwdpid_ShowGridMenu;
            this.grVwdpid.ShowFilterPopup -= grVwdpid_ShowFilterPopup;
            this.grConClientDPID.PreviewKeyDown -= grConClientDPID_PreviewKeyDown;
            this.txtbenificiary.EditValueChanged -= txtbenificiary_EditValueChanged;
            this.txtclientdpcode.EditValueChanged -= txtclientdpcode_EditValueChanged;
            this.grConClientDPID.CurrentItemChanged -= grConClientDPID_CurrentItemChanged;
            this.txtbenificiary.Validate -= txtbenificiary_LostFocus;
            this.grConClientDPID.CurrentColumnChanged -= grConClientDPID_CurrentColumnChanged;
            this.txtClientdpid.Validate -= txtClientdpid_LostFocus;
            this.grVwdpid.CellValueChanged -= grVwdpid_CellValueChanged;
            this.leClientdpid.EditValueChanged -= leClientdpid_EditValueChanged;
            this.leClientdpid.Validate -= leClientdpid_LostFocus;

            // Controls are cleared and released only after all their handlers are gone.
            txtClientcode.Text = null;
            txtClientcode = null;
            txtclname.Text = null;
            txtclname = null;
            txtcode.Text = null;
            txtcode = null;
            txtterminal.Text = null;
            txtterminal = null;
            txtclientdpcode.Text = null;
            txtclientdpcode = null;
            prgrBar = null;
            txtClientdpid.Text = null;
            txtClientdpid = null;
            leClientdpid.ItemsSource = null;
            txtclientdpname.Text = null;
            txtclientdpname = null;
            txtbenificiary.Text = null;
            txtbenificiary = null;
            txtdrcost.Text = null;
            txtdrcost = null;
            txtdrcostper.Text = null;
            txtdrcostper = null;
            txtplcost.Text = null;
            txtplcost = null;
            txtplcostper.Text = null;
            txtplcostper = null;
            txtholdingcost.Text = null;
            txtholdingcost = null;
            txtcrcost.Text = null;
            txtcrcost = null;
            txtcrcostper.Text = null;
            txtcrcostper = null;
            txtunplcost.Text = null;
            txtunplcost = null;
            txtunplcostper.Text = null;
            txtunplcostper = null;

            if (grConClientDPID != null)
            {
                // GridItemSource is cleared before the grid reference is dropped, because its
                // setter goes through the grid.
                GridItemSource = null;
                grConClientDPID.Columns.Clear();
                grConClientDPID.ItemsSource = null;
                grConClientDPID = null;
            }

            if (gcSearch != null)
            {
                gcSearch.SearchDone -= gcSearch_SearchDone;
                gcSearch.Closed -= gcSearch_Closed;
                gcSearch.RadioButtonChecked -= gc_RadioButtonChecked;
                gcSearch = null;
            }

            // Finally every state field and cached list is released, and CurrCRUDState becomes
            // null.
            lcGridRowSelect = null;
            CurrCRUDState = null;
            loclientdp = null;
            _loDelFlag = null;
            _ProdCode = null;
            lo = null;
            _loDematDetails = null;
            _DefaultExch = null;
            _DefaultPoa = null;
            _DefaultRestrict = null;
            _DefaultProduct = null;
            _DefaultBen = null;
            mClient = null;
            mclientdpname = null;
            _lcgetdpid = null;
            _getBenValue = null;
        }

    }
}
