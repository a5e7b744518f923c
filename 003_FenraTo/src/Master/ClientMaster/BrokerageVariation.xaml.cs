/*
 * Drives one screen that changes brokerage codes, or extra-charge codes, for a filtered set of
 * clients, with `_FormType` choosing which of the two code grids is shown and saved. The
 * constructor starts a chain of service calls: branch lookups come first, then brokerage or
 * extra-charge codes, then products, and last the exchange book types that fill the code grid.
 * Each completion handler unsubscribes itself and starts the next call. Refresh checks the zone,
 * region, branch, family and sub-family filters, then loads the matching clients into
 * `gridBrokVarn`. Save checks the selected code rows, serializes and compresses the filter, the
 * selected clients and the selected code rows, uploads them as a file, and then asks the master
 * service to apply that file by name.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.MasterProxy;
using FenraTo.MISReportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenraTo.Master.ClientMaster
{
    public partial class BrokerageVariation : BaseControl, IBaseControl
    {
        /// <summary>
        /// Replaced by a new client on every master-service call. Each completion handler detaches
        /// itself from this field, so only the latest client is aborted in Dispose.
        /// </summary>
        private MasterProxy.MasterServiceClient _proxymaster = null;
        private MISReportsServiceClient _proxymis = null;
        private AddonServiceClient _proxyaddon = null;
        /// <summary>
        /// Used only for the branch and lookup request started from the constructor.
        /// </summary>
        private MainReportsServiceClient _ProxyMain = null;
        /// <summary>
        /// Holds the uploader for the current save so its handlers can detach from it later.
        /// </summary>
        private Uploader objUploader;
        /// <summary>
        /// Logs refresh clicks to the option history. No completion handler is attached to it.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Answer from the save confirmation; only Yes goes on to the upload.
        /// </summary>
        private ErrorWindow.Result msg;
        #region "Declarations"
        List<Booktype> listselected = new List<Booktype>();
        List<Booktype> listExchbktyp = new List<Booktype>();
        List<Productdesc> listproduct = new List<Productdesc>();
        /// <summary>
        /// Every brokerage code returned by the service, across all categories. The per-category
        /// dropdowns of the code grid are built from it.
        /// </summary>
        List<BrokCode> listallBrokCd = new List<BrokCode>();
        List<BrokCode> listSelectedBrokCd = new List<BrokCode>();
        /// <summary>
        /// The "all" check box that last raised CommonAll_EditValueChanged; its Tag names the
        /// filter it controls.
        /// </summary>
        private CheckEdit _allcheckedit = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Reused payload for each save: the filter object, the selected client rows and the
        /// selected code rows go in, then it is serialized whole.
        /// </summary>
        ListContainerObj mListContainerobj = new ListContainerObj();
        List<ExtraChargesComboCode> listAllcmbExtracode = new List<ExtraChargesComboCode>();
        List<ExtraChargesComboCode> listOldExtracode = new List<ExtraChargesComboCode>();
        List<States> listStates = new List<States>();
        /// <summary>
        /// Receives the containers from the extra-charges code call: index 0 holds the charge codes
        /// and index 1 holds the states.
        /// </summary>
        List<ListContainer> mListContainer = new List<ListContainer>();
        /// <summary>
        /// Receives the containers from the branch lookup call and the client detail call. Each
        /// result list is read from a fixed index.
        /// </summary>
        List<ListContainer> mContainer = new List<ListContainer>();
        /// <summary>
        /// Receives the exchange book-type containers; only index 1 is read.
        /// </summary>
        List<ListContainer> mList = new List<ListContainer>();
        ComboBoxSource fillBrokCatgry = new ComboBoxSource();
        /// <summary>
        /// "BrokerageVar" selects the brokerage grid. Any other value, including "ExtraVar",
        /// selects the extra-charges grid.
        /// </summary>
        string _FormType = string.Empty;
        /// <summary>
        /// The four flags are set to true when the matching "all" box is unchecked and to false
        /// when it is checked.
        /// </summary>
        bool chkZoneFlag = false;
        bool chkRegionFlag = false;
        bool chkBranchFlag = false;
        bool chkFamilyFlag = false;
        /// <summary>
        /// Captured in chkSelcnt_Loaded, so it stays null until the select-all check box has
        /// loaded.
        /// </summary>
        CheckEdit chkallSelctn = null;
        List<BrokCode> listOldSelectedBrokCd = new List<BrokCode>();
        #endregion "Declarations"
        /// <summary>
        /// The five lookup lists stay null until the branch lookup call completes. The "all" check
        /// box handlers enumerate them, so they fail if used before then.
        /// </summary>
        List<GetZonalMaster> _listZone = null;
        List<GetRegionMaster> _listRegion = null;
        List<GetBranchMaster> _Branchcode;
        List<GetFamilyMaster> _listFamilyMaster = null;
        List<GetSubfamily> _listSubfamily = null;
        #region "Initialization"
        /// <summary>
        /// The order of the calls matters. The visibility and the cell handler depend on
        /// `_FormType` being set first, and `param` must exist before any binding or validation
        /// reads it. getBranchCode starts the lookup chain that ends with the code grid being
        /// filled.
        /// </summary>
        public BrokerageVariation(string FormType)
        {
            this.InitializeComponent();
            _FormType = FormType;
            // Brokerage mode hides the states layout and the extra-code grid. Every other mode
            // hides the all-code grid, so only one code grid handles cell changes.
            if (_FormType == "BrokerageVar")
            {
                lytStates.Visibility = System.Windows.Visibility.Hidden;
                gridextracode.Visibility = System.Windows.Visibility.Hidden;
                viewallcode.CellValueChanging += viewallcode_CellValueChanging;
            }
            else
            {
                gridallcode.Visibility = System.Windows.Visibility.Hidden;
                viewextracode.CellValueChanging += viewextracode_CellValueChanging;
            }
            // Becomes LayoutRoot.DataContext through the property below, so the XAML bindings read
            // and write this same object.
            param = new modBrokerageVariation();
            param.dOldExpirydt = DateTime.Now;
            // Points the base control at the toolbar whose refresh, info and save callbacks are
            // wired in CrudNavigation.
            _CurrActionControl = btnbasic;
            // Starts with an empty client list so that Count and ForEach on ListOffset work before
            // the first refresh.
            ListOffset = new List<getClientlisttable>();
            CrudNavigation();
            ShortCutBind();
            getBranchCode();
        }

        #endregion "Initialization"

        #region "Properties"

        /// <summary>
        /// The filter and form model is stored only in LayoutRoot.DataContext. The `as` cast
        /// returns null if the DataContext holds anything else, which is also the case after
        /// Dispose.
        /// </summary>
        private modBrokerageVariation param
        {
            get
            {
                return this.LayoutRoot.DataContext as modBrokerageVariation;
            }
            set
            {
                this.LayoutRoot.DataContext = value;
            }
        }

        /// <summary>
        /// The client rows live only in the grid's ItemsSource. Setting the property rebinds the
        /// grid, and getting it returns null unless the source is a List of getClientlisttable.
        /// </summary>
        private List<getClientlisttable> ListOffset
        {
            get { return gridBrokVarn.ItemsSource as List<getClientlisttable>; }
            set { gridBrokVarn.ItemsSource = value; }
        }

        /// <summary>
        /// The brokerage code rows bound to gridallcode. They are built in the book-type completion
        /// handler and read by Save.
        /// </summary>
        private List<AllCode> listallcode
        {
            get { return gridallcode.ItemsSource as List<AllCode>; }
            set { gridallcode.ItemsSource = value; }
        }

        /// <summary>
        /// The extra-charge code rows bound to gridextracode. They use the same AllCode type, but
        /// only the jobbing old and new columns are checked on save.
        /// </summary>
        private List<AllCode> listextracode
        {
            get { return gridextracode.ItemsSource as List<AllCode>; }
            set { gridextracode.ItemsSource = value; }
        }
        #endregion "Properties"

        #region Events

        /// <summary>
        /// When a row's NSelect box is cleared, the old and new jobbing codes of that row are
        /// blanked, so unselected rows carry no codes into Save.
        /// </summary>
        private void viewextracode_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.Row != null)
            {
                if (e.Cell.Property == "NSelect")
                {
                    if ((bool)e.Value == false)
                    {
                        gridextracode.SetCellValue(e.RowHandle, "COLDJOBBINGCODE", null);
                        gridextracode.SetCellValue(e.RowHandle, "CNEWJOBBINGCODE", null);
                    }
                }
            }
        }

        #region viewallcode_CellValueChanging
        /// <summary>
        /// Clearing NSelect blanks all eight old and new codes of the row. Editing any code cell
        /// offers to copy the value down the grid.
        /// </summary>
        private void viewallcode_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.Row != null)
            {
                if (e.Cell.Property == "NSelect")
                {
                    if ((bool)e.Value == false)
                    {
                        gridallcode.SetCellValue(e.RowHandle, "COLDJOBBINGCODE", null);
                        gridallcode.SetCellValue(e.RowHandle, "CNEWJOBBINGCODE", null);
                        gridallcode.SetCellValue(e.RowHandle, "COLDDELIVERYCODE", null);
                        gridallcode.SetCellValue(e.RowHandle, "CNEWDELIVERYCODE", null);
                        gridallcode.SetCellValue(e.RowHandle, "COLDCARRYCODE", null);
                        gridallcode.SetCellValue(e.RowHandle, "CNEWCARRYCODE", null);
                        gridallcode.SetCellValue(e.RowHandle, "COLDTURNCODE", null);
                        gridallcode.SetCellValue(e.RowHandle, "CNEWTURNCODE", null);
                    }
                }
                // The outer test looks at the cell being changed and the inner test at the grid's
                // current column. The prompt only appears when both are code columns.
                if (e.Cell.Property == "COLDJOBBINGCODE" || e.Cell.Property == "CNEWJOBBINGCODE"
                            || e.Cell.Property == "COLDDELIVERYCODE" || e.Cell.Property == "CNEWDELIVERYCODE"
                            || e.Cell.Property == "COLDCARRYCODE" || e.Cell.Property == "CNEWCARRYCODE"
                            || e.Cell.Property == "COLDTURNCODE" || e.Cell.Property == "CNEWTURNCODE")
                {
                    var Columnname = gridallcode.CurrentColumn.FieldName.ToString();
                    if (Columnname == "COLDJOBBINGCODE" || Columnname == "CNEWJOBBINGCODE"
                            || Columnname == "COLDDELIVERYCODE" || Columnname == "CNEWDELIVERYCODE"
                            || Columnname == "COLDCARRYCODE" || Columnname == "CNEWCARRYCODE"
                            || Columnname == "COLDTURNCODE" || Columnname == "CNEWTURNCODE")
                    {
                        // A Yes answer writes the value to the edited row and to every row after
                        // it up to the last visible row. For example, editing row 3 of 10 fills
                        // rows 3 through 9. Earlier rows are left unchanged.
                        var ConfirmAllmsg = AppControls.MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNo);
                        if (ConfirmAllmsg == ErrorWindow.Result.Yes)
                        {
                            int copyindx = e.RowHandle;
                            // The value is stored as a string, or as null when the cell was
                            // cleared.
                            for (int i = copyindx; !(i > gridallcode.VisibleRowCount - 1); i++)
                                gridallcode.SetCellValue(i, Columnname, e.Value == null ? null : e.Value.ToString());
                        }
                    }

                }

            }
        }
        #endregion viewallcode_CellValueChanging

        #region cmbBrokCatgry_SelectedIndexChanged
        /// <summary>
        /// Whenever a category is present and brokerage codes are loaded, both selected-code lists
        /// are emptied and the current and old brokerage codes on `param` are set to null. Without
        /// a category, only the two lists are cleared.
        /// </summary>
        private void cmbBrokCatgry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(param.BrokCategry))
            {
                if (listallBrokCd.Count > 0)
                {
                    listSelectedBrokCd.Clear();
                    listOldSelectedBrokCd.Clear();
                    param.BrokCode = param.OldBrokCode = null;
                    listOldSelectedBrokCd = listSelectedBrokCd.copy();
                }
            }
            else
            {
                listSelectedBrokCd.Clear();
                listOldSelectedBrokCd.Clear();
            }
        }
        #endregion cmbBrokCatgry_SelectedIndexChanged

        #region chkentrProdct_EditValueChanged
        /// <summary>
        /// Keeps nentireproducts as 1 or 0 for the service and locks the product combo while all
        /// products are chosen.
        /// </summary>
        private void chkentrProdct_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                param.nentireproducts = 1;
                cmbProdCd.IsEnabled = false;
            }
            else
            {
                param.nentireproducts = 0;
                cmbProdCd.IsEnabled = true;
            }
        }
        #endregion chkentrProdct_EditValueChanged

        #region chkentrState_EditValueChanged
        /// <summary>
        /// With the entire-state box checked, the client grid's select column becomes editable and
        /// the select-all box is enabled. Unchecking locks the column, clears NSelect on every
        /// client row and enables the state combo instead. chkallSelctn must already be loaded, or
        /// this handler fails.
        /// </summary>
        private void chkentrState_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                param.nentirestate = 1;
                cmbStates.IsEnabled = false;
                gselect.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                chkallSelctn.IsEnabled = true;
            }
            else
            {
                gselect.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                // Clearing the selections here stops rows chosen under the entire-state mode from
                // being saved after the mode is left.
                ListOffset.ForEach(x => x.NSelect = false);
                param.nentirestate = 0;
                cmbStates.IsEnabled = true;
                chkallSelctn.IsEnabled = false;
            }
        }
        #endregion chkentrState_EditValueChanged

        #region AllLook_KeyDown
        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
        }
        #endregion

        #region CommonAll_EditValueChanged
        /// <summary>
        /// Handles every "all" check box through its Tag. Checking one sets the matching param flag
        /// to 1 and locks its lookup; unchecking sets the flag to 0 and unlocks it.
        /// RefreshValidation only asks for a specific code when the flag is 0.
        /// </summary>
        private void CommonAll_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            _allcheckedit = (CheckEdit)sender;
            string sControlname = _allcheckedit.Tag.ToString();
            if ((bool)e.NewValue)
            {
                if (sControlname == "Zonecall")
                {
                    param.nentrZone = 1;
                    leZone.IsEnabled = false;
                    chkZoneFlag = false;
                    leZone.SelectAllItems();
                    // Marking all zones also marks every region as selected and rebinds the region
                    // lookup to the full list, with the text showing "(All Selected)".
                    foreach (var list in _listRegion)
                        list.NSelect = true;
                    leRegion.ItemsSource = _listRegion;
                    leRegion.Text = "(All Selected)";
                }
                else if (sControlname == "Regioncall")
                {
                    param.nentrRegion = 1;
                    leRegion.IsEnabled = false;
                    leRegion.IsReadOnly = true;
                    // The count is taken first so the clearing step below only runs when something
                    // is selected.
                    int Selcount = _listRegion.Where(x => x.NSelect == true).ToList().Count();
                    if (Selcount > 0)
                    {
                        // The Select is lazy and only assigns while it is enumerated. The
                        // string.Join below enumerates it, which is what clears NSelect on each
                        // selected region; the joined text itself is not used.
                        var SelectedChkValue = _listRegion.Where(x => x.NSelect == true).Select(y => y.NSelect = false);
                        string Lbx_Result_Values = string.Join(" ", SelectedChkValue);
                        leRegion.Text = string.Empty;
                    }
                    chkRegionFlag = false;
                }
                else if (sControlname == "Branchcall")
                {
                    param.nentrBranch = 1;
                    leBranch.IsEnabled = false;
                    leBranch.IsReadOnly = true;
                    int Selcount = _Branchcode.Where(x => x.NSelect == true).ToList().Count();
                    if (Selcount > 0)
                    {
                        // Same lazy clearing as for regions: string.Join enumerates the query, and
                        // that sets NSelect to false on every selected branch.
                        var SelectedChkValue = _Branchcode.Where(x => x.NSelect == true).Select(y => y.NSelect = false);
                        string Lbx_Result_Values = string.Join(" ", SelectedChkValue);
                        leBranch.Text = string.Empty;
                    }
                    chkBranchFlag = false;
                }
                else if (sControlname == "Familycall")
                {
                    param.nentrFamily = 1;
                    leFamily.IsEnabled = false;
                    leFamily.IsReadOnly = true;
                    int Selcount = _listFamilyMaster.Where(x => x.NSelect == true).ToList().Count();
                    if (Selcount > 0)
                    {
                        // Same lazy clearing for families: the Join enumerates the query, which
                        // sets NSelect to false on each selected family.
                        var SelectedChkValue = _listFamilyMaster.Where(x => x.NSelect == true).Select(y => y.NSelect = false);
                        string Lbx_Result_Values = string.Join(" ", SelectedChkValue);
                        leFamily.Text = string.Empty;
                    }
                    chkFamilyFlag = false;
                }
                else if (sControlname == "Subfamilycall")
                {
                    param.nentrSubFamily = 1;
                    leSubFamily.IsEnabled = false;
                }
            }
            else
            {
                if (sControlname == "Zonecall")
                {
                    param.nentrZone = 0;
                    leZone.IsEnabled = true;
                    chkZoneFlag = true;
                    // Unchecking "all zones" attaches the zone selection handler, so a zone choice
                    // from then on cascades into regions and branches through DataSelection.
                    leZone.SelectedIndexChanged += new RoutedEventHandler(leZone_SelectedIndexChanged);
                }
                else if (sControlname == "Regioncall")
                {
                    param.nentrRegion = 0;
                    leRegion.IsEnabled = true;
                    leRegion.IsReadOnly = false;
                    chkRegionFlag = true;
                }
                else if (sControlname == "Branchcall")
                {
                    param.nentrBranch = 0;
                    leBranch.IsEnabled = true;
                    leBranch.IsReadOnly = false;
                    chkBranchFlag = true;
                }
                else if (sControlname == "Familycall")
                {
                    param.nentrFamily = 0;
                    leFamily.IsEnabled = true;
                    leFamily.IsReadOnly = false;
                    chkFamilyFlag = true;
                }
                else if (sControlname == "Subfamilycall")
                {
                    param.nentrSubFamily = 0;
                    leSubFamily.IsEnabled = true;
                }
            }
        }
        #endregion CommonAll_EditValueChanged

        #region leZone

        #region leZone_SelectedIndexChanged
        /// <summary>
        /// Passes the zone, region and branch lookups and their lists to the shared DataSelection
        /// helper, which updates the dependent lookups from the chosen zones.
        /// </summary>
        private void leZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DataSelection.cbcZoneSelectedValue(leZone, leRegion, _listRegion, _Branchcode, leBranch, _listZone);
        }
        #endregion leZone_SelectedIndexChanged

        #region leZone_PopupClosed
        /// <summary>
        /// An empty zone text also blanks region and branch and returns focus to the zone lookup.
        /// Otherwise the shared helper handles the close. Exceptions are logged, not raised.
        /// </summary>
        private void leZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (leZone.Text == "")
                {
                    MessageHelper.Show("Zone Cannot be left empty", "Message Box", leZone);
                    leRegion.Text = "";
                    leBranch.Text = "";
                    leZone.Focus();
                }
                else
                {
                    DataSelection.cbcZone_PopupClosed(sender, e, leRegion, leBranch, leZone);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion leZone_PopupClosed
        #endregion leZone

        #region leRegion_PopupClosed
        /// <summary>
        /// Hands the region and branch lookups and their lists to DataSelection, so the branch list
        /// can follow the chosen regions.
        /// </summary>
        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leRegionPopupClosed(leBranch, leRegion, _Branchcode, _listRegion);
        }
        #endregion leRegion_PopupClosed

        #region leBranch_PopupClosed
        /// <summary>
        /// Hands branch and family data to DataSelection, so the family lookup can follow the
        /// chosen branches.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leBranchwithFamPopupClosed(leBranch, leFamily, _Branchcode, _listFamilyMaster);
        }
        #endregion leBranch_PopupClosed

        #region leFamily_PopupClosed
        /// <summary>
        /// Hands the family and branch lookups and lists to DataSelection. Any exception is written
        /// to the error log, not raised.
        /// </summary>
        private void leFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                DataSelection.lefamilyPopupclosed(leFamily, _listFamilyMaster, leBranch, _Branchcode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion leFamily_PopupClosed

        #region viewallcode_ShowingEditor

        /// <summary>
        /// Blocks the editor in every column except NSelect while a row is unselected, so codes can
        /// only be entered after the row is ticked. Negative row handles are not data rows and are
        /// skipped.
        /// </summary>
        private void viewallcode_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (e.Row != null)
            {
                if (e.Column.FieldName != "NSelect")
                {
                    AllCode spc = e.Row as AllCode;
                    if (!spc.NSelect)
                        e.Cancel = e.Handled = true;
                }
            }
        }
        #endregion viewallcode_ShowingEditor

        #region chkSelcnt_EditValueChanged
        /// <summary>
        /// One handler serves both select-all boxes. The box whose Tag is "gridallcode" toggles the
        /// brokerage code rows; any other Tag toggles the client rows. Empty lists are left
        /// untouched.
        /// </summary>
        private void chkSelcnt_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (Convert.ToString(((BaseEdit)sender).Tag) == "gridallcode")
            {
                if (listallcode.Count > 0)
                {
                    if ((bool)e.NewValue)
                        listallcode.ForEach(x => x.NSelect = true);
                    else
                        listallcode.ForEach(x => x.NSelect = false);
                }
            }
            else
            {
                if (ListOffset.Count > 0)
                {
                    if ((bool)e.NewValue)
                        ListOffset.ForEach(x => x.NSelect = true);
                    else
                        ListOffset.ForEach(x => x.NSelect = false);
                }
            }
        }
        #endregion chkSelcnt_EditValueChanged

        #region chkSelcnt_Loaded
        /// <summary>
        /// Keeps the select-all box, because chkentrState_EditValueChanged enables and disables it
        /// later.
        /// </summary>
        private void chkSelcnt_Loaded(object sender, System.Windows.RoutedEventArgs e)
        {
            chkallSelctn = (CheckEdit)sender;
        }
        #endregion chkSelcnt_Loaded
        #endregion Events

        #region Methods

        #region getBranchCode
        /// <summary>
        /// The first link of the load chain. Its completion fills the filter lookups and then asks
        /// for brokerage or extra-charge codes.
        /// </summary>
        private void getBranchCode()
        {
            IsLoading = true;
            _ProxyMain = ServiceFactory.CreateMainReportsClient();
            _ProxyMain.getBranchCodeCompleted += new EventHandler<FenraTo.MainReportProxy.getBranchCodeCompletedEventArgs>(_ProxyMain_getBranchCodeCompleted);
            _ProxyMain.getBranchCodeAsync("BrokVariation");
        }
        #endregion getBranchCode

        #region ShortCutBind
        /// <summary>
        /// Builds the shortcut help list. Only the Save entry carries STr4, which is
        /// "BROKERAGEVARIATION" or "EXTRACHARGESVARIATION" depending on the form type.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            if (_FormType == "BrokerageVar")
                lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "BROKERAGEVARIATION" });
            else
                lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "EXTRACHARGESVARIATION" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion ShortCutBind

        #region CrudNavigation
        /// <summary>
        /// Wires the toolbar to Refresh, InfoClick and Save. Each callback returns true whatever
        /// the action did, including when validation stopped it.
        /// </summary>
        private void CrudNavigation()
        {
            btnbasic.RefreshFunc = () =>
            {
                Refresh();
                return true;
            };
            btnbasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            btnbasic.SaveFunc = () =>
            {
                Save();
                return true;
            };
        }
        #endregion CrudNavigation

        #region Refresh 
        /// <summary>
        /// Runs only after the filters pass validation. It records the click in the option history
        /// (39 for brokerage, 1201 for extra charges), then requests the client details for the
        /// current `param`. The result arrives in _proxymaster_getClientBrokDetailsCompleted.
        /// </summary>
        public void Refresh()
        {
            if (RefreshValidation())
            {
                IsLoading = true;
                if (_FormType == "BrokerageVar")
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Master", "Client Master - Brokerage Variation - Refresh Click", 39);
                }
                else
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Master", "Client Master - Extra Charges Variation - Refresh Click", 1201);
                }
                _proxymaster = ServiceFactory.CreateMasterClient();
                _proxymaster.getClientBrokDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getClientBrokDetailsCompletedEventArgs>(_proxymaster_getClientBrokDetailsCompleted);
                _proxymaster.getClientBrokDetailsAsync(param);
            }
        }

        /// <summary>
        /// Asks the base control to show the shortcut list built in ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }
        #endregion Refresh

        #region RefreshValidation
        /// <summary>
        /// Checks the filters in a fixed order: zone, region, branch, family, sub-family. A filter
        /// only needs a value when its "all" flag is 0. The first failure shows a message on its
        /// lookup and returns false. For example, nentrZone = 1 with an empty cRegion and
        /// nentrRegion = 0 fails at region.
        /// </summary>
        private bool RefreshValidation()
        {
            if (param.nentrZone == 0 && string.IsNullOrEmpty(param.cZone))
            {
                MessageHelper.Show("Select Zone Code", "Zone Selection Problem", leZone);
                return false;
            }
            else if (param.nentrRegion == 0 && string.IsNullOrWhiteSpace(param.cRegion))
            {
                MessageHelper.Show("Select Region Code", "Region Selection Problem", leRegion);
                return false;
            }
            else if (param.nentrBranch == 0 && string.IsNullOrWhiteSpace(param.FilteredBranch))
            {
                MessageHelper.Show("Select Branch Code", "Branch Selection Problem", leBranch);
                return false;
            }
            else if (param.nentrFamily == 0 && string.IsNullOrWhiteSpace(param.cFamily))
            {
                MessageHelper.Show("Select Family Code", "Family Selection Problem", leFamily);
                return false;
            }
            else if (param.nentrSubFamily == 0 && string.IsNullOrWhiteSpace(param.cSubfamily))
            {
                MessageHelper.Show("Select Sub-Family Code", "Sub-Family Selection Problem", leSubFamily);
                return false;
            }
            return true;
        }
        #endregion RefreshValidation

        #region myvalidation
        /// <summary>
        /// Only the extra-charges form needs a state, and only when "entire state" is off
        /// (nentirestate = 0) and cstate is empty. The brokerage form always passes.
        /// </summary>
        private bool myvalidation()
        {
            if (_FormType == "ExtraVar")
            {
                if (param.nentirestate == 0 && string.IsNullOrEmpty(param.cstate))
                {
                    MessageHelper.Show("Select any 1 State", "State Selection Problem", cmbStates);
                    return false;
                }
            }
            return true;
        }
        #endregion myvalidation

        #region Save
        /// <summary>
        /// Save runs in stages. First the layout's own validation and myvalidation. Next the
        /// code-row checks for the active grid, each of which shows a message and stops on failure.
        /// Then a Yes/No confirmation. Finally the payload is built and uploaded. The service call
        /// that applies the change only happens after the upload completes.
        /// </summary>
        public void Save()
        {
            if (MyValidationHelper.IsValid(LayoutRoot) && myvalidation())
            {
                if (_FormType == "BrokerageVar")
                {
                    if (listallcode.Where(x => x.NSelect).ToList().Count == 0)
                    {
                        MessageHelper.Show("select at least 1 record", "No record selected", gridallcode);
                        return;
                    }

                    // The list index of the first selected code row. It is used as the focused row
                    // handle when the next check fails.
                    int focusRowindex = listallcode.IndexOf(listallcode.Find(x => x.NSelect == true));

                    // True when some selected row has all eight old and new codes blank. For
                    // example, a ticked row with no code in any column stops the save with "Select
                    // at least any 1 code".
                    bool isValid = Convert.ToBoolean(listallcode.Where(x => x.NSelect == true).Any(x => string.IsNullOrWhiteSpace(x.CNEWJOBBINGCODE) && string.IsNullOrWhiteSpace(x.CNEWDELIVERYCODE)
                                    && string.IsNullOrWhiteSpace(x.CNEWTURNCODE) && string.IsNullOrWhiteSpace(x.CNEWCARRYCODE)
                                    && string.IsNullOrWhiteSpace(x.COLDJOBBINGCODE) && string.IsNullOrWhiteSpace(x.COLDDELIVERYCODE)
                                    && string.IsNullOrWhiteSpace(x.COLDTURNCODE) && string.IsNullOrWhiteSpace(x.COLDCARRYCODE)));
                    if (isValid)
                    {
                        gridallcode.View.FocusedRowHandle = focusRowindex;
                        MessageHelper.Show("Select at least any 1 code", "No code selected", gridallcode, gridallcode.Columns["CNEWJOBBINGCODE"]);
                        return;
                    }

                    // True when a selected row has an old code without the matching new code. For
                    // example, COLDDELIVERYCODE set while CNEWDELIVERYCODE is blank stops the
                    // save, while a new code with no old one is accepted.
                    isValid = Convert.ToBoolean(listallcode.Where(x => x.NSelect).Any(y => (!string.IsNullOrWhiteSpace(y.COLDJOBBINGCODE) && string.IsNullOrWhiteSpace(y.CNEWJOBBINGCODE))
                                    || (!string.IsNullOrWhiteSpace(y.COLDDELIVERYCODE) && string.IsNullOrWhiteSpace(y.CNEWDELIVERYCODE))
                                    || (!string.IsNullOrWhiteSpace(y.COLDTURNCODE) && string.IsNullOrWhiteSpace(y.CNEWTURNCODE))
                                    || (!string.IsNullOrWhiteSpace(y.COLDCARRYCODE) && string.IsNullOrWhiteSpace(y.CNEWCARRYCODE))));
                    if (isValid)
                    {
                        MessageHelper.Show("Select new code", "No new code selected", gridallcode, gridallcode.Columns["CNEWJOBBINGCODE"]);
                        return;
                    }

                }
                else
                {
                    #region Extra Charges Variation
                    // The extra-charges path runs the same checks, but only on the jobbing old and
                    // new columns.
                    if (listextracode.Where(x => x.NSelect).ToList().Count == 0)
                    {
                        MessageHelper.Show("select at least 1 record", "No record selected", gridextracode);
                        return;
                    }

                    int focusRowindex = listextracode.IndexOf(listextracode.Find(x => x.NSelect == true));

                    // Stops the save when a selected row has neither an old nor a new jobbing
                    // code.
                    bool isValid = Convert.ToBoolean(listextracode.Where(x => x.NSelect == true).Any(x => string.IsNullOrWhiteSpace(x.CNEWJOBBINGCODE) && string.IsNullOrWhiteSpace(x.COLDJOBBINGCODE)));
                    if (isValid)
                    {
                        gridextracode.View.FocusedRowHandle = focusRowindex;
                        MessageHelper.Show("Select at least any 1 code", "No code selected", gridextracode, gridextracode.Columns["CNEWJOBBINGCODE"]);
                        return;
                    }

                    #region isValid
                    // Stops the save when a selected row has an old jobbing code but no new one,
                    // and focuses the first selected row.
                    isValid = Convert.ToBoolean(listextracode.Where(x => x.NSelect).Any(y => !string.IsNullOrWhiteSpace(y.COLDJOBBINGCODE) && string.IsNullOrWhiteSpace(y.CNEWJOBBINGCODE)));
                    if (isValid)
                    {
                        gridextracode.View.FocusedRowHandle = focusRowindex;
                        MessageHelper.Show("Select new code", "No new code selected", gridextracode, gridextracode.Columns["CNEWJOBBINGCODE"]);
                        return;
                    }
                    #endregion isValid 

                    #endregion Extra Charges Variation
                }

                msg = MessageHelper.Show(string.Format("Would you like to Save {0} Details?", this.Title), "Save", MsgBoxBtnType.YesNo);
                if (msg == ErrorWindow.Result.Yes)
                {
                    IsLoading = true;
                    if (_FormType == "BrokerageVar")
                    {
                        // The payload holds the filter model, only the ticked client rows and only
                        // the ticked code rows. Unticked rows are never sent.
                        mListContainerobj.AddCollection(param, ListOffset.Where(x => x.NSelect).ToList(), listallcode.Where(x => x.NSelect).ToList());
                    }
                    else
                    {
                        mListContainerobj.AddCollection(param, ListOffset.Where(x => x.NSelect).ToList(), listextracode.Where(x => x.NSelect).ToList());
                    }
                    // The container is serialized first and then compressed; the uploaded file
                    // holds only the compressed bytes.
                    byte[] byteData = ServerSerialization.Client.Serialize(mListContainerobj);
                    byte[] compressed = DeCompressor.GetCompressedByteArray(byteData);
                    // The name joins a random number from 1 to 999999 with the UTC time of day,
                    // with colons and dots removed. For example, 48213 at 13:05:27.1234567 gives
                    // "481231305271234567.txt".
                    string FileName = new Random().Next(1, 1000000).ToString() + Convert.ToString((DateTime.UtcNow.TimeOfDay)).Replace(":", "").Replace(".", "") + ".txt";
                    objUploader = new Uploader(FileName, compressed);
                    objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    // The upload runs asynchronously. Success continues in
                    // objUploader_FileUploadCompleted and failure in objUploader_UploadError, and
                    // IsLoading stays true until one of them or the save callback ends it.
                    objUploader.StartUpload();
                }
            }
        }
        #endregion Save

        #region getProductCode
        /// <summary>
        /// Requests the product list with an empty argument. Its completion fills the product combo
        /// and starts the book-type request.
        /// </summary>
        private void getProductCode()
        {
            IsLoading = true;
            _proxymaster = ServiceFactory.CreateMasterClient();
            _proxymaster.getpoductCodeCompleted += new EventHandler<FenraTo.MasterProxy.getpoductCodeCompletedEventArgs>(_proxymaster_getpoductCodeCompleted);
            _proxymaster.getpoductCodeAsync("");
        }
        #endregion getProductCode

        #region getBrokCode
        /// <summary>
        /// Requests every brokerage code. Its completion seeds the selected jobbing codes and then
        /// asks for products.
        /// </summary>
        private void getBrokCode()
        {
            IsLoading = true;
            _proxymaster = ServiceFactory.CreateMasterClient();
            _proxymaster.getBrokCodeCompleted += new EventHandler<FenraTo.MasterProxy.getBrokCodeCompletedEventArgs>(_proxymaster_getBrokCodeCompleted);
            _proxymaster.getBrokCodeAsync();
        }
        #endregion getBrokCode

        #region getExtraChargesCode
        /// <summary>
        /// Requests the extra-charge codes and the states together; both come back in one container
        /// list.
        /// </summary>
        private void getExtraChargesCode()
        {
            IsLoading = true;
            _proxymaster = ServiceFactory.CreateMasterClient();
            _proxymaster.getExtraChargesCodeCompleted += new EventHandler<FenraTo.MasterProxy.getExtraChargesCodeCompletedEventArgs>(_proxymaster_getExtraChargesCodeCompleted);
            _proxymaster.getExtraChargesCodeAsync();
        }
        #endregion getExtraChargesCode
        #endregion Methods

        #region "_proxymaster"

        #region _proxymaster_getClientBrokDetailsCompleted
        /// <summary>
        /// Loads the client rows from container 0. An empty result shows "No record found".
        /// Otherwise every column of the client grid is made read-only, and then the select column
        /// is re-enabled. In extra-charges mode with nentirestate 0 the select column stays locked,
        /// matching chkentrState_EditValueChanged.
        /// </summary>
        private void _proxymaster_getClientBrokDetailsCompleted(object sender, FenraTo.MasterProxy.getClientBrokDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mContainer = new List<ListContainer>();
                // The handler detaches itself because a new client, with a new subscription, is
                // created on every refresh.
                _proxymaster.getClientBrokDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getClientBrokDetailsCompletedEventArgs>(_proxymaster_getClientBrokDetailsCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    ListOffset = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem);
                    if (ListOffset.Count == 0)
                        MessageHelper.Show("No record found", "No Data");
                    else
                    {
                        foreach (var col in gridBrokVarn.Columns)
                            col.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    gselect.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    if (_FormType == "ExtraVar" && param.nentirestate == 0)
                        gselect.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion _proxymaster_getClientBrokDetailsCompleted

        #region _proxymaster_SaveExtraVariatnCompleted
        /// <summary>
        /// Ends the extra-charges save and shows the service's result text when there was no error.
        /// Exceptions are only logged.
        /// </summary>
        private void _proxymaster_SaveExtraVariatnCompleted(object sender, FenraTo.MasterProxy.SaveExtraVariatnCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymaster.SaveExtraVariatnCompleted -= new EventHandler<FenraTo.MasterProxy.SaveExtraVariatnCompletedEventArgs>(_proxymaster_SaveExtraVariatnCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                    MessageHelper.Show(e.Result, "Successful");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region _proxymaster_SaveBrokVariatnCompleted
        /// <summary>
        /// Ends the brokerage save. When ErrorHandle passes, the returned text is shown as the
        /// success message.
        /// </summary>
        private void _proxymaster_SaveBrokVariatnCompleted(object sender, FenraTo.MasterProxy.SaveBrokVariatnCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymaster.SaveBrokVariatnCompleted -= new EventHandler<FenraTo.MasterProxy.SaveBrokVariatnCompletedEventArgs>(_proxymaster_SaveBrokVariatnCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                    MessageHelper.Show(e.Result, "Successful");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion _proxymaster_SaveBrokVariatnCompleted

        #region _proxymaster_getExtraChargesCodeCompleted
        /// <summary>
        /// Reads the charge codes from container 0 and the states from container 1. If any states
        /// exist, the state combo is bound and its first state is selected. Products are then
        /// requested, which continues the chain.
        /// </summary>
        private void _proxymaster_getExtraChargesCodeCompleted(object sender, FenraTo.MasterProxy.getExtraChargesCodeCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymaster.getExtraChargesCodeCompleted -= new EventHandler<FenraTo.MasterProxy.getExtraChargesCodeCompletedEventArgs>(_proxymaster_getExtraChargesCodeCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
                {
                    listAllcmbExtracode = DeCompressor.Execute<List<ExtraChargesComboCode>>(mListContainer[0].ListItem);
                    listStates = DeCompressor.Execute<List<States>>(mListContainer[1].ListItem);
                    if (listStates.Count > 0)
                    {
                        cmbStates.ItemsSource = listStates;
                        cmbStates.DisplayMember = "CSTAMPSTATE";
                        cmbStates.SelectedIndex = 0;
                    }
                    getProductCode();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion _proxymaster_getExtraChargesCodeCompleted

        #region _proxymaster_getBrokCodeCompleted
        /// <summary>
        /// The returned list replaces listallBrokCd. A copy of its jobbing-category codes is
        /// appended to the selected list, and the old list becomes a copy of that. Products are
        /// requested only when the call succeeded.
        /// </summary>
        private void _proxymaster_getBrokCodeCompleted(object sender, FenraTo.MasterProxy.getBrokCodeCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymaster.getBrokCodeCompleted -= new EventHandler<FenraTo.MasterProxy.getBrokCodeCompletedEventArgs>(_proxymaster_getBrokCodeCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listallBrokCd))
                {
                    if (listallBrokCd.Count > 0)
                    {
                        listSelectedBrokCd.AddRange(listallBrokCd.copy().Where(p => p.CCATEGORY == "JOBBINGCODE").ToList());
                        listOldSelectedBrokCd = listSelectedBrokCd.copy();
                    }
                    getProductCode();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion _proxymaster_getBrokCodeCompleted

        #region _proxymaster_getpoductCodeCompleted
        /// <summary>
        /// Fills the product combo and selects the first product. The book-type request that builds
        /// the code grid only starts when at least one product came back, so an empty product list
        /// leaves the code grid unfilled.
        /// </summary>
        private void _proxymaster_getpoductCodeCompleted(object sender, FenraTo.MasterProxy.getpoductCodeCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymaster.getpoductCodeCompleted -= new EventHandler<FenraTo.MasterProxy.getpoductCodeCompletedEventArgs>(_proxymaster_getpoductCodeCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listproduct))
                {
                    if (listproduct.Count > 0)
                    {
                        cmbProdCd.DisplayMember = "CPRODUCTDESCRIPTION";
                        cmbProdCd.ValueMember = "NPRODUCTCODE";
                        cmbProdCd.ItemsSource = listproduct;
                        cmbProdCd.SelectedIndex = 0;

                        IsLoading = true;
                        _proxymis = ServiceFactory.CreateMISReportsClient();
                        _proxymis.getExchangeDetailsWithBookTypeCompleted += new EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs>(_proxymis_getExchangeDetailsWithBookTypeCompleted);
                        _proxymis.getExchangeDetailsWithBookTypeAsync();
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion _proxymaster_getpoductCodeCompleted
        #endregion "_proxymaster"

        #region "_proxyaddon"

        #region _proxyaddon_getClientlisttableCompleted
        /// <summary>
        /// Loads client rows from container 0 the same way as the client detail handler, locking
        /// all columns and then re-enabling the select column, without the extra-charges state
        /// rule.
        /// </summary>
        private void _proxyaddon_getClientlisttableCompleted(object sender, FenraTo.AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ListContainer> mLstContaint = null;

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mLstContaint))
                {
                    ListOffset = DeCompressor.Execute<List<getClientlisttable>>(mLstContaint[0].ListItem);
                    if (ListOffset.Count == 0)
                        MessageHelper.Show("No record found", "No Data");
                    else
                    {
                        foreach (var col in gridBrokVarn.Columns)
                            col.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    gselect.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion _proxyaddon_getClientlisttableCompleted

        #endregion "_proxyaddon"

        #region "_ProxyMain"

        #region _ProxyMain_getBranchCodeCompleted
        /// <summary>
        /// The lookup lists are read by position: 0 branches, 1 zones, 2 regions, 3 families, 4
        /// sub-families. Each lookup is bound to a copy made by ToList, and every branch starts
        /// selected. After that, the form type decides between getBrokCode and getExtraChargesCode.
        /// </summary>
        private void _ProxyMain_getBranchCodeCompleted(object sender, FenraTo.MainReportProxy.getBranchCodeCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _ProxyMain.getBranchCodeCompleted -= new EventHandler<getBranchCodeCompletedEventArgs>(_ProxyMain_getBranchCodeCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(mContainer[0].ListItem);
                    _listZone = DeCompressor.Execute<List<GetZonalMaster>>(mContainer[1].ListItem);
                    _listRegion = DeCompressor.Execute<List<GetRegionMaster>>(mContainer[2].ListItem);
                    _listFamilyMaster = DeCompressor.Execute<List<GetFamilyMaster>>(mContainer[3].ListItem);
                    _listSubfamily = DeCompressor.Execute<List<GetSubfamily>>(mContainer[4].ListItem);

                    // Binding copies keeps the lookups' item lists separate from the fields that
                    // DataSelection and the "all" boxes change.
                    leBranch.ItemsSource = _Branchcode.ToList();
                    leBranch.DisplayMember = "BRANCHCODE"; leBranch.ValueMember = "BRANCHCODE";
                    leBranch.SelectAllItems();
                    leZone.ItemsSource = _listZone.ToList();
                    leZone.DisplayMember = "CZOCODE"; leZone.ValueMember = "CZONAME";

                    leRegion.ItemsSource = _listRegion.ToList();
                    leRegion.DisplayMember = "CROCODE"; leRegion.ValueMember = "CRONAME";
                    leFamily.ItemsSource = _listFamilyMaster.ToList();
                    leFamily.DisplayMember = "OOWNCODE";
                    leFamily.ValueMember = "FIBSACCT";

                    leSubFamily.ItemsSource = _listSubfamily.ToList();
                    leSubFamily.DisplayMember = "OOWNCODE";
                    leSubFamily.ValueMember = "FIBSACCT";
                    if (_FormType == "BrokerageVar")
                        getBrokCode();
                    else
                        getExtraChargesCode();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion _ProxyMain_getBranchCodeCompleted

        #endregion "_ProxyMain"

        #region objUploader_UploadError
        /// <summary>
        /// Detaches itself, ends the busy state and shows the upload's error message.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            try
            {
                IsLoading = false;
                MessageHelper.Show(e.Message);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion objUploader_UploadError

        #region objUploader_FileUploadCompleted
        /// <summary>
        /// Only an item whose state reads "Uploaded" goes on. It then calls the save method for the
        /// form type with the uploaded file name, so the service reads the same file built in Save.
        /// Any other state just ends the busy state.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    _proxymaster = ServiceFactory.CreateMasterClient();
                    if (_FormType == "BrokerageVar")
                    {
                        _proxymaster.SaveBrokVariatnCompleted += new EventHandler<FenraTo.MasterProxy.SaveBrokVariatnCompletedEventArgs>(_proxymaster_SaveBrokVariatnCompleted);
                        _proxymaster.SaveBrokVariatnAsync(e.ItemInfo.Name.ToString());
                    }
                    else
                    {
                        _proxymaster.SaveExtraVariatnCompleted += new EventHandler<FenraTo.MasterProxy.SaveExtraVariatnCompletedEventArgs>(_proxymaster_SaveExtraVariatnCompleted);
                        _proxymaster.SaveExtraVariatnAsync(e.ItemInfo.Name.ToString());
                    }
                }
                else
                    IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion objUploader_FileUploadCompleted

        #region "_proxymis"

        #region _proxymis_getExchangeDetailsWithBookTypeCompleted
        /// <summary>
        /// Builds one code row per exchange book type, sorted by Code and then BookType. For
        /// example, rows (B, 2), (A, 9), (A, 1) come out as (A, 1), (A, 9), (B, 2). The dropdown
        /// lists of the code columns are then filled from the codes that the earlier calls loaded.
        /// </summary>
        private void _proxymis_getExchangeDetailsWithBookTypeCompleted(object sender, FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymis.getExchangeDetailsWithBookTypeCompleted -= new EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs>(_proxymis_getExchangeDetailsWithBookTypeCompleted);
            try
            {
                // This overload also receives e.Error. Only container 1 of the result is used.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mList))
                {
                    listExchbktyp = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem);
                    List<OnlyCode> ls = new List<OnlyCode>();
                    if (_FormType == "BrokerageVar")
                    {
                        // New rows start with NSelect false and all codes empty, so every row must
                        // be ticked and filled before Save accepts it.
                        listallcode = listExchbktyp.Select(x => new AllCode
                        { Code = x.Code, BookType = x.BookType, GROUPCODE = x.GroupCode }).OrderBy(x => x.Code).ThenBy(y => y.BookType).ToList();

                        // Each brokerage category feeds its own pair of old and new columns. Each
                        // column gets its own ToList copy, so the two columns of a pair never
                        // share one list instance.
                        ls = listallBrokCd.Where(X => X.CCATEGORY == "JOBBINGCODE").Select(x => new OnlyCode { COLDNEWBROKCODE = x.CBROKCODE }).ToList().copy();
                        gcjobold.DisplayMember = "COLDNEWBROKCODE"; gcjobold.ValueMember = "COLDNEWBROKCODE"; gcjobold.ItemsSource = ls.ToList();
                        gcjobnew.DisplayMember = "COLDNEWBROKCODE"; gcjobnew.ValueMember = "COLDNEWBROKCODE"; gcjobnew.ItemsSource = ls.ToList();

                        ls = listallBrokCd.Where(X => X.CCATEGORY == "DELIVERYCODE").Select(x => new OnlyCode { COLDNEWBROKCODE = x.CBROKCODE }).ToList().copy();
                        gcdelold.DisplayMember = "COLDNEWBROKCODE"; gcdelold.ValueMember = "COLDNEWBROKCODE"; gcdelold.ItemsSource = ls.ToList();
                        gcdelnew.DisplayMember = "COLDNEWBROKCODE"; gcdelnew.ValueMember = "COLDNEWBROKCODE"; gcdelnew.ItemsSource = ls.ToList();

                        ls = listallBrokCd.Where(X => X.CCATEGORY == "CARRYFORWARDCODE").Select(x => new OnlyCode { COLDNEWBROKCODE = x.CBROKCODE }).ToList().copy();
                        gccarryold.DisplayMember = "COLDNEWBROKCODE"; gccarryold.ValueMember = "COLDNEWBROKCODE"; gccarryold.ItemsSource = ls.ToList();
                        gccarrynew.DisplayMember = "COLDNEWBROKCODE"; gccarrynew.ValueMember = "COLDNEWBROKCODE"; gccarrynew.ItemsSource = ls.ToList();

                        ls = listallBrokCd.Where(X => X.CCATEGORY == "TURNOVERCODE").Select(x => new OnlyCode { COLDNEWBROKCODE = x.CBROKCODE }).ToList().copy();
                        gcturnold.DisplayMember = "COLDNEWBROKCODE"; gcturnold.ValueMember = "COLDNEWBROKCODE"; gcturnold.ItemsSource = ls.ToList();
                        gcturnnew.DisplayMember = "COLDNEWBROKCODE"; gcturnnew.ValueMember = "COLDNEWBROKCODE"; gcturnnew.ItemsSource = ls.ToList();
                    }
                    else
                    {
                        // Extra-charge mode builds the same rows, but only the single old/new pair
                        // of columns, with values taken from the charge codes.
                        listextracode = listExchbktyp.Select(x => new AllCode { Code = x.Code, BookType = x.BookType, GROUPCODE = x.GroupCode }).OrderBy(x => x.Code).ThenBy(y => y.BookType).ToList();
                        ls = listAllcmbExtracode.Select(x => new OnlyCode { COLDNEWBROKCODE = x.CCHARGECODE }).ToList().copy();
                        gcextraold.DisplayMember = "COLDNEWBROKCODE"; gcextraold.ValueMember = "COLDNEWBROKCODE"; gcextraold.ItemsSource = ls.ToList();
                        gcextranew.DisplayMember = "COLDNEWBROKCODE"; gcextranew.ValueMember = "COLDNEWBROKCODE"; gcextranew.ItemsSource = ls.ToList();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion _proxymis_getExchangeDetailsWithBookTypeCompleted

        #endregion "_proxymis"

        #region GetTitle
        /// <summary>
        /// Any form type other than "BrokerageVar" gets the extra-charges title.
        /// </summary>
        public string GetTitle()
        {
            if (_FormType == "BrokerageVar")
                return "Brokerage Variation";
            else
                return "Extra Charges Variation";
        }
        #endregion GetTitle

        #region DefaultFocusableControl

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }
        #endregion DefaultFocusableControl

        #region Dispose Method
        /// <summary>
        /// Aborts each live service client and detaches this control's handlers from it, then
        /// clears and nulls the lists, bindings and named controls. Clients are aborted before they
        /// are nulled so that no pending completion can reach the torn-down controls. After this
        /// the control cannot be used again.
        /// </summary>
        public void Dispose()
        {
            if (_proxymis != null)
            {
                _proxymis.Abort();
                _proxymis.getExchangeDetailsWithBookTypeCompleted -= new EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs>(_proxymis_getExchangeDetailsWithBookTypeCompleted);
            }
            _proxymis = null;

            if (_ProxyMain != null)
            {
                _ProxyMain.Abort();
                _ProxyMain.getBranchCodeCompleted -= new EventHandler<getBranchCodeCompletedEventArgs>(_ProxyMain_getBranchCodeCompleted);
            }
            _ProxyMain = null;

            if (_proxyaddon != null)
            {
                _proxyaddon.Abort();
                _proxyaddon.getClientlisttableCompleted -= new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(_proxyaddon_getClientlisttableCompleted);
            }
            _proxyaddon = null;

            if (_proxymaster != null)
            {
                _proxymaster.Abort();
                _proxymaster.getClientBrokDetailsCompleted -= new EventHandler<getClientBrokDetailsCompletedEventArgs>(_proxymaster_getClientBrokDetailsCompleted);
                _proxymaster.getExtraChargesCodeCompleted -= new EventHandler<getExtraChargesCodeCompletedEventArgs>(_proxymaster_getExtraChargesCodeCompleted);
                _proxymaster.SaveBrokVariatnCompleted -= new EventHandler<SaveBrokVariatnCompletedEventArgs>(_proxymaster_SaveBrokVariatnCompleted);
                _proxymaster.SaveExtraVariatnCompleted -= new EventHandler<SaveExtraVariatnCompletedEventArgs>(_proxymaster_SaveExtraVariatnCompleted);
                _proxymaster.getpoductCodeCompleted -= new EventHandler<getpoductCodeCompletedEventArgs>(_proxymaster_getpoductCodeCompleted);
                _proxymaster.getBrokCodeCompleted -= new EventHandler<getBrokCodeCompletedEventArgs>(_proxymaster_getBrokCodeCompleted);
            }
            _proxymaster = null;

            // Clearing the flag that InitializeComponent checks lets the markup load again if
            // InitializeComponent is called once more.
            this._contentLoaded = false;

            _FormType = null;
            if (cmbProdCd.ItemsSource != null)
            {
                cmbProdCd.DisplayMember = cmbProdCd.ValueMember = null;
                cmbProdCd.ItemsSource = null;
                cmbProdCd.DataContext = null;
            }
            cmbProdCd = null;
            if (cmbStates.ItemsSource != null)
            {
                cmbStates.DisplayMember = null;
                cmbStates.ItemsSource = null;
                cmbStates.DataContext = null;
            }
            cmbStates = null;
            fillBrokCatgry.Clear();
            fillBrokCatgry = null;
            gselect.DataContext = null;
            gselect = null;
            ListOffset = null;

            if (gridBrokVarn.ItemsSource != null)
            {
                gridBrokVarn.Columns.Clear();
                gridBrokVarn.DataContext = null;
                gridBrokVarn.ItemsSource = null;
            }
            gridBrokVarn = null;
            if (gridextracode.ItemsSource != null)
            {
                gridextracode.Columns.Clear();
                gridextracode.DataContext = null;
                gridextracode.ItemsSource = null;
            }
            gridextracode = null;
            if (gridallcode.ItemsSource != null)
            {
                gridallcode.Columns.Clear();
                gridallcode.DataContext = null;
                gridallcode.ItemsSource = null;
            }
            gridallcode = null;

            listallBrokCd.Clear();
            listallBrokCd = null;

            listAllcmbExtracode.Clear();
            listAllcmbExtracode = null;

            listExchbktyp.Clear();
            listExchbktyp = null;

            mListContainerobj.Clear();
            mListContainerobj = null;

            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.DataContext = null;
                objUploader = null;
            }

            listOldExtracode.Clear();
            listOldExtracode = null;
            listOldSelectedBrokCd.Clear();
            listOldSelectedBrokCd = null;
            listproduct.Clear();
            listproduct = null;
            listselected.Clear();
            listselected = null;
            listSelectedBrokCd.Clear();
            listSelectedBrokCd = null;
            listStates.Clear();
            listStates = null;
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            lytStates.DataContext = null;
            lytStates = null;

            mList.Clear();
            mList = null;
            mListContainer.Clear();
            mListContainer = null;

            // Setting `param` to null clears LayoutRoot.DataContext through the property, so this
            // must run before LayoutRoot itself is nulled below.
            param = null;

            viewBrokVarn.DataContext = null;
            viewallcode.CellValueChanging -= viewallcode_CellValueChanging;
            viewBrokVarn = null;

            viewextracode.DataContext = null;
            viewextracode.CellValueChanging -= viewextracode_CellValueChanging;
            viewextracode = null;

            this.LayoutRoot.DataContext = null;
            this.DataContext = null;
            LayoutRoot = null;
            gccarryold = gccarrynew = gcextranew = gcextraold = gcturnnew = gcturnold = gcjobnew = gcjobold = null;
            gdelold = gdelnew = gcarryold = gcarrynew = gjobnew = gjobold = gselect = gturnold = gturnnew = null;
            mContainer = null;
            _Branchcode = null;
            _listFamilyMaster = null;
            _listRegion = null;
            _listSubfamily = null;
            _listZone = null;
            btnbasic = null;
            chkallSelctn = null;
            gcdelnew = gcdelold = null;
            leBranch = null;
            leFamily = null;
            leRegion = null;
            leSubFamily = null;
            leZone = null;
            lytZone = null;
            viewallcode = null;
        }
        #endregion Dispose Method
    }
}
