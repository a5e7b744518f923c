/*
 * Edits one client's brokerage code assignments in five grids spread over three tabs: jobbing and
 * extra charges on tab 0, carry-forward and delivery on tab 1, and turnover on tab 2. At startup
 * the constructor asks the master service for branch and family lookups (FillDetails). After that,
 * a client code typed in and confirmed (navCrudOK_Click) or picked in the search window
 * (gcSearch_SearchDone) goes through FetchingRecord, which asks for the current tab's tables;
 * GridData then binds the returned lists to the grids by their position in the reply. Edit locks
 * the header and loads lookup editors for the brokerage code and valid-upto columns. Changing a
 * valid-upto date appends a fresh row dated 31/12/2999, and Save flattens every grid into
 * delimited strings (Assign) for GetBrokUpdateAsync. Every request creates a new service client in
 * lowebsrv, and most completion handlers unhook themselves from that field before they use the
 * reply.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.MISReportProxy;
using DevExpress.Xpf.Grid;
using Model;
using LD.Report;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    /// <summary>
    /// Interaction logic for ClientMasterBrokerage.xaml
    /// </summary>
    public partial class ClientMasterBrokerage : BaseControl, IBaseControl
    {
        bool IsEntireCompany = true;
        bool IsEntireZone = true;
        bool IsEntireRegion = true;
        bool IsEntireBranch = true;
        int lnEntireZone = 0;
        string lcZoneFilter = string.Empty;
        int lnIgnoreFirmNumber = 0;
        string lcFirmFilter = string.Empty;
        int lnEntireRegion = 0;
        string lcRegionFilter = string.Empty;
        int lnEntireBranch = 0;
        string lcBranchFilter = string.Empty;
        /// <summary>
        /// Record number of the loaded client. It starts at 1 and is overwritten with NROWNUMBER
        /// when a fetch succeeds. Tab switches pass it back to FetchingRecord so the lazily loaded
        /// tabs ask for the same record. Dispose puts it back to 1.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// The five flags suppress the "Mark this to All?" prompt, one per grid: delivery,
        /// carry-forward, turnover, extra charges and jobbing, in that order. In this file they are
        /// only ever set to true, when the user answers Cancel, so once one is set the prompt stays
        /// off for the life of the control. Neither CancelFunc nor Dispose resets them.
        /// </summary>
        bool _CancelDelivery = false;
        bool _CancelBadla = false;
        bool _CancelTurn = false;
        bool _CancelExtra = false;
        bool _CancelJob = false;

        /// <summary>
        /// Region and branch lists read by RegionMaster_PropertyChanged and
        /// _Branchcode_PropertyChanged, which copy an item's NSelect value into the matching entry.
        /// Dispose sets both to null.
        /// </summary>
        List<GetRegionMaster> _Regioncode;
        List<GetBranchMaster> _Branchcode;

        /// <summary>
        /// Lookup lists decoded from positions 2 to 7 of a GetClientMastBrok reply, in the order
        /// family, sub-family, team leader, introducer, relationship manager, dealer. The
        /// completion handlers overwrite them on every reply that carries them.
        /// </summary>
        List<GetZonalMaster> _ZonalMaster;
        List<GetFamilyMaster> _Familycode;
        List<GetSubfamily> _SubFamilycode;
        List<GetTeamLeaderMaster> _TeamLeadercode;
        List<GetIntroducerMaster> _Introducercode;
        List<GetRelationshipMaster> _Relationshipcode;
        List<GetDealerMaster> _Dealercode;
        /// <summary>
        /// A single search window is reused for every search. Its columns are built by
        /// GridColumnGenerator. SearchDone and Closed are hooked once in the constructor, while
        /// RadioButtonChecked is hooked on each search click.
        /// </summary>
        LDSearchWindow gcSearch = new LDSearchWindow();
        /// <summary>
        /// Set to true by btnBasic_EditClick and back to false only by Dispose.
        /// tabControl_SelectionChanged pairs it with txtClientcode.IsReadOnly, which cancel and a
        /// successful save reset, to decide whether a tab switch must load lookup editors.
        /// </summary>
        bool lceditenable = false;

        /// <summary>
        /// Holds the subscribers of the PreviewKeyDown event declared below. Dispose clears it.
        /// </summary>
        PreviewKeyDownEventHandler PreviewEventHandler;
        /// <summary>
        /// Each request creates a new master service client and stores it here, replacing the
        /// previous one. Completion handlers detach through this field, and Dispose aborts the
        /// client it holds last.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient lowebsrv = null;
        MISReportsServiceClient loWebSrv1 = null;
        /// <summary>
        /// Lists that back the jobbing, extra-charge, carry-forward, delivery and turnover grids.
        /// GridData replaces them with decoded reply data, the CellValueChanged handlers append
        /// default rows to them, and CancelFunc swaps in new empty lists.
        /// </summary>
        List<getclientmasterbrok> lojobbrok = new List<getclientmasterbrok>();
        List<getclientmasterbrok> lochargesbrok = new List<getclientmasterbrok>();
        List<getclientmasterbrok> locarrybrok = new List<getclientmasterbrok>();
        List<getclientmasterbrok> lodelbrok = new List<getclientmasterbrok>();
        List<getclientmasterbrok> loturnbrok = new List<getclientmasterbrok>();
        /// <summary>
        /// Table key sent with the last GetClientMastBrok request. FetchingRecord sets it from
        /// GetTableName, and FillDetails sets it to "Lookup". GridData splits it on '~' to decide
        /// which grids to bind.
        /// </summary>
        string TableName = string.Empty;
        /// <summary>
        /// Optional row passed to the constructor. When set, the control fetches that client at
        /// once, GridData switches into edit state after every bind, and the charge-code reply
        /// focuses the extra-charge row whose exchange and book type match it.
        /// </summary>
        ModMarginMoneySC ClientRow = null;
        AppControls.SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Set to true by navCrudOK_Click. lowebsrv_GetClientMastBrokCompleted2 reads it to decide
        /// whether an empty reply shows the "Branch Code not Found" message.
        /// </summary>
        bool loClientCodeCheck = false;
        /// <summary>
        /// Addon service client used only to log the search click. Its completion handler just
        /// unhooks itself.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        public delegate void PreviewKeyDownEventHandler(object sender, KeyEventArgs e);

        /// <summary>
        /// Declared with 'new', so it hides the inherited PreviewKeyDown. Handlers added here go
        /// into PreviewEventHandler, not onto the base control's routed event.
        /// </summary>
        public new event PreviewKeyDownEventHandler PreviewKeyDown
        {
            add { PreviewEventHandler += value; }
            remove { PreviewEventHandler -= value; }
        }

        /// <summary>
        /// The order matters. InitializeComponent must run before any named control is touched.
        /// Grid columns are generated before any data can arrive. FillDetails starts the async
        /// lookup load. When a ClientRow is supplied, the client code is filled in and the OK
        /// handler runs straight away, without a click.
        /// </summary>
        public ClientMasterBrokerage(ModMarginMoneySC ClientRow = null)
        {
            try
            {
                AllowMultipleInstance = false;
                InitializeComponent();
                this.ClientRow = ClientRow;
                ShortCutBind();
                // The search window's result and close events are hooked once here. Dispose
                // removes them.
                gcSearch.SearchDone += gcSearch_SearchDone;
                tabControl.SelectionChanged += tabControl_SelectionChanged;
                gcSearch.Closed += new EventHandler(gcSearch_Closed);
                GridColumnGenerator();
                gcSearch.Title = "Account Search";

                // The header boxes for code, name and terminal are never typed into. Fetch replies
                // and the search result fill them.
                txtclname.IsEnabled = false;
                txtcode.IsEnabled = false;
                txtterminal.IsEnabled = false;
                // Requests the "Lookup" table with "Normal" passed in the client-code position.
                // The reply goes to lowebsrv_GetClientMastBrokCompleted1, which fills the branch
                // and family combos.
                FillDetails("Normal");

                CrudNavigation();
                // The CellValueChanged handlers are first attached here. Later code removes and
                // re-adds them (the -= then += pairs), so each grid keeps exactly one subscription
                // however often edit mode is entered.
                grVwjobbingbrok.CellValueChanged += grVwjobbingbrok_CellValueChanged;
                grVwBrokII.CellValueChanged += grVwBrokII_CellValueChanged;
                grVwDelbrok.CellValueChanged += grVwDelbrok_CellValueChanged;
                grVwTurnbrok.CellValueChanged += grVwTurnbrok_CellValueChanged;

                // Direct-open mode for a given client. The fetch starts here, and GridData later
                // calls btnBasic_EditClick itself, which is why the edit and search buttons are
                // hidden below.
                if (ClientRow != null)
                {
                    txtClientcode.Text = ClientRow.CCLIENTCODE.Trim();
                    navCrudOK_Click(null, null);

                    // One chained assignment collapses the pager, the basic detail layouts, the
                    // jobbing grid and the carry-forward and turnover tabs. In this mode the
                    // extra-charge and delivery grids remain visible.
                    myPager.Visibility = lyBasicDet.Visibility = lyBrokClDet.Visibility = grJobbing.Visibility = TabCarryBrok.Visibility 
                        = TabTurnBrok.Visibility = Visibility.Collapsed;

                    crud.ShowEdit = crud.ShowSearch = false;
                }
            }
            catch (Exception Ex)
            {
                // Any failure during construction is only logged. The control is still created,
                // possibly half wired.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches every handler this control added to its grids, menus, search window and service
        /// client, then drops its references so the control and its children can be collected. The
        /// handlers have to be removed before the fields are set to null, because the -= needs the
        /// live controls. Removing a handler that was never added is harmless in C#.
        /// </summary>
        public void Dispose()
        {
            cbcBranchCode.SelectedIndexChanged -= new RoutedEventHandler(cbcBranchCode_SelectedIndexChanged);
            cbcFamily.SelectedIndexChanged -= new RoutedEventHandler(cbcFamily_SelectedIndexChanged);
            txtClientcode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.txtClientcode_LostFocus);
            grVwCarryBrok.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwCarryBrok_CellValueChanging);
            deleteRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
            deleteTurnRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteTurnRowItem_ItemClick);
            deleteDelRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteDelRowItem_ItemClick);
            deleteCarryRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteCarryRowItem_ItemClick);
            deleteBrokIIRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteBrokIIRowItem_ItemClick);
            grConBrokII.PreviewKeyDown -= new KeyEventHandler(this.grConBrokII_PreviewKeyDown);
            grConCarryBrok.PreviewKeyDown -= new KeyEventHandler(this.grConCarryBrok_PreviewKeyDown);
            grConDelBrok.PreviewKeyDown -= new KeyEventHandler(this.grConDelBrok_PreviewKeyDown);
            grConTurnBrok.PreviewKeyDown -= new KeyEventHandler(this.grConTurnBrok_PreviewKeyDown);
            grConJobBrok.PreviewKeyDown -= new KeyEventHandler(this.grConJobBrok_PreviewKeyDown);
            grVwBrokII.CellValueChanged  -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwBrokII_CellValueChanged);
            grVwjobbingbrok.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwjobbingbrok_CellValueChanged);
            grVwjobbingbrok.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(grVwjobbingbrok_ShowingEditor);
            grVwCarryBrok.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwCarryBrok_CellValueChanged);
            grVwDelbrok.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwDelbrok_CellValueChanged);
            grVwTurnbrok.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwTurnbrok_CellValueChanged);
            tabControl.SelectionChanged -= tabControl_SelectionChanged;
            grVwBrokII.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwBrokII_RowDoubleClick);
            grVwCarryBrok.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwCarryBrok_RowDoubleClick);
            grVwDelbrok.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwDelbrok_RowDoubleClick);
            grVwjobbingbrok.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwjobbingbrok_RowDoubleClick);
            grVwTurnbrok.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwTurnbrok_RowDoubleClick);
            grVwBrokII.ShowGridMenu -= new DevExpress.Xpf.Grid.GridMenuEventHandler(this.grVwBrokII_ShowGridMenu);
            grVwCarryBrok.ShowGridMenu -= new DevExpress.Xpf.Grid.GridMenuEventHandler(this.grVwCarryBrok_ShowGridMenu);
            grVwDelbrok.ShowGridMenu -= new DevExpress.Xpf.Grid.GridMenuEventHandler(this.grVwDelbrok_ShowGridMenu);
            grVwjobbingbrok.ShowGridMenu -= new DevExpress.Xpf.Grid.GridMenuEventHandler(this.grVwjobbingbrok_ShowGridMenu);
            grVwTurnbrok.ShowGridMenu -= new DevExpress.Xpf.Grid.GridMenuEventHandler(this.grVwTurnbrok_ShowGridMenu);
            grVwjobbingbrok.FocusedColumnChanged -= new DevExpress.Xpf.Grid.FocusedColumnChangedEventHandler(this.grVwjobbingbrok_FocusedColumnChanged);
            grVwBrokII.FocusedColumnChanged -= new DevExpress.Xpf.Grid.FocusedColumnChangedEventHandler(this.grVwBrokII_FocusedColumnChanged);
            grVwDelbrok.FocusedColumnChanged -= new DevExpress.Xpf.Grid.FocusedColumnChangedEventHandler(this.grVwDelbrok_FocusedColumnChanged);
            grVwTurnbrok.FocusedColumnChanged -= new DevExpress.Xpf.Grid.FocusedColumnChangedEventHandler(this.grVwTurnbrok_FocusedColumnChanged);

            // Grid, view and tab references are cleared only after all their event handlers have
            // been removed above.
            grBrokII = null;
            grCarryBrok = null;
            grConBrokII = null;
            grConCarryBrok = null;
            grConDelBrok = null;
            grConJobBrok = null;
            grConTurnBrok = null;
            grDelBrok = null;
            grVwBrokII = null;
            grVwCarryBrok = null;
            grVwDelbrok = null;
            grVwTurnbrok = null;
            grJobbing = null;
            grTurnBrok = null;
            grVwjobbingbrok = null;
            gcSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            gcSearch.Closed -= new System.EventHandler(gcSearch_Closed);
            gcSearch.RadioButtonChecked -= new System.EventHandler(gc_RadioButtonChecked);
            PreviewEventHandler = null;
            // The service client is aborted first and then stripped of every completion handler
            // the file defines, so a reply still in flight cannot reach a disposed control.
            if (lowebsrv != null)
            {
                // Abort tears down a WCF proxy at once, without a graceful close, so any call
                // still pending is dropped.
                lowebsrv.Abort();
                lowebsrv.GetBrokMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetBrokMasterCompletedEventArgs>(lowebsrv_GetBrokMasterCompleted);
                lowebsrv.GetChargeCodeMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetChargeCodeMasterCompletedEventArgs>(lowebsrv_GetChargeCodeMasterCompleted);
                lowebsrv.GetClientMastBrokCompleted -= new EventHandler<FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs>(lowebsrv_GetClientMastBrokCompleted);
                lowebsrv.GetClientMastBrokCompleted -= new EventHandler<FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs>(lowebsrv_GetClientMastBrokCompleted1);
                lowebsrv.GetClientMastBrokCompleted -= new EventHandler<FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs>(lowebsrv_GetClientMastBrokCompleted2);
                lowebsrv.GetClientMastBrokCompleted -= new EventHandler<FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs>(lowebsrv_GetClientMastBrokCompleted3);
                lowebsrv.GetBrokUpdateCompleted -= new EventHandler<FenraTo.MasterProxy.GetBrokUpdateCompletedEventArgs>(lowebsrv_GetBrokUpdateCompleted);
                lowebsrv = null;

            }

            LayoutRoot = null;
            navCrudOK = null;
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            prgrBar = null;
            TabCarryBrok = null;
            TabTurnBrok = null;
            TabJobbingBrok = null;
            tabControl = null;
            txtBranchName = null;
            txtClientcode = null;
            txtclname = null;
            txtFamilyName = null;
            txtterminal = null;
            cbcBranchCode.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcFamily.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);

            lojobbrok = null;
            loWebSrv1 = null;
            locarrybrok = null;
            loturnbrok = null;
            lochargesbrok = null;
            lodelbrok = null;

            // Scalars go back to their field-initializer values, and the filter and state strings,
            // including CurrCRUDState, become null. The FocusedColumnChanged handlers test
            // CurrCRUDState for null and do nothing after this point.
            IsEntireCompany = IsEntireZone = IsEntireRegion = IsEntireBranch = true;
            lnEntireZone = lnIgnoreFirmNumber = lnEntireRegion = lnEntireBranch = 0;
            lcZoneFilter = lcFirmFilter = lcRegionFilter = lcBranchFilter = CurrCRUDState = lcBranchFilter = lcRegionFilter = lcFirmFilter = lcZoneFilter = null;
            ln_RecNo = 1;
            _Regioncode = null; _Branchcode = null;
            _ZonalMaster = null; _Familycode = null; _SubFamilycode = null; _TeamLeadercode = null; _Introducercode = null; _Relationshipcode = null; _Dealercode = null;
            gcSearch = null;
            lceditenable = false;
            myPager = null;
            txtcode = null;
            cbcBranchCode = null;
            cbcFamily = null;
            lochargesbrok = null;
            crud = null;
            lytBtns = null;
            ClientRow = null;
            grdColumnGenerate = null;
            // Clearing DataContext releases any bindings that still point at data objects.
            this.DataContext = null;

        }

        DevExpress.Xpf.Core.DXWindow dxWindow = null;

        /// <summary>
        /// Connects the crud toolbar's delegates to this control's handlers. Each delegate returns
        /// true as soon as its handler has run or started its async request.
        /// </summary>
        private void CrudNavigation()
        {
            _CurrCRUDControl = crud;
           // Edit sets CurrCRUDState to "Updated" before entering edit mode. Assign later sends
           // its first letter "U" as the user action, and the save message reads "Record Updated
           // Successfully".
           crud.EditFunc=()=> 
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);
                return true;
            };
            crud.SearchFunc=() =>
            {
                btnBasic_SearchClick(null, null);
                return true;

            };
            // Save returns true as soon as the update request has been sent. Success or failure is
            // handled later in lowebsrv_GetBrokUpdateCompleted.
            crud.SaveFunc= () =>
            {
                btnBasic_SaveClick(null, null);
                return true;
            };
            // Cancel returns the screen to the client-code entry state. It clears the header and
            // combos, unbinds all five grids, replaces the backing lists, removes the lookup
            // editors and reopens the client-code box. It leaves lceditenable and the _Cancel
            // flags unchanged.
            crud.CancelFunc=() =>
            {
                IsLoading = false;
                
                txtclname.IsReadOnly = true;
                txtcode.IsReadOnly = true;
                txtterminal.IsReadOnly = true;
                
                
                txtClientcode.Text = string.Empty;
                cbcBranchCode.Text = string.Empty;
                txtBranchName.Text = string.Empty;
                cbcFamily.Text = string.Empty;
                txtFamilyName.Text = string.Empty;
                cbcSubGroup.Text = string.Empty;
                txtSubGroup.Text = string.Empty;

                // Lets the crud control leave its transaction state before the grids are emptied.
                crud.CancelTransaction();
                grConBrokII.ItemsSource = null;
                grConJobBrok.ItemsSource = null;
                grConDelBrok.ItemsSource = null;
                grConTurnBrok.ItemsSource = null;
                grConCarryBrok.ItemsSource = null;

                // New empty lists are created rather than cleared, so rows appended by later edits
                // never mix with lists still referenced by the old client's data.
                lojobbrok = new List<getclientmasterbrok>();
                lochargesbrok = new List<getclientmasterbrok>();
                locarrybrok = new List<getclientmasterbrok>();
                lodelbrok = new List<getclientmasterbrok>();
                loturnbrok = new List<getclientmasterbrok>();

                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                // Focus is queued on the dispatcher so it runs after the current UI work finishes.
                // A direct Focus() call at this point can be undone by the toolbar taking focus
                // back.
                this.Dispatcher.BeginInvoke(() => { txtClientcode.Focus(); });
                // Takes away the lookup and date editors from the brokerage code and valid-upto
                // columns, so the grids stay read-only until the next Edit.
                TabGridDisable();
                return true;
            };
            // The Info button only raises the base control's shortcut-key display flag.
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;

            };


        }
        private void InfoClick()
        {

            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Fills the shortcut help grid. Each row gives the action name, its key, a description
        /// and, for Edit alone, a fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> _refList = new List<tbllds>();
            _refList.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "EXGROUPEDIT" });
            _refList.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            _refList.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            _refList.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            _refList.Add(new tbllds() { STr1 = "Delete", STr2 = "Delete", STr3 = "Delete Row" });
            ShortcutKeyInfo.FillGrid(_refList, true);
        }
        /// <summary>
        /// Defines the columns of the five brokerage grids and of the search window's grid. Each
        /// definition is a set of parallel pipe-separated strings in which position n describes
        /// column n. For example, the first BrokII column is header "Exchange", field EXCHBROKII,
        /// width 80, type C, visible Y, filter Y. Type D marks the valid-upto date column. It runs
        /// in the constructor and again on every search click.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Only the search window's columns are cleared before regeneration.
                gcSearch.Columns.Clear();
                grdColumnGenerate = new AppControls.SearchBox();
                string columnheader = string.Empty;
                string columnfieldname = string.Empty;
                string columnwidth = string.Empty;
                string columntype = string.Empty;
                string columnvisible = string.Empty;
                string columnfilter = string.Empty;

                //Client Master BrokerageII 
                columnheader = "Exchange|Book Type|Charge Code|Valid Upto|Product Description";
                // These field names must match the properties read later by the cell-change,
                // delete and Assign code. BrokII valid-upto is the fourth column, index 3, which
                // TabGridDisable and the charge-code handler address by position.
                columnfieldname = "EXCHBROKII|BOOKBROKII|BROKCDBROKII|VALIDUPBROKII|PRODDESCBROKII";
                columnwidth = "80|120|120|100|200";
                columntype = "C|C|C|D|C";
                columnvisible = "Y|Y|Y|Y|Y|Y";
                columnfilter = "Y|N|N|N|N|N";

                grdColumnGenerate.Generate(columnheader, columnfieldname, columnvisible, columnwidth, columntype, columnfilter, grConBrokII,
                "", false, "", "");


                //Client Master CarryForward Brokerge
                columnheader = "Exchange|Book Type|Days Carry Brok.|Brok. Code|Valid Upto|Product Description";
                // The carry-forward grid has an extra DAYSCARRYBROK column, hidden and 40 wide, at
                // index 2. Its brokerage code and valid-upto columns therefore sit at indices 3
                // and 4, where the other grids use 2 and 3.
                columnfieldname = "EXCHCARRYBROK|BOOKCARRYBROK|DAYSCARRYBROK|BROKCARRYBROK|VALIDUPCARRYBROK|PRODDESCCARRYBROK";
                columnwidth = "80|120|40|120|100|200";
                columntype = "C|C|C|C|D|C";
                columnvisible = "Y|Y|N|Y|Y|Y";
                columnfilter = "Y|N|N|N|N|N";

                grdColumnGenerate.Generate(columnheader, columnfieldname, columnvisible, columnwidth, columntype, columnfilter, grConCarryBrok,
                "", false, "", "");


                //Client Master JobbingBrokerege
                columnheader = "Exchange|Book Type|Brok. Code|Valid Upto|Product Description";
                columnfieldname = "EXCHJOBBROK|BOOKJOBBROK|BROKCDJOBBROK|VALIDUPJOBBROK|PRODDESCJOBBROK";
                columnwidth = "80|120|120|100|200";
                columntype = "C|C|C|D|C";
                columnvisible = "Y|Y|Y|Y|Y|Y";
                columnfilter = "Y|N|N|N|N|N";

                grdColumnGenerate.Generate(columnheader, columnfieldname, columnvisible, columnwidth, columntype, columnfilter, grConJobBrok,
                "", false, "", "");

                //Client Master DeliveryBrokerege
                columnheader = "Exchange|Book Type|Brok. Code|Valid Upto|Product Description";
                columnfieldname = "EXCHDELBROK|BOOKDELBROK|BROKCDDELBROK|VALIDUPDELBROK|PRODDESCDELBROK";
                columnwidth = "80|120|120|100|200";
                columntype = "C|C|C|D|C";
                columnvisible = "Y|Y|Y|Y|Y|Y";
                columnfilter = "Y|N|N|N|N|N";

                grdColumnGenerate.Generate(columnheader, columnfieldname, columnvisible, columnwidth, columntype, columnfilter, grConDelBrok,
                "", false, "", "");

                //Client Master Turnover
                columnheader = "Exchange|Book Type|Brok. Code|Valid Upto|Product Description";
                columnfieldname = "EXCHTURNBROK|BOOKTURNBROK|BROKCDTURNBROK|VALIDUPTURNBROK|PRODDESCTURNBROK";
                columnwidth = "80|120|120|100|200";
                columntype = "C|C|C|D|C";
                columnvisible = "Y|Y|Y|Y|Y|Y";
                columnfilter = "Y|N|N|N|N|N";

                grdColumnGenerate.Generate(columnheader, columnfieldname, columnvisible, columnwidth, columntype, columnfilter, grConTurnBrok,
                "", false, "", "");
                //Client Master search Column
                columnheader = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                // OOWNCODE is the field gcSearch_SearchDone reads from the focused row to load the
                // chosen client, so it must stay in this list.
                columnfieldname = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                columnwidth = "120|250|120|120|100|100|100|100";
                columntype = "C|C|C|C|C|C|C|C";
                columnvisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                columnfilter = "Y|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(columnheader, columnfieldname, columnvisible, columnwidth, columntype, columnfilter, gcSearch.GridControl,
                "", false, "", "");
            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Maps the selected tab to the table key sent to GetClientMastBrok. Tab 0 gives
        /// "ClientJob~clientextra", which loads both tab-0 grids, tab 1 gives
        /// "clientbad~clientdel", and tab 2 gives "clientturn". Any other index returns null.
        /// GridData splits the key on '~' and binds one grid per part.
        /// </summary>
        String GetTableName()
        {
            string TableName = string.Empty;

            if (tabControl.SelectedIndex == 0) //Job Related
            {
                TableName = "ClientJob~clientextra";
                return TableName;
            }
            else if (tabControl.SelectedIndex == 1) //Delivery Related 
            {
                TableName = "clientbad~clientdel";
                return TableName;
            }
            else if (tabControl.SelectedIndex == 2) //Turnover Related
            {
                TableName = "clientturn";
                return TableName;
            }
            return null;
        }
        /// <summary>
        /// Maps the selected tab to the lookup master key for GetBrokMasterAsync. Tab 0 gives
        /// "brokmast", tab 1 gives "tblcarryfwdbrokmaster~delivery", tab 2 gives "turnmast", and
        /// any other index gives null. lowebsrv_GetBrokMasterCompleted reads the reply at positions
        /// that match this choice.
        /// </summary>
        String GetLookupEditMast()
        {
            string TableName = string.Empty;

            if (tabControl.SelectedIndex == 0) //Job Related
                return "brokmast";
            else if (tabControl.SelectedIndex == 1) //Delivery Related 
            {
                TableName = "tblcarryfwdbrokmaster~delivery";
                return TableName;
            }
            else if (tabControl.SelectedIndex == 2) //Turnover Related
            {
                TableName = "turnmast";
                return TableName;
            }
            return null;
        }

        /// <summary>
        /// Client code taken from the focused row of the search window. It is copied into
        /// txtClientcode before fetching.
        /// </summary>
        private string SelectRecord = string.Empty;
        /// <summary>
        /// Empty until Edit sets it to "Updated", and null after Dispose. Assign takes its first
        /// character for the user action, so with the empty string Substring throws, and Assign's
        /// catch shows the message and returns null.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Starts the async fetch of one client's brokerage rows for the tables that belong to the
        /// current tab. The tab must therefore be selected before this call, and navCrudOK_Click
        /// and the search path select tab 0 first. The reply is handled by
        /// lowebsrv_GetClientMastBrokCompleted.
        /// </summary>
        public void FetchingRecord(int? nRecordNo, string cclientcode, string brcode, string familycode)
        {
            try
            {
                IsLoading = true;
                // Stored in the field so the completion handler later binds the grids against the
                // same key that was requested.
                TableName = GetTableName();
                lowebsrv = ServiceFactory.CreateMasterClient();
                lowebsrv.GetClientMastBrokCompleted += new EventHandler<FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs>(lowebsrv_GetClientMastBrokCompleted);
                // nRecordNo is null for a fresh lookup and ln_RecNo on tab switches. brcode and
                // familycode come from the combos, or are empty when the client was picked in the
                // search window.
                lowebsrv.GetClientMastBrokAsync(nRecordNo, false, cclientcode, TableName, brcode, familycode);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles a GetClientMastBrok reply that carries at least eight lists: client header at 0,
        /// jobbing at 1, and lookup lists at 2 to 7. It fills the header, binds the grids through
        /// GridData and keeps the lookup lists. It attaches the RowDoubleClick handlers whether or
        /// not the reply decoded.
        /// </summary>
        private void lowebsrv_GetClientMastBrokCompleted3(object sender, FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs e1)
        {
            List<ListContainer> _ClientMasterList = null;

            if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute<List<ListContainer>>(e1.Result, out _ClientMasterList, true))
            {
                IsLoading = false;
                Helper.RoleButton(crud, e1.RoleButton);
                
                // Positions 0 and 1 are the client header rows and the jobbing rows. Only the
                // first header row is shown.
                List<getclientmasterbrok> oClientList = DeCompressor.Execute<List<getclientmasterbrok>>(_ClientMasterList[0].ListItem);
                List<getclientmasterbrok> oClientListBrok = DeCompressor.Execute<List<getclientmasterbrok>>(_ClientMasterList[1].ListItem);


                if (oClientList.Count > 0)
                {
                    txtcode.Text = oClientList.FirstOrDefault().CLIENTCODE;
                    txtclname.Text = oClientList.FirstOrDefault().CLIENTNAME;
                    txtterminal.Text = oClientList.FirstOrDefault().CTERMINAL;
                    
                }

                // GridData also reads positions 9 to 12, so the container has to be that long
                // whenever the table key asks for those grids.
                if (_ClientMasterList.Count > 0)
                    GridData(TableName, _ClientMasterList);


                // The six lookup lists are decoded from fixed positions, 2 to 7, in the same
                // layout as the other reply handlers.
                _Familycode = DeCompressor.Execute<List<GetFamilyMaster>>(_ClientMasterList[2].ListItem);
                _SubFamilycode = DeCompressor.Execute<List<GetSubfamily>>(_ClientMasterList[3].ListItem);
                _TeamLeadercode = DeCompressor.Execute<List<GetTeamLeaderMaster>>(_ClientMasterList[4].ListItem);
                _Introducercode = DeCompressor.Execute<List<GetIntroducerMaster>>(_ClientMasterList[5].ListItem);
                _Relationshipcode = DeCompressor.Execute<List<GetRelationshipMaster>>(_ClientMasterList[6].ListItem);
                _Dealercode = DeCompressor.Execute<List<GetDealerMaster>>(_ClientMasterList[7].ListItem);

                this.IsLoading = false;
              

            }
           
            // Double-click handlers are added here without being removed first.
            grVwjobbingbrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwjobbingbrok_RowDoubleClick);
            grVwCarryBrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwCarryBrok_RowDoubleClick);
            grVwDelbrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwDelbrok_RowDoubleClick);
            grVwTurnbrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwTurnbrok_RowDoubleClick);
            grVwBrokII.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwBrokII_RowDoubleClick);
        }
        /// <summary>
        /// Handles a GetClientMastBrok reply like the one above. A non-empty reply clears the
        /// client-code box. An empty reply shows "Branch Code not Found" only after navCrudOK_Click
        /// has set loClientCodeCheck.
        /// </summary>
        private void lowebsrv_GetClientMastBrokCompleted2(object sender, FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs e1)
        {
            List<ListContainer> _ClientMasterList = null;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute<List<ListContainer>>(e1.Result, out _ClientMasterList, true))
            {
                IsLoading = false;
                Helper.RoleButton(crud, e1.RoleButton);
                // The else-if branch below only ever sees Count == 0, since this branch takes any
                // positive count.
                if (_ClientMasterList.Count > 0)
                {
                    txtClientcode.Text = string.Empty;
                }
                else if (_ClientMasterList.Count == 0)
                {
                    if (loClientCodeCheck)
                        MessageHelper.Show("Branch Code not Found ", "Message Box", txtClientcode);
                }
                List<getclientmasterbrok> oClientList = DeCompressor.Execute<List<getclientmasterbrok>>(_ClientMasterList[0].ListItem);


                if (oClientList.Count > 0)
                {
                    txtcode.Text = oClientList.FirstOrDefault().CLIENTCODE;
                    txtclname.Text = oClientList.FirstOrDefault().CLIENTNAME;
                    txtterminal.Text = oClientList.FirstOrDefault().CTERMINAL;
                    
                }

                if (_ClientMasterList.Count > 0)
                    GridData(TableName, _ClientMasterList);

                _Familycode = DeCompressor.Execute<List<GetFamilyMaster>>(_ClientMasterList[2].ListItem);
                _SubFamilycode = DeCompressor.Execute<List<GetSubfamily>>(_ClientMasterList[3].ListItem);
                _TeamLeadercode = DeCompressor.Execute<List<GetTeamLeaderMaster>>(_ClientMasterList[4].ListItem);
                _Introducercode = DeCompressor.Execute<List<GetIntroducerMaster>>(_ClientMasterList[5].ListItem);
                _Relationshipcode = DeCompressor.Execute<List<GetRelationshipMaster>>(_ClientMasterList[6].ListItem);
                _Dealercode = DeCompressor.Execute<List<GetDealerMaster>>(_ClientMasterList[7].ListItem);

            }
            grVwjobbingbrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwjobbingbrok_RowDoubleClick);
            grVwCarryBrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwCarryBrok_RowDoubleClick);
            grVwDelbrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwDelbrok_RowDoubleClick);
            grVwTurnbrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwTurnbrok_RowDoubleClick);
            grVwBrokII.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwBrokII_RowDoubleClick);
        }

        /// <summary>
        /// Handles the "Lookup" reply requested by FillDetails. It detaches itself first, then
        /// keeps the family and sub-family lists and fills the branch and family combos from
        /// positions 13 and 14. It never calls GridData, because this request carries no client
        /// rows.
        /// </summary>
        private void lowebsrv_GetClientMastBrokCompleted1(object sender, FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs e)
        {
            List<ListContainer> _ClientMasterList = null;
            this.IsLoading = false;
            // Removed before the reply is processed, so later replies on the same client cannot
            // run this handler again.
            lowebsrv.GetClientMastBrokCompleted -= new EventHandler<FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs>(this.lowebsrv_GetClientMastBrokCompleted1);

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _ClientMasterList, true))
            {
                Helper.RoleButton(crud, e.RoleButton);
                _Familycode = DeCompressor.Execute<List<GetFamilyMaster>>(_ClientMasterList[2].ListItem);
                _SubFamilycode = DeCompressor.Execute<List<GetSubfamily>>(_ClientMasterList[3].ListItem);
                // The branch list comes from position 13 of the container, which this handler
                // assumes is at least 15 lists long.
                List<ClientBranchMasterSC> Branchvalue = DeCompressor.Execute<List<ClientBranchMasterSC>>(_ClientMasterList[13].ListItem);
                // A blank branch entry lets the user clear the branch filter. Sorting by
                // Branchcode places a single space ahead of codes that begin with letters or
                // digits.
                if (Branchvalue != null) Branchvalue.Add(new ClientBranchMasterSC { Branchcode = " ", Branchname = " " });
                cbcBranchCode.ItemsSource = Branchvalue.OrderBy(i => i.Branchcode);

                List<ClientFamilyMasterSC> Familyvalue = DeCompressor.Execute<List<ClientFamilyMasterSC>>(_ClientMasterList[14].ListItem);
                // The family combo gets no blank entry, unlike the branch combo.
                cbcFamily.ItemsSource = Familyvalue.OrderBy(i => i.Familycode);

            }
            grVwjobbingbrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(grVwjobbingbrok_RowDoubleClick);
            grVwCarryBrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(grVwCarryBrok_RowDoubleClick);
            grVwDelbrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(grVwDelbrok_RowDoubleClick);
            grVwTurnbrok.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(grVwTurnbrok_RowDoubleClick);
            grVwBrokII.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwBrokII_RowDoubleClick);
        }

        /// <summary>
        /// Main reply to FetchingRecord. The header comes from position 0. When at least one client
        /// row comes back, it records the row number and binds the grids. Otherwise it reports that
        /// the client code does not exist and leaves the grids unbound.
        /// </summary>
        private void lowebsrv_GetClientMastBrokCompleted(object sender, FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs e)
        {
            List<ListContainer> _ClientMasterList = null;
            // Detached through the field, which at this point holds the client created by the
            // latest FetchingRecord call.
            lowebsrv.GetClientMastBrokCompleted -= new EventHandler<FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs>(this.lowebsrv_GetClientMastBrokCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _ClientMasterList, true))
            {
                List<getclientmasterbrok> oClientList = DeCompressor.Execute<List<getclientmasterbrok>>(_ClientMasterList[0].ListItem);
                this.IsLoading = false;
                // An empty header list means no client matched, so GridData is skipped and
                // ln_RecNo keeps its previous value.
                if (oClientList.Count > 0)
                {
                    txtcode.Text = oClientList.FirstOrDefault().CLIENTCODE;
                    txtclname.Text = oClientList.FirstOrDefault().CLIENTNAME;
                    txtterminal.Text = oClientList.FirstOrDefault().CTERMINAL;
                    // Remembered so that a later tab switch re-fetches this same record with
                    // ln_RecNo.
                    ln_RecNo = oClientList.FirstOrDefault().NROWNUMBER;
                    GridData(TableName, _ClientMasterList);
                }
                else
                {
                    // The message box is tied to the client-code box. Passing txtClientcode
                    // presumably returns focus to it.
                    MessageHelper.Show("Client code does not exist", "Message Box", txtClientcode);
                }
            }
            else
            {
                this.IsLoading = false;
            }
        }

        /// <summary>
        /// Binds grids from a reply container according to the table key. Fixed positions: 1
        /// jobbing, 9 extra charges, 10 carry-forward, 11 delivery, 12 turnover. For example,
        /// "ClientJob~clientextra" splits into two parts, so jobbing is bound from position 1 and
        /// extra charges from position 9. Each bound list also replaces the matching field, which
        /// the cell-change handlers append to.
        /// </summary>
        private void GridData(String TableName, List<ListContainer> mClibrok)
        {
            // A key without '~', such as "clientturn", splits into a one-element array, so the
            // loop below runs once and matches none of its names.
            string[] TableSpliter = TableName.Split('~');

            // Turnover is handled before the loop. It only clears the loading flag when at least
            // one row came back.
            if (TableName == "clientturn")
            {
                loturnbrok = DeCompressor.Execute<List<getclientmasterbrok>>(mClibrok[12].ListItem);
                grConTurnBrok.ItemsSource = loturnbrok;
                if (loturnbrok.Count > 0) this.IsLoading = false;
            }
            // !(i > Count - 1) is the same as i < Count. It walks every part of the split key in
            // order.
            for (int i = 0; !(i > TableSpliter.Count() - 1); i++)
            {
                if (TableSpliter.GetValue(i).ToString() == "ClientJob")
                {

                    lojobbrok = DeCompressor.Execute<List<getclientmasterbrok>>(mClibrok[1].ListItem);
                    grConJobBrok.ItemsSource = lojobbrok;
                    this.IsLoading = false;
                }


                else if (TableSpliter.GetValue(i).ToString() == "clientextra")
                {
                    lochargesbrok = DeCompressor.Execute<List<getclientmasterbrok>>(mClibrok[9].ListItem);
                    grConBrokII.ItemsSource = lochargesbrok;
                    this.IsLoading = false;
                }

                else if (TableSpliter.GetValue(i).ToString() == "clientbad")
                {
                    locarrybrok = DeCompressor.Execute<List<getclientmasterbrok>>(mClibrok[10].ListItem);
                    grConCarryBrok.ItemsSource = locarrybrok;
                    this.IsLoading = false;

                }
                else if (TableSpliter.GetValue(i).ToString() == "clientdel")
                {
                    lodelbrok = DeCompressor.Execute<List<getclientmasterbrok>>(mClibrok[11].ListItem);
                    grConDelBrok.ItemsSource = lodelbrok;
                    this.IsLoading = false;  

                }
            }
            // In direct-open mode, every bind puts the control back into edit state, so lookup
            // editors load for whichever tab was just filled.
            if (ClientRow != null)
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);
            }
            
        }

        /// <summary>
        /// Starts the async request for the branch and family lookups. cCalledFor goes in the
        /// client-code position, and the reply is handled by lowebsrv_GetClientMastBrokCompleted1.
        /// </summary>
        public void FillDetails(string cCalledFor)
        {
            try
            {
                lowebsrv = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                TableName = "Lookup";
                lowebsrv.GetClientMastBrokCompleted += new EventHandler<FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs>(lowebsrv_GetClientMastBrokCompleted1);
                lowebsrv.GetClientMastBrokAsync(null, false, cCalledFor, TableName, string.Empty, string.Empty);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the selected branch's name next to the combo. When the selection is not a
        /// ClientBranchMasterSC, for example after it is cleared, the name box keeps its previous
        /// text.
        /// </summary>
        private void cbcBranchCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            bool isRegion = false;
            string areaTable = GetTableName();
            string branchcode = cbcBranchCode.Text;
            ClientBranchMasterSC itmBranchMast = cbcBranchCode.SelectedItem as ClientBranchMasterSC;
            if (itmBranchMast != null)
                txtBranchName.Text = itmBranchMast.Branchname;
        }

        /// <summary>
        /// Runs when the family selection changes. It copies the branch combo's current selected
        /// name into txtBranchName, the same way the branch handler does.
        /// </summary>
        private void cbcFamily_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            bool isRegion = false;
            string areaTable = GetTableName();
            string branchcode = cbcFamily.Text;
            ClientBranchMasterSC itmBranchMast = cbcBranchCode.SelectedItem as ClientBranchMasterSC;
            if (itmBranchMast != null)
                txtBranchName.Text = itmBranchMast.Branchname;
        }

        /// <summary>
        /// Handles a ClientMasterInfo reply. With more than one list in the container, it fills the
        /// branch combo from position 1, with a blank entry added, and the family combo from
        /// position 2.
        /// </summary>
        private void lowebsrv_ClientMasterInfoCompleted(object sender, FenraTo.MasterProxy.ClientMasterInfoCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                List<ListContainer> _InfoContainer = null;

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _InfoContainer, false))
                {
                    // The branch list is read at position 1 and the family list at position 2.
                    // Both are sorted by code before binding.
                    if (_InfoContainer.Count > 1)
                    {
                        List<ClientBranchMasterSC> Branchvalue = DeCompressor.Execute<List<ClientBranchMasterSC>>(_InfoContainer[1].ListItem);
                        if (Branchvalue != null) Branchvalue.Add(new ClientBranchMasterSC { Branchcode = " ", Branchname = " " });
                        cbcBranchCode.ItemsSource = Branchvalue.OrderBy(i => i.Branchcode);

                        List<ClientFamilyMasterSC> Familyvalue = DeCompressor.Execute<List<ClientFamilyMasterSC>>(_InfoContainer[2].ListItem);
                        cbcFamily.ItemsSource = Familyvalue.OrderBy(i => i.Familycode);
                    }
                }
            }
        }
        /// <summary>
        /// Returns six fixed labels in the order family, sub group, team leader, introducer,
        /// relationship manager, dealer. This matches the order of the lookup lists at positions 2
        /// to 7.
        /// </summary>
        private List<string> GetSubQueryData()
        {
            List<string> propNames = new List<string>();
            propNames.Add("Family");
            propNames.Add("Sub Group");
            propNames.Add("Team Leader");
            propNames.Add("Introducer");
            propNames.Add("Relationship Manager");
            propNames.Add("Dealer");

            return propNames;
        }

        /// <summary>
        /// Flattens all five grids into one request object for GetBrokUpdate. Each visible row
        /// becomes "exchange~book code~brokerage code~date~trans~product code~|", and the rows are
        /// simply concatenated. An empty grid yields an empty string. The loop index is used as the
        /// row handle, and rows hidden by a filter are not counted in VisibleRowCount, so they are
        /// not sent.
        /// </summary>
        private CliMasterParam Assign()
        {
            try
            {
               
                string iclname = txtclname.Text;
                string iccode = txtcode.Text;
                string iccterminal = txtterminal.Text;
                string icJobBrok = string.Empty;
                string icDelBrok = string.Empty;
                string icBrokII = string.Empty;
                string icCarryBrok = string.Empty;
                string icBrokServiceValues = string.Empty;
                string icTurnBrok = string.Empty;

                // For example, one jobbing row with exchange "X", book code "B1", brokerage code
                // "BR", trans "0" and product "P" becomes "X~B1~BR~<short date>~0~P~|". The date
                // comes from ToShortDateString, so its format follows the current culture.
                for (int i = 0; !(i > grConJobBrok.VisibleRowCount - 1); i++)
                {
                    // Convert.ToDateTime(null) returns DateTime.MinValue, so a row with no
                    // valid-upto value is sent with that date, not skipped.
                    icJobBrok +=  grConJobBrok.GetCellValue(i, "EXCHJOBBROK") + "~" + grConJobBrok.GetCellValue(i, "BOOKCDJOBBROK")
                    + "~" + grConJobBrok.GetCellValue(i, "BROKCDJOBBROK") + "~" + Convert.ToDateTime(grConJobBrok.GetCellValue(i, "VALIDUPJOBBROK")).ToShortDateString() + "~" 
                    + grConJobBrok.GetCellValue(i, "BROKTRANSJOBBROK") + "~" + grConJobBrok.GetCellValue(i, "PRODCDJOBBROK") + "~|";
                }
                for (int i = 0; !(i > grConBrokII.VisibleRowCount - 1); i++)
                {
                    icBrokII += grConBrokII.GetCellValue(i, "EXCHBROKII") + "~" + grConBrokII.GetCellValue(i, "BOOKCDBROKII")
                    + "~" + grConBrokII.GetCellValue(i, "BROKCDBROKII") + "~" + Convert.ToDateTime(grConBrokII.GetCellValue(i, "VALIDUPBROKII")).ToShortDateString() + "~" 
                    + grConBrokII.GetCellValue(i, "BROKTRANSBROKII") + "~" + grConBrokII.GetCellValue(i, "PRODCDBROKII") + "~|";
                }
                for (int i = 0; !(i > grConCarryBrok.VisibleRowCount - 1); i++)
                {
                    icCarryBrok += grConCarryBrok.GetCellValue(i, "EXCHCARRYBROK") + "~" + grConCarryBrok.GetCellValue(i, "BOOKCDCARRYBROK")
                    + "~" + grConCarryBrok.GetCellValue(i, "BROKCARRYBROK") + "~" + Convert.ToDateTime(grConCarryBrok.GetCellValue(i, "VALIDUPCARRYBROK")).ToShortDateString() + "~" 
                    + grConCarryBrok.GetCellValue(i, "BROKTRANSCARRYBROK") + "~" + grConCarryBrok.GetCellValue(i, "PRODCDCARRYBROK") + "~|";
                }
                for (int i = 0; !(i > grConDelBrok.VisibleRowCount - 1); i++)
                {
                    icDelBrok += grConDelBrok.GetCellValue(i, "EXCHDELBROK") + "~" + grConDelBrok.GetCellValue(i, "BOOKCDDELBROK")
                    + "~" + grConDelBrok.GetCellValue(i, "BROKCDDELBROK") + "~" + Convert.ToDateTime(grConDelBrok.GetCellValue(i, "VALIDUPDELBROK")).ToShortDateString() + "~" 
                    + grConDelBrok.GetCellValue(i, "BROKTRANSDELBROK") + "~" + grConDelBrok.GetCellValue(i, "PRODCDDELBROK") + "~|";
                }
                for (int i = 0; !(i > grConTurnBrok.VisibleRowCount - 1); i++)
                {
                    icTurnBrok += grConTurnBrok.GetCellValue(i, "EXCHTURNBROK") + "~" + grConTurnBrok.GetCellValue(i, "BOOKCDTURNBROK")
                    + "~" + grConTurnBrok.GetCellValue(i, "BROKCDTURNBROK") + "~" + Convert.ToDateTime(grConTurnBrok.GetCellValue(i, "VALIDUPTURNBROK")).ToShortDateString() + "~" 
                    + grConTurnBrok.GetCellValue(i, "BROKTRANSTURNBROK") + "~" + grConTurnBrok.GetCellValue(i, "PRODCDTURNBROK") + "~|";
                }
            // The firm number comes from the current company, and the user action is the first
            // letter of CurrCRUDState, for example "Updated" gives "U". The client code is taken
            // from txtcode, the box the fetch filled, not from the typed code.
            CliMasterParam _CliMParam = new CliMasterParam
                {
                    icfirmnumber = CurrentCompany.Firmnumber,
                    iccterminal = iccterminal,
                    icJobBrok = icJobBrok,
                    icDelBrok = icDelBrok,
                    icCarryBrok = icCarryBrok,
                    icTurnBrok = icTurnBrok,
                    icBrokII = icBrokII,
                    icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                    icclientcode = iccode
                };

                return _CliMParam;
            }
            catch (Exception Ex)
            {
                // Any failure while reading the grids or building the object ends here. The user
                // sees the message, and the caller receives null.
                IsLoading = false;
                MessageHelper.Show(Ex.Message);
                return null;
            }
        }

        /// <summary>
        /// Runs when a radio option in the search window is chosen. It builds an extra filter from
        /// the branch and family combos and requests the client list through query 58, with 1383
        /// passed as given.
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string arrTableDetail = string.Empty;

                if (!string.IsNullOrEmpty(cbcBranchCode.Text))
                {
                    // Single quotes are doubled inside the value, so "AB'C" is sent as 'AB''C'.
                    // Each condition starts with " and " so that the branch and family parts can
                    // be concatenated in that order.
                    arrTableDetail = " and Ldfibs.brcode='" + cbcBranchCode.Text.Replace("'", "''") + "' ";
                }
                if (!string.IsNullOrEmpty(cbcFamily.Text))
                {
                    arrTableDetail = arrTableDetail + " and Ldfibs.family='" + cbcFamily.Text.Replace("'", "''") + "' ";
                }
                // The sender has to be a RadioButton, because its Content label becomes the search
                // option sent to the server.
                string opt = (sender as RadioButton).Content.ToString();
                int QueryNumber = 58;
                // The "All" option is sent to the server as "Refresh". Every other option is sent
                // as its own label.
                if (opt == "All")
                {
                    opt = "Refresh";
                }

                lowebsrv = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                lowebsrv.getSearchMasterCompleted += new EventHandler<FenraTo.MasterProxy.getSearchMasterCompletedEventArgs>(loWebSrv_getSearchMasterCompleted);
                // The reply is handled by loWebSrv_getSearchMasterCompleted, which detaches
                // itself.
                lowebsrv.getSearchMasterAsync(QueryNumber, opt, 1383, arrTableDetail);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Fills the search window with the returned client list. The grid is reset to an empty
        /// source and its loading panel hidden before the reply is examined.
        /// </summary>
        private void loWebSrv_getSearchMasterCompleted(object sender, FenraTo.MasterProxy.getSearchMasterCompletedEventArgs e)
        {
            try
            {
                lowebsrv.getSearchMasterCompleted -= new EventHandler<FenraTo.MasterProxy.getSearchMasterCompletedEventArgs>(this.loWebSrv_getSearchMasterCompleted);
                gcSearch.GridControl.ItemsSource = "";
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getClientlisttable> lclist = new List<getClientlisttable>();
                // A failed call or a reply that cannot be decoded shows "No Data Found for
                // Selection" and leaves the grid empty.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, e.Error, out lclist))
                {
                    // The empty-result message only appears while the grid has a focused row.
                    // Otherwise an empty list is bound silently.
                    if (gcSearch.GridControl.GetFocusedRow() != null)
                    {
                        if (lclist.Count == 0)
                        {
                            MessageHelper.Show("No Data Found for Selection");
                            gcSearch.GridControl.ShowLoadingPanel = false;
                            gcSearch.ItemsSource = "";
                            return;
                        }
                    }
                    gcSearch.ItemsSource = lclist;
                }
                else
                {
                    MessageHelper.Show("No Data Found for Selection");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs when the search window reports a choice. The header is filled from the selected
        /// entry, the client code is read from the focused row's OOWNCODE, and the full fetch is
        /// started with empty branch and family filters. Then the window is hidden.
        /// </summary>
        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    IsLoading = false;
                    // Anything other than a getClientlisttable item, including no selection,
                    // leaves the screen as it was.
                    getClientlisttable gEntry = gcSearch.GridControl.SelectedItem as getClientlisttable;
                    if (gEntry != null)
                    {
                        txtClientcode.Text = string.Empty;
                        txtcode.Text = gEntry.OOWNCODE;
                        txtclname.Text = gEntry.FIBSACCT;
                        txtterminal.Text = gEntry.CTERMCODE;

                        // The code comes from the focused row handle rather than from
                        // SelectedItem. Both normally point at the row the user confirmed.
                        SelectRecord = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, "OOWNCODE");
                        txtClientcode.Text = SelectRecord;
                        // The branch and family combos are not applied here. The search itself was
                        // already filtered by them in gc_RadioButtonChecked.
                        FetchingRecord(null, SelectRecord, string.Empty, string.Empty);
                        gcSearch.Hide();
                        completedWork = false;
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Closing the window only hides it, because the same instance is reused for every search.
        /// </summary>
        private void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                gcSearch.Hide();
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Enables the first item of the row menu only while the client-code box is read-only.
        /// EditClick sets that state, and cancel or a successful save clears it. The five
        /// ShowGridMenu handlers behave the same way.
        /// </summary>
        private void grVwTurnbrok_ShowGridMenu(object sender, DevExpress.Xpf.Grid.GridMenuEventArgs e)
        {
            if (txtClientcode.IsReadOnly)
                e.Items.ElementAt(0).IsEnabled = true;
        }
        private void grVwjobbingbrok_ShowGridMenu(object sender, DevExpress.Xpf.Grid.GridMenuEventArgs e)
        {
            if (txtClientcode.IsReadOnly)
                e.Items.ElementAt(0).IsEnabled = true;
        }
        private void grVwDelbrok_ShowGridMenu(object sender, DevExpress.Xpf.Grid.GridMenuEventArgs e)
        {
            if (txtClientcode.IsReadOnly)
                e.Items.ElementAt(0).IsEnabled = true;
        }
        private void grVwCarryBrok_ShowGridMenu(object sender, DevExpress.Xpf.Grid.GridMenuEventArgs e)
        {
            if (txtClientcode.IsReadOnly)
                e.Items.ElementAt(0).IsEnabled = true;
        }
        private void grVwBrokII_ShowGridMenu(object sender, DevExpress.Xpf.Grid.GridMenuEventArgs e)
        {
            if (txtClientcode.IsReadOnly)
                e.Items.ElementAt(0).IsEnabled = true;
        }
        //Combo Key Down Event For Enable Space
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            // Space toggles the combo's drop-down: it closes an open popup and opens a closed one.
            // The cast requires the sender to be a ComboBoxEdit, and Dispose detaches this handler
            // from the branch and family combos.
            DevExpress.Xpf.Editors.ComboBoxEdit test = (DevExpress.Xpf.Editors.ComboBoxEdit)sender;

            if (e.Key == Key.Space)
            {
                if (test.IsPopupOpen)
                    test.ClosePopup();
                else
                    test.ShowPopup();
            }


        }


        /// <summary>
        /// Copies NSelect from the changed region item onto the entry in _Regioncode with the same
        /// CROCODE. If no entry matches, or more than one does, the exception message is shown
        /// instead.
        /// </summary>
        private void RegionMaster_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {

            try
            {
                _Regioncode.SingleOrDefault(item => item.CROCODE == ((GetRegionMaster)(sender)).CROCODE).NSelect = ((GetRegionMaster)(sender)).NSelect;
            }
            catch (Exception ec)
            {
                MessageHelper.Show(ec.Message);
            }
        }
        /// <summary>
        /// Same as the region handler, matched on BRANCHCODE against _Branchcode.
        /// </summary>
        private void _Branchcode_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {

            try
            {
                _Branchcode.SingleOrDefault(item => item.BRANCHCODE == ((GetBranchMaster)(sender)).BRANCHCODE).NSelect = ((GetBranchMaster)(sender)).NSelect;

            }
            catch (Exception ec)
            {
                MessageHelper.Show(ec.Message);
            }
        }

        /// <summary>
        /// Logs the search click, returns to tab 0 and unbinds all grids, then opens the search
        /// window with freshly generated columns. The window's radio options drive the actual query
        /// through gc_RadioButtonChecked.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // Fire-and-forget usage log. Its completion only unhooks the handler.
                mOptionHistory.OptionHistoryAsync("Master", "Client Master - Split Modification - Brokerage Details - Search Click", 1383);
                tabControl.SelectedIndex = 0;
                grConJobBrok.ItemsSource = null;
                grConBrokII.ItemsSource = null;
                grConCarryBrok.ItemsSource = null;
                grConDelBrok.ItemsSource = null;
                grConTurnBrok.ItemsSource = null;
                // The radio handler is added on every search click without being removed first.
                gcSearch.RadioButtonChecked += new EventHandler(this.gc_RadioButtonChecked);
                GridColumnGenerator();
                // The search result comes back through gcSearch_SearchDone, not from this call.
                gcSearch.ShowDialog();
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches itself so that each logging call is handled once.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        /// <summary>
        /// Starts a fetch for the typed client code. Blank or whitespace input is rejected with a
        /// message. The branch and family combos are passed as extra filters.
        /// </summary>
        private void navCrudOK_Click(object sender, MouseButtonEventArgs e)
        {
            loClientCodeCheck = true;
            if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);
            else
            {
                IsLoading = true;
                // Tab 0 is selected before fetching, because FetchingRecord derives the table key
                // from the current tab and tab 0 loads the jobbing and extra-charge grids.
                tabControl.SelectedIndex = 0;
                grConJobBrok.ItemsSource = null;
                grConBrokII.ItemsSource = null;
                grConCarryBrok.ItemsSource = null;
                grConDelBrok.ItemsSource = null;
                grConTurnBrok.ItemsSource = null;

                // The record number is null, so the server looks the client up by code rather than
                // by row number.
                FetchingRecord(null, txtClientcode.Text, cbcBranchCode.Text, cbcFamily.Text);
            }
        }
        private void txtClientcode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
        }

        /// <summary>
        /// Switches the loaded client into edit mode. A fixed list of firm numbers is refused
        /// outright. Otherwise a client code and at least one bound grid are required. The header
        /// is locked, row menus are enabled, and lookup editors are requested for the current tab
        /// and for charge codes.
        /// </summary>
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // This check runs before any state changes, so for these firms the screen stays
                // exactly as it was.
                if (CurrentCompany.Firmnumber == "TBS-000001" || CurrentCompany.Firmnumber == "TBC-000001" ||
                    CurrentCompany.Firmnumber == "REN-000001" || CurrentCompany.Firmnumber == "SHD-000001" ||
                    CurrentCompany.Firmnumber == "KCP-000001" || CurrentCompany.Firmnumber == "RMSB-00001" ||
                    CurrentCompany.Firmnumber == "RMC-000001" || CurrentCompany.Firmnumber == "NSB-000001" ||
                    CurrentCompany.Firmnumber == "NSC-000001" || CurrentCompany.Firmnumber == "RSC-000001" ||
                    CurrentCompany.Firmnumber == "PUR-000001" || CurrentCompany.Firmnumber == "ASK-000001" ||
                    CurrentCompany.Firmnumber == "ASK-000002" || CurrentCompany.Firmnumber == "LMS-000001" ||
                    CurrentCompany.Firmnumber == "ASK-000004" || CurrentCompany.Firmnumber == "AAS-000001" || 
                    CurrentCompany.Firmnumber == "AASM-00001" || CurrentCompany.Firmnumber == "VCO-000001" || 
                    CurrentCompany.Firmnumber == "SRC-000001" || CurrentCompany.Firmnumber == "SRS-000001" ||
                    CurrentCompany.Firmnumber == "LKP-000002" || CurrentCompany.Firmnumber == "ICC-000001" || CurrentCompany.Firmnumber == "IND-000001" || 
                    CurrentCompany.Firmnumber == "INC-000001" || CurrentCompany.Firmnumber == "GEPL-00001" ||
                    CurrentCompany.Firmnumber == "ACPL-00001" || CurrentCompany.Firmnumber == "GEPLFIN-01" )
                {
                    MessageHelper.Show("Record Modification has been disabled at your End.", "Client Modification");
                    return;
                }

                // Needs a typed client code and at least one bound grid, which means a fetch has
                // completed. Otherwise "No record selected for Edit" is shown and the crud
                // transaction is committed.
                if (!string.IsNullOrEmpty(txtClientcode.Text) && (grConJobBrok.ItemsSource != null || grConBrokII.ItemsSource != null
                                                                 || grConCarryBrok.ItemsSource != null || grConDelBrok.ItemsSource != null
                                                                 || grConTurnBrok.ItemsSource != null))
                {
                    lceditenable = true;

                    // While the client-code box is read-only, the ShowGridMenu handlers enable the
                    // row menu and tab switches load lookup editors.
                    txtClientcode.IsReadOnly = true;
                    navCrudOK.IsEnabled = false;
                    myPager.IsEnabled = false;
                    txtclname.IsEnabled = false;
                    txtcode.IsEnabled = false;
                    txtterminal.IsEnabled = false;

                    #region MENU BUILDER
                    // Row menus are enabled on all five grids, including grids on tabs not yet
                    // loaded.
                    grVwBrokII.IsRowCellMenuEnabled = true;
                    grVwTurnbrok.IsRowCellMenuEnabled = true;
                    grVwCarryBrok.IsRowCellMenuEnabled = true;
                    grVwDelbrok.IsRowCellMenuEnabled = true;
                    grVwjobbingbrok.IsRowCellMenuEnabled = true;
                    #region Event Called

                    // ShowGridMenu handlers are added on every Edit without being removed first.
                    grVwjobbingbrok.ShowGridMenu += new GridMenuEventHandler(this.grVwjobbingbrok_ShowGridMenu);
                    grVwTurnbrok.ShowGridMenu += new GridMenuEventHandler(this.grVwTurnbrok_ShowGridMenu);
                    grVwCarryBrok.ShowGridMenu += new GridMenuEventHandler(this.grVwCarryBrok_ShowGridMenu);
                    grVwDelbrok.ShowGridMenu += new GridMenuEventHandler(this.grVwDelbrok_ShowGridMenu);
                    grVwBrokII.ShowGridMenu += new GridMenuEventHandler(this.grVwBrokII_ShowGridMenu);

                    #endregion
                    #endregion


                    // Only the current tab's lookup master is requested here. Other tabs get
                    // theirs from tabControl_SelectionChanged when they are opened in edit mode.
                    string _Table = GetLookupEditMast();

                    lowebsrv = ServiceFactory.CreateMasterClient();
                    lowebsrv.GetBrokMasterCompleted += new EventHandler<FenraTo.MasterProxy.GetBrokMasterCompletedEventArgs>(lowebsrv_GetBrokMasterCompleted);
                    lowebsrv.GetBrokMasterAsync(_Table);

                    // Charge codes feed the extra-charge grid's lookup. Both requests share the
                    // same new client, each with its own completion event.
                    lowebsrv.GetChargeCodeMasterCompleted += new EventHandler<FenraTo.MasterProxy.GetChargeCodeMasterCompletedEventArgs>(lowebsrv_GetChargeCodeMasterCompleted);
                    lowebsrv.GetChargeCodeMasterAsync("tblchargesmaster");
                }

                else
                {
                    // Reached when no client is loaded yet.
                    MessageHelper.Show("No record selected for Edit");
                    crud.CommitTransaction();
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reacts only to a valid-upto edit in the extra-charge grid. A row that still carries
        /// 31/12/2999 is left alone. A changed date is checked against other rows for a duplicate.
        /// If none exists and no open 31/12/2999 row remains for the same exchange, book code and
        /// product code, a new default row is appended. For example, changing one row from
        /// 31/12/2999 to 15/06/2025 adds a copy of it dated 31/12/2999 at the end.
        /// </summary>
        private void grVwBrokII_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "VALIDUPBROKII")
            {
                if (e.OldValue != e.Value)
                {
                    string lcGridValue1 = e.Value.ToString();

                    // The grid's source is cast back to the list GridData bound, so the checks
                    // below see every row, including ones not yet saved.
                    List<getclientmasterbrok> GridBrokIIList = (List<getclientmasterbrok>)grConBrokII.ItemsSource;
                    string lcExchBrok = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "EXCHBROKII");
                    string lcJobBrok = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "BOOKBROKII");
                    string lcBrokCode = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "BROKCDBROKII");
                    string lcProdDesc = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "PRODDESCBROKII");
                    DateTime lcGridValue = (DateTime)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "VALIDUPBROKII");
                    string lnProductcode = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "PRODCDBROKII");
                    string lnBookTypeCode = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "BOOKCDBROKII");

                    // Convert.ToDateTime parses the literal with the current culture, so these
                    // checks expect a day-first date format.
                    if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                    { return; }

                    // A duplicate is another row with the same exchange, book, brokerage code,
                    // product description and date whose position in the list differs from its
                    // Rowid.
                    getclientmasterbrok MemExist = GridBrokIIList.SingleOrDefault(i => i.EXCHBROKII == lcExchBrok
                        && i.BOOKBROKII == lcJobBrok && i.BROKCDBROKII == lcBrokCode && i.PRODDESCBROKII == lcProdDesc
                        && (i.VALIDUPBROKII == lcGridValue && GridBrokIIList.IndexOf(i) != i.Rowid));
                    // On a duplicate, the edited row goes back to the open-ended date so that the
                    // same pair is not stored twice.
                    if (MemExist != null)
                    {
                        MessageHelper.Show("Record Already Exist");
                        grConBrokII.SetCellValue(e.RowHandle, "BROKCDBROKII", lcBrokCode);
                        // The date is written as a string here. The grid converts it to the
                        // column's type.
                        grConBrokII.SetCellValue(e.RowHandle, "VALIDUPBROKII", "31/12/2999");
                        grConBrokII.RefreshRow(e.RowHandle);
                        grConBrokII.RefreshData();
                    }
                    else if (MemExist == null)
                    {
                        // Dates are compared through ToShortDateString, so the match on
                        // "31/12/2999" holds only where the short date format is day/month/year.
                        var getMemExist = GridBrokIIList.Where(p => p.EXCHBROKII == lcExchBrok && (p.BOOKCDBROKII == lnBookTypeCode) && (p.PRODCDBROKII == lnProductcode)
                                                                  && (p.VALIDUPBROKII.Value.ToShortDateString() == "31/12/2999")).ToList();

                        if (getMemExist.Count > 0)
                        { return; }
                        // The new row copies the focused row's codes and descriptions, takes the
                        // open-ended date and sets trans to "0".
                        lochargesbrok.Add(new getclientmasterbrok
                        {
                            EXCHBROKII = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "EXCHBROKII"),
                            BOOKCDBROKII = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "BOOKCDBROKII"),
                            BOOKBROKII = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "BOOKBROKII"),
                            BROKCDBROKII = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "BROKCDBROKII"),
                            VALIDUPBROKII = Convert.ToDateTime("31/12/2999"),
                            BROKTRANSBROKII = "0",
                            PRODCDBROKII = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "PRODCDBROKII"),
                            PRODDESCBROKII = (string)grConBrokII.GetCellValue(grVwBrokII.FocusedRowHandle, "PRODDESCBROKII")
                        });
                        // The list is reassigned to ItemsSource and the grid refreshed, because a
                        // plain List<T> raises no change notifications and the grid would not show
                        // the appended row.
                        grConBrokII.ItemsSource = lochargesbrok;

                        grVwBrokII.MoveLastRow();
                        grConBrokII.RefreshData();
                        grVwBrokII.CloseEditor();

                    }

                }

            }
        }
        /// <summary>
        /// Turnover version of the valid-upto rule. Duplicates are matched on exchange, book,
        /// brokerage code, product description and date. A new 31/12/2999 row is appended when the
        /// exchange, book code and product code has no open row left.
        /// </summary>
        private void grVwTurnbrok_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "VALIDUPTURNBROK")
            {
                if (e.OldValue != e.Value)
                {
                    List<getclientmasterbrok> GridTurnList = (List<getclientmasterbrok>)grConTurnBrok.ItemsSource;
                    string lcExchBrok = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "EXCHTURNBROK");
                    string lcJobBrok = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "BOOKTURNBROK");
                    string lcBrokCode = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "BROKCDTURNBROK");
                    string lcProdDesc = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "PRODDESCTURNBROK");
                    DateTime lcGridValue = (DateTime)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "VALIDUPTURNBROK");
                    string lnProductcode = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "PRODCDTURNBROK");
                    string lnBookTypeCode = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "BOOKCDTURNBROK");

                    // A row that already shows the open-ended date needs no new default row.
                    if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                    { return; }

                    // Row position is compared with Rowid so that the row being edited is not
                    // counted as its own duplicate.
                    getclientmasterbrok MemExist = GridTurnList.SingleOrDefault(i => i.EXCHTURNBROK == lcExchBrok
                        && i.BOOKTURNBROK == lcJobBrok && i.BROKCDTURNBROK == lcBrokCode && i.PRODDESCTURNBROK == lcProdDesc
                        && (i.VALIDUPTURNBROK == lcGridValue && GridTurnList.IndexOf(i) != i.Rowid));
                    if (MemExist != null)
                    {
                        MessageHelper.Show("Record Already Exist");
                        grConTurnBrok.SetCellValue(e.RowHandle, "BROKCDTURNBROK", lcBrokCode);
                        grConTurnBrok.SetCellValue(e.RowHandle, "VALIDUPTURNBROK", "31/12/2999");
                        grConTurnBrok.RefreshRow(e.RowHandle);
                        grConTurnBrok.RefreshData();
                    }
                    else if (MemExist == null)
                    {
                        // Any remaining open row for this exchange, book code and product code
                        // stops the append, which keeps one open-ended row per combination.
                        var getMemExist = GridTurnList.Where(p => p.EXCHTURNBROK == lcExchBrok && (p.BOOKCDTURNBROK == lnBookTypeCode) && (p.PRODCDTURNBROK == lnProductcode)
                                                                   && (p.VALIDUPTURNBROK.Value.ToShortDateString() == "31/12/2999")).ToList();

                        if (getMemExist.Count > 0)
                        { return; }
                        loturnbrok.Add(new getclientmasterbrok
                        {
                            EXCHTURNBROK = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "EXCHTURNBROK"),
                            BOOKCDTURNBROK = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "BOOKCDTURNBROK"),
                            BOOKTURNBROK = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "BOOKTURNBROK"),
                            BROKCDTURNBROK = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "BROKCDTURNBROK"),
                            VALIDUPTURNBROK = Convert.ToDateTime("31/12/2999"),
                            BROKTRANSTURNBROK = "0",
                            PRODCDTURNBROK = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "PRODCDTURNBROK"),
                            PRODDESCTURNBROK = (string)grConTurnBrok.GetCellValue(grVwTurnbrok.FocusedRowHandle, "PRODDESCTURNBROK")
                        });
                        grConTurnBrok.ItemsSource = loturnbrok;

                        grVwTurnbrok.MoveLastRow();
                        grConTurnBrok.RefreshData();
                        grVwTurnbrok.CloseEditor();

                    }
                }
            }

        }
        /// <summary>
        /// Delivery version of the valid-upto rule, with the same duplicate test and default-row
        /// append as the extra-charge grid.
        /// </summary>
        private void grVwDelbrok_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "VALIDUPDELBROK")
            {
                if (e.OldValue != e.Value)
                {
                    List<getclientmasterbrok> GridDelList = (List<getclientmasterbrok>)grConDelBrok.ItemsSource;
                    string lcExchBrok = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "EXCHDELBROK");
                    string lcJobBrok = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "BOOKDELBROK");
                    string lcBrokCode = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "BROKCDDELBROK");
                    string lcProdDesc = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "PRODDESCDELBROK");
                    DateTime lcGridValue = (DateTime)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "VALIDUPDELBROK");
                    string lnProductcode = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "PRODCDDELBROK");
                    string lnBookTypeCode = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "BOOKCDDELBROK");

                    if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                    { return; }

                    // Matched on exchange, book, brokerage code, product description and date,
                    // excluding the row whose list position equals its Rowid.
                    getclientmasterbrok MemExist = GridDelList.SingleOrDefault(i => i.EXCHDELBROK == lcExchBrok
                        && i.BOOKDELBROK == lcJobBrok && i.BROKCDDELBROK == lcBrokCode && i.PRODDESCDELBROK == lcProdDesc
                        && (i.VALIDUPDELBROK == lcGridValue && GridDelList.IndexOf(i) != i.Rowid));
                    if (MemExist != null)
                    {
                        MessageHelper.Show("Record Already Exist");
                        grConDelBrok.SetCellValue(e.RowHandle, "BROKCDDELBROK", lcBrokCode);
                        grConDelBrok.SetCellValue(e.RowHandle, "VALIDUPDELBROK", "31/12/2999");
                        grConDelBrok.RefreshRow(e.RowHandle);
                        grConDelBrok.RefreshData();
                    }
                    else if (MemExist == null)
                    {
                        var getMemExist = GridDelList.Where(p => p.EXCHDELBROK == lcExchBrok && (p.BOOKCDDELBROK == lnBookTypeCode) && (p.PRODCDDELBROK == lnProductcode)
                                                               && (p.VALIDUPDELBROK.Value.ToShortDateString() == "31/12/2999")).ToList();

                        if (getMemExist.Count > 0)
                        { return; }
                        lodelbrok.Add(new getclientmasterbrok
                        {
                            EXCHDELBROK = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "EXCHDELBROK"),
                            BOOKCDDELBROK = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "BOOKCDDELBROK"),
                            BOOKDELBROK = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "BOOKDELBROK"),
                            BROKCDDELBROK = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "BROKCDDELBROK"),
                            VALIDUPDELBROK = Convert.ToDateTime("31/12/2999"),
                            BROKTRANSDELBROK = "0",
                            PRODCDDELBROK = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "PRODCDDELBROK"),
                            PRODDESCDELBROK = (string)grConDelBrok.GetCellValue(grVwDelbrok.FocusedRowHandle, "PRODDESCDELBROK")
                        });
                        grConDelBrok.ItemsSource = lodelbrok;

                        grVwDelbrok.MoveLastRow();
                        grConDelBrok.RefreshData();
                        grVwDelbrok.CloseEditor();

                    }
                }
            }
        }
        /// <summary>
        /// Carry-forward version of the valid-upto rule. The appended default row also copies the
        /// days value from the focused row.
        /// </summary>
        private void grVwCarryBrok_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "VALIDUPCARRYBROK")
            {
                if (e.OldValue != e.Value)
                {
                    string lcGridValue1 = e.Value.ToString();

                    List<getclientmasterbrok> GridCarryList = (List<getclientmasterbrok>)grConCarryBrok.ItemsSource;
                    string lcExchBrok = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "EXCHCARRYBROK");
                    string lcJobBrok = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "BOOKCARRYBROK");
                    string lcBrokCode = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "BROKCARRYBROK");
                    // The days column is hidden in the grid, but it is still carried over into the
                    // new row.
                    string DAYSCARRYBROK = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "DAYSCARRYBROK");
                    string lcProdDesc = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "PRODDESCCARRYBROK");
                    string lnProductcode = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "PRODCDCARRYBROK");
                    string lnBookTypeCode = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "BOOKCDCARRYBROK");
                    DateTime lcGridValue = (DateTime)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "VALIDUPCARRYBROK");
                    if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                    { return; }

                    // Matched on exchange, book, brokerage code, product description and date,
                    // excluding the row whose list position equals its Rowid.
                    getclientmasterbrok MemExist = GridCarryList.SingleOrDefault(i => i.EXCHCARRYBROK == lcExchBrok
                        && i.BOOKCARRYBROK == lcJobBrok && i.BROKCARRYBROK == lcBrokCode && i.PRODDESCCARRYBROK == lcProdDesc
                        && (i.VALIDUPCARRYBROK == lcGridValue && GridCarryList.IndexOf(i) != i.Rowid));
                    if (MemExist != null)
                    {
                        MessageHelper.Show("Record Already Exist");
                        grConCarryBrok.SetCellValue(e.RowHandle, "BROKCARRYBROK", lcBrokCode);
                        grConCarryBrok.SetCellValue(e.RowHandle, "VALIDUPCARRYBROK", "31/12/2999");
                        grConCarryBrok.RefreshRow(e.RowHandle);
                        grConCarryBrok.RefreshData();
                    }
                    else if (MemExist == null)
                    {
                        var getMemExist = GridCarryList.Where(p => p.EXCHCARRYBROK == lcExchBrok && (p.BOOKCDCARRYBROK == lnBookTypeCode) && (p.PRODCDCARRYBROK == lnProductcode)
                                                               && (p.VALIDUPCARRYBROK.Value.ToShortDateString() == "31/12/2999")).ToList();

                        if (getMemExist.Count > 0)
                        { return; }
                        // Appended to locarrybrok, which is also the grid's source list after
                        // GridData.
                        locarrybrok.Add(new getclientmasterbrok
                        {
                            EXCHCARRYBROK = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "EXCHCARRYBROK"),
                            BOOKCDCARRYBROK = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "BOOKCDCARRYBROK"),
                            BOOKCARRYBROK = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "BOOKCARRYBROK"),
                            BROKCARRYBROK = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "BROKCARRYBROK"),
                            DAYSCARRYBROK = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "DAYSCARRYBROK"),
                            VALIDUPCARRYBROK = Convert.ToDateTime("31/12/2999"),
                            BROKTRANSCARRYBROK = "0",
                            PRODCDCARRYBROK = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "PRODCDCARRYBROK"),
                            PRODDESCCARRYBROK = (string)grConCarryBrok.GetCellValue(grVwCarryBrok.FocusedRowHandle, "PRODDESCCARRYBROK")
                        });
                        grConCarryBrok.ItemsSource = locarrybrok;

                        grVwCarryBrok.MoveLastRow();
                        grConCarryBrok.RefreshData();
                        grVwCarryBrok.CloseEditor();

                    }
                }
            }
        }
        /// <summary>
        /// Jobbing version of the valid-upto rule. Unlike the other grids, duplicates are matched
        /// on book code and product code rather than on the book and product descriptions.
        /// </summary>
        private void grVwjobbingbrok_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {

            // The active editor is closed before the focused row's values are read.
            grVwjobbingbrok.CloseEditor();

            if (e.Column.FieldName == "VALIDUPJOBBROK")
            {
                if (e.OldValue != e.Value)
                {
                    string lcGridValue1 = e.Value.ToString();

                    List<getclientmasterbrok> GridBrokList = (List<getclientmasterbrok>)grConJobBrok.ItemsSource;
                    string lcExchBrok = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "EXCHJOBBROK");
                    string lcJobBrok = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "BOOKJOBBROK");
                    string lcBrokCode = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "BROKCDJOBBROK");
                    string lcProdDesc = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "PRODDESCJOBBROK");
                    string lnProductcode = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "PRODCDJOBBROK");
                    string lnBookTypeCode = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "BOOKCDJOBBROK");
                    DateTime lcGridValue = (DateTime)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "VALIDUPJOBBROK");
                    string lcBrokTransJob = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "BROKTRANSJOBBROK");

                    if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                    { return; }

                    // Two jobbing rows with the same exchange, book code, brokerage code, product
                    // code and date count as duplicates, even if their descriptions differ.
                    getclientmasterbrok MemExist = GridBrokList.SingleOrDefault(i => i.EXCHJOBBROK == lcExchBrok
                        && i.BOOKCDJOBBROK == lnBookTypeCode && i.BROKCDJOBBROK == lcBrokCode && i.PRODCDJOBBROK == lnProductcode
                        && (i.VALIDUPJOBBROK == lcGridValue && GridBrokList.IndexOf(i) != i.Rowid));
                    if (MemExist != null)
                    {
                        MessageHelper.Show("Record Already Exist");
                        grConJobBrok.SetCellValue(e.RowHandle, "BROKCDJOBBROK", lcBrokCode);
                        grConJobBrok.SetCellValue(e.RowHandle, "VALIDUPJOBBROK", "31/12/2999");
                        grConJobBrok.RefreshRow(e.RowHandle);
                        grConJobBrok.RefreshData();
                    }
                    else if (MemExist == null)
                    {
                        var getMemExist = GridBrokList.Where(p => p.EXCHJOBBROK == lcExchBrok && (p.BOOKCDJOBBROK == lnBookTypeCode) && (p.PRODCDJOBBROK == lnProductcode)
                                                               && (p.VALIDUPJOBBROK.Value.ToShortDateString() == "31/12/2999")).ToList();

                        if (getMemExist.Count > 0)
                        { return; }
                        // The new default row sets trans to "0" like the others and copies every
                        // code and description from the focused row.
                        lojobbrok.Add(new getclientmasterbrok
                        {
                            EXCHJOBBROK = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "EXCHJOBBROK"),
                            BOOKCDJOBBROK = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "BOOKCDJOBBROK"),
                            BOOKJOBBROK = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "BOOKJOBBROK"),
                            BROKCDJOBBROK = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "BROKCDJOBBROK"),
                            VALIDUPJOBBROK = Convert.ToDateTime("31/12/2999"),
                            PRODCDJOBBROK = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "PRODCDJOBBROK"),
                            PRODDESCJOBBROK = (string)grConJobBrok.GetCellValue(grVwjobbingbrok.FocusedRowHandle, "PRODDESCJOBBROK"),
                            BROKTRANSJOBBROK = "0"
                        });
                        grConJobBrok.ItemsSource = lojobbrok;

                        grVwjobbingbrok.MoveLastRow();
                        grConJobBrok.RefreshData();
                        grVwjobbingbrok.CloseEditor();

                    }
                }
            }
        }
        /// <summary>
        /// The Delete key removes the focused jobbing row after a Yes/No/Cancel prompt. A row whose
        /// date text contains "31/12/2999" cannot be deleted, so every exchange and book keeps its
        /// open-ended entry.
        /// </summary>
        private void grConJobBrok_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Delete)
            {
                if (grConJobBrok.IsValidRowHandle(grVwjobbingbrok.FocusedRowHandle))
                {
                    string VALIDUPJOBBROK = (grConJobBrok.GetFocusedRowCellValue("VALIDUPJOBBROK")).ToString();
                    // The check runs on the DateTime's ToString text, so it matches only under a
                    // culture that prints the date day-first with slashes.
                    if (VALIDUPJOBBROK.Contains("31/12/2999"))
                    {
                        MessageHelper.Show("Default date cannot be delete", "Message Box", true, grConJobBrok, grConJobBrok.Columns["BOOKJOBBROK"]); return;
                    }
                    // Only Yes deletes. No and Cancel both leave the row in place.
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNoCancel);
                    if (result == ErrorWindow.Result.Yes)
                        grVwjobbingbrok.DeleteRow(grVwjobbingbrok.FocusedRowHandle);
                }
            }
        }
        /// <summary>
        /// Stops the product description column of the jobbing grid from being edited.
        /// </summary>
        private void grVwjobbingbrok_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            // Negative handles belong to special grid rows, such as the new-item row, rather than
            // to data rows, so they are skipped.
            if (e.RowHandle < 0) return;
            if (e.Column.FieldName == "PRODDESCJOBBROK")
            {
                e.Cancel = true;
            }
        }

        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {

        }
        /// <summary>
        /// Sends the flattened grids to the server. Assign runs while the call's arguments are
        /// being built, so a failure inside it is caught there and null is sent. The full
        /// CurrCRUDState string goes along as the second argument.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {

                this.IsLoading = true;
                string ActMess = string.Empty;

                lowebsrv = ServiceFactory.CreateMasterClient();
                lowebsrv.GetBrokUpdateCompleted += new EventHandler<FenraTo.MasterProxy.GetBrokUpdateCompletedEventArgs>(lowebsrv_GetBrokUpdateCompleted);

                // The reply is handled by lowebsrv_GetBrokUpdateCompleted, which clears the
                // loading flag.
                lowebsrv.GetBrokUpdateAsync(Assign(), Convert.ToString(CurrCRUDState));
            }
            catch (Exception Ex)
            {
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completes a save. On success it confirms with the state word, locks the header, removes
        /// the lookup editors and reopens client-code entry, while the grids keep their data. On
        /// failure it cancels the crud transaction.
        /// </summary>
        private void lowebsrv_GetBrokUpdateCompleted(object sender, FenraTo.MasterProxy.GetBrokUpdateCompletedEventArgs e)
        {
            this.IsLoading = false;
            lowebsrv.GetBrokUpdateCompleted -= new EventHandler<FenraTo.MasterProxy.GetBrokUpdateCompletedEventArgs>(lowebsrv_GetBrokUpdateCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // With CurrCRUDState set to "Updated", the message reads "Record Updated
                // Successfully".
                MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Confirmation", txtcode);
                this.IsLoading = false;
                txtclname.IsReadOnly = true;
                txtcode.IsReadOnly = true;
                txtterminal.IsReadOnly = true;
                // The grids go back to read-only, and the next change needs another Edit.
                TabGridDisable();
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
            }
            else
            {
                // DeCompressor.ErrorHandle returned false, so the toolbar is taken out of its save
                // transaction.
                crud.CancelTransaction();
            }

        }

        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            string clcode = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, gcSearch.GridControl.Columns["OOWNCODE"]);
        }


        /// <summary>
        /// Loads each tab's data and editors when the tab is first shown. In edit mode, tab 0
        /// reloads charge codes and the other tabs request their brokerage lookup master. Any tab
        /// whose grids are still unbound triggers a fetch of the current client with ln_RecNo.
        /// </summary>
        private void tabControl_SelectionChanged(object sender, DevExpress.Xpf.Core.TabControlSelectionChangedEventArgs e)
        {
            // Tabs are told apart by their XAML names, while GetTableName and GetLookupEditMast
            // use the tab index. The two orders have to match.
            var tabValue = Convert.ToString(tabControl.SelectedTabItem.Name);

            if (tabValue == "TabJobbingBrok")
            {
                // Edit mode is recognised by both the lceditenable flag and the read-only
                // client-code box.
                if (lceditenable && txtClientcode.IsReadOnly)
                {
                    lowebsrv = ServiceFactory.CreateMasterClient();
                    lowebsrv.GetChargeCodeMasterCompleted += new EventHandler<FenraTo.MasterProxy.GetChargeCodeMasterCompletedEventArgs>(lowebsrv_GetChargeCodeMasterCompleted);
                    lowebsrv.GetChargeCodeMasterAsync("tblchargesmaster");
                }
                // The jobbing and extra-charge grids load together, so only the extra-charge
                // grid's binding is tested.
                if (grConBrokII.ItemsSource == null)
                {
                    if (!string.IsNullOrWhiteSpace(txtClientcode.Text))
                    {
                        IsLoading = true;
                        FetchingRecord(ln_RecNo, txtClientcode.Text, cbcBranchCode.Text, cbcFamily.Text);
                    }
                }
            }
            else
            {
                // By this point the selected index is already the new tab, so GetLookupEditMast
                // below returns the key for that tab.
                if (lceditenable && txtClientcode.IsReadOnly)
                {
                    // The loading panel is shown only when that tab's grids are still empty. The
                    // lookup request itself is sent either way.
                    if (tabControl.SelectedIndex == 1)
                    {
                        if(grConCarryBrok.ItemsSource == null && grConDelBrok.ItemsSource == null)
                        IsLoading = true;
                    }
                    else if (tabControl.SelectedIndex == 2)
                        if(grConTurnBrok.ItemsSource == null)
                        IsLoading = true;
                    lowebsrv = ServiceFactory.CreateMasterClient();
                    // The lookup reply is applied to whichever tab is selected when it arrives.
                    string _Table = GetLookupEditMast();
                    lowebsrv.GetBrokMasterCompleted += new EventHandler<FenraTo.MasterProxy.GetBrokMasterCompletedEventArgs>(lowebsrv_GetBrokMasterCompleted);
                    lowebsrv.GetBrokMasterAsync(_Table);
                }
                

                // The carry-forward and delivery grids each test their own binding, and either one
                // being unbound starts a fetch of the full tab-1 key.
                if (tabValue == "TabCarryBrok")
                {
                    if (grConCarryBrok.ItemsSource == null)
                    {
                        if (!string.IsNullOrWhiteSpace(txtClientcode.Text))
                        {
                            IsLoading = true;
                            FetchingRecord(ln_RecNo, txtClientcode.Text, cbcBranchCode.Text, cbcFamily.Text);
                        }
                    }
                    if (grConDelBrok.ItemsSource == null)
                    {
                        if (!string.IsNullOrWhiteSpace(txtClientcode.Text))
                        {
                            IsLoading = true;
                            FetchingRecord(ln_RecNo, txtClientcode.Text, cbcBranchCode.Text, cbcFamily.Text);
                        }
                    }
                }


                else if (tabValue == "TabTurnBrok")
                {
                    // The turnover tab has a single grid, so a single check is enough.
                    if (grConTurnBrok.ItemsSource == null)
                    {
                        if (!string.IsNullOrWhiteSpace(txtClientcode.Text))
                        {
                            IsLoading = true;
                            FetchingRecord(ln_RecNo, txtClientcode.Text, cbcBranchCode.Text, cbcFamily.Text);
                        }
                    }
                }

            }
        }



        /// <summary>
        /// Removes the brokerage code lookup and date editors and blocks editing of those two
        /// columns in every grid. Jobbing, extra charges, delivery and turnover use columns 2 and
        /// 3. Carry-forward uses 3 and 4, because its hidden days column sits at index 2.
        /// </summary>
        public void TabGridDisable()
        {
            // With EditSettings set to null, each column falls back to its default editor.
            grConJobBrok.Columns[2].EditSettings = null;
            grConBrokII.Columns[2].EditSettings = null;
            // Only the carry-forward brokerage column's editor is cleared here. Its date column at
            // index 4 is only blocked from editing below.
            grConCarryBrok.Columns[3].EditSettings = null;
            grConDelBrok.Columns[2].EditSettings = null;
            grConTurnBrok.Columns[2].EditSettings = null;
            grConJobBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConJobBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConBrokII.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConBrokII.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConCarryBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConCarryBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConDelBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConDelBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConTurnBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConTurnBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
        }

        /// <summary>
        /// Completes the charge-code request. It puts a ChargeCode lookup on the extra-charge
        /// brokerage column and a day/month/year date editor on its valid-upto column, and enables
        /// editing of both. In direct-open mode, it also focuses the row that matches the supplied
        /// client row and enables Save.
        /// </summary>
        private void lowebsrv_GetChargeCodeMasterCompleted(object sender, FenraTo.MasterProxy.GetChargeCodeMasterCompletedEventArgs e)
        {
            // Detached through the field, which holds whichever client was created last.
            lowebsrv.GetChargeCodeMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetChargeCodeMasterCompletedEventArgs>(this.lowebsrv_GetChargeCodeMasterCompleted);
            List<getchargecodemaster> GetChargeCodeMasterList = null;

            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<getchargecodemaster>>(e.Result, e.Error, out GetChargeCodeMasterList))
                {
                    // The lookup both shows and stores ChargeCode. A cell therefore holds the code
                    // itself, which Assign later sends.
                    DevExpress.Xpf.Grid.LookUp.LookUpEditSettings ValCarybroksettings = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
                    DevExpress.Xpf.Editors.Settings.DateEditSettings ValidDateCarrybroksettings = new DevExpress.Xpf.Editors.Settings.DateEditSettings();
                    ValidDateCarrybroksettings.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                    ValidDateCarrybroksettings.Mask = "dd/MM/yyyy";
                    ValidDateCarrybroksettings.DisplayFormat = "dd/MM/yyyy";
                    ValidDateCarrybroksettings.MaskUseAsDisplayFormat = true;

                    ValCarybroksettings.AutoComplete = true;
                    ValCarybroksettings.PopupWidth = 300;
                    ValCarybroksettings.ItemsSource = GetChargeCodeMasterList;
                    ValCarybroksettings.DisplayMember = "ChargeCode";
                    ValCarybroksettings.ValueMember = "ChargeCode";


                    // Column 2 is the brokerage code and column 3 the valid-upto date, as defined
                    // in GridColumnGenerator.
                    grConBrokII.Columns[2].EditSettings = ValCarybroksettings;
                    grConBrokII.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConBrokII.Columns[3].EditSettings = ValidDateCarrybroksettings;
                    grConBrokII.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    // Removing before adding keeps exactly one CellValueChanged subscription,
                    // however many times this reply arrives.
                    grVwBrokII.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwBrokII_CellValueChanged);
                    grVwBrokII.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwBrokII_CellValueChanged);

                    // In direct-open mode, the first row whose trimmed exchange and book match the
                    // supplied row is focused and selected, so the user lands on it.
                    if (ClientRow != null)
                    {
                        // Matched on the displayed book text, BOOKBROKII, not on the book code.
                        getclientmasterbrok lochargesList = lochargesbrok.Where(x => x.EXCHBROKII.Trim() == ClientRow.CEXCHCODE.Trim() && x.BOOKBROKII.Trim() == ClientRow.CBOOKTYPE.Trim()).FirstOrDefault();
                        if (lochargesList != null)
                        {
                            var index = lochargesbrok.IndexOf(lochargesList);
                            grConBrokII.SelectedItem = lochargesList;
                            var rowHande = lochargesbrok.IndexOf(lochargesList);
                            grConBrokII.View.FocusedRowHandle = rowHande;
                            grConBrokII.SelectItem(rowHande);
                        }
                        // Save is enabled explicitly, because in this mode the edit button is
                        // hidden and editing begins automatically.
                        crud.SetEnable(ButtonType.Save, true);
                    }
                }

            }
        }

        /// <summary>
        /// Completes the brokerage lookup request. According to the tab selected when the reply
        /// arrives, it puts a BrokCode lookup on the brokerage code column and a shared
        /// day/month/year date editor on the valid-upto column. Tab 0 uses list 0 for jobbing. Tab
        /// 1 uses list 1 for carry-forward and list 2 for delivery. Tab 2 uses list 0 for turnover.
        /// </summary>
        private void lowebsrv_GetBrokMasterCompleted(object sender, FenraTo.MasterProxy.GetBrokMasterCompletedEventArgs e)
        {

            lowebsrv.GetBrokMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetBrokMasterCompletedEventArgs>(this.lowebsrv_GetBrokMasterCompleted);
            List<ListContainer> _ClientMasterList = null;
            // Nothing is configured on a failed or undecodable reply, and those columns stay
            // read-only.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out _ClientMasterList))
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEditSettings ValBrokJobsettings = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
                DevExpress.Xpf.Grid.LookUp.LookUpEditSettings ValBrokCarrysettings = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
                DevExpress.Xpf.Grid.LookUp.LookUpEditSettings ValBrokTurnsettings = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();

                // The same date editor settings object is given to every date column this reply
                // configures. On tab 1 that means both carry-forward and delivery.
                DevExpress.Xpf.Editors.Settings.DateEditSettings ValidDateCarrybroksettings = new DevExpress.Xpf.Editors.Settings.DateEditSettings();

                ValidDateCarrybroksettings.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                ValidDateCarrybroksettings.Mask = "dd/MM/yyyy";
                ValidDateCarrybroksettings.DisplayFormat = "dd/MM/yyyy";
                ValidDateCarrybroksettings.MaskUseAsDisplayFormat = true;

                ValBrokJobsettings.AutoComplete = true;
                ValBrokJobsettings.PopupWidth = 300;
                ValBrokCarrysettings.AutoComplete = true;
                ValBrokCarrysettings.PopupWidth = 300;
                ValBrokTurnsettings.AutoComplete = true;
                ValBrokTurnsettings.PopupWidth = 300;

                // The tab index is read when the reply arrives, not when the request was sent.
                if (tabControl.SelectedIndex == 0) //Job Related
                {
                    ValBrokTurnsettings.ItemsSource = DeCompressor.Execute<List<getbrokcodemaster>>(_ClientMasterList[0].ListItem);
                    ValBrokTurnsettings.DisplayMember = "BrokCode";
                    ValBrokTurnsettings.ValueMember = "BrokCode";

                    grConJobBrok.Columns[2].EditSettings = ValBrokTurnsettings;
                    grConJobBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConJobBrok.Columns[3].EditSettings = ValidDateCarrybroksettings;
                    grConJobBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }

                else if (tabControl.SelectedIndex == 1) //Delivery Related 
                {
                    // Carry-forward lookup values come from list 1 and go on column 3, past the
                    // hidden days column. The carry date is column 4.
                    ValBrokJobsettings.ItemsSource = DeCompressor.Execute<List<getbrokcodemaster>>(_ClientMasterList[1].ListItem);
                    ValBrokJobsettings.DisplayMember = "BrokCode";
                    ValBrokJobsettings.ValueMember = "BrokCode";

                    grConCarryBrok.Columns[3].EditSettings = ValBrokJobsettings;
                    grConCarryBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConCarryBrok.Columns[4].EditSettings = ValidDateCarrybroksettings;
                    grConCarryBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    // Carry-forward gets both CellValueChanged, for the default-row rule, and
                    // CellValueChanging, for the "Mark this to All?" prompt. Each is removed and
                    // re-added so that only one subscription remains.
                    grVwCarryBrok.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwCarryBrok_CellValueChanged);
                    grVwCarryBrok.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwCarryBrok_CellValueChanged);
                    // Only carry-forward uses CellValueChanging for fill-down. The other grids use
                    // FocusedColumnChanged.
                    grVwCarryBrok.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwCarryBrok_CellValueChanging);
                    grVwCarryBrok.CellValueChanging += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwCarryBrok_CellValueChanging);

                    ValBrokCarrysettings.ItemsSource = DeCompressor.Execute<List<getbrokcodemaster>>(_ClientMasterList[2].ListItem);
                    ValBrokCarrysettings.DisplayMember = "BrokCode";
                    ValBrokCarrysettings.ValueMember = "BrokCode";

                    grConDelBrok.Columns[2].EditSettings = ValBrokCarrysettings;
                    grConDelBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConDelBrok.Columns[3].EditSettings = ValidDateCarrybroksettings;
                    grConDelBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grVwDelbrok.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwDelbrok_CellValueChanged);
                    grVwDelbrok.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwDelbrok_CellValueChanged);
                }

                else if (tabControl.SelectedIndex == 2) //Turnover Related
                {
                    // Turnover uses list 0 of its own "turnmast" reply.
                    ValBrokJobsettings.ItemsSource = DeCompressor.Execute<List<getbrokcodemaster>>(_ClientMasterList[0].ListItem);
                    ValBrokJobsettings.DisplayMember = "BrokCode";
                    ValBrokJobsettings.ValueMember = "BrokCode";

                    grConTurnBrok.Columns[2].EditSettings = ValBrokJobsettings;
                    grConTurnBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    grConTurnBrok.Columns[3].EditSettings = ValidDateCarrybroksettings;
                    grConTurnBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grVwTurnbrok.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwTurnbrok_CellValueChanged);
                    grVwTurnbrok.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwTurnbrok_CellValueChanged);
                }
            }

        }

        /// <summary>
        /// Double-clicking an extra-charge row opens the charges master in a new tab, preset to
        /// that row's brokerage code. It needs a focused row, and it reads the code from
        /// SelectedItem.
        /// </summary>
        private void grVwBrokII_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            try
            {
                if (grConBrokII.GetFocusedRow() != null)
                {
                    string BROKCDBROKII = string.Empty;

                        BROKCDBROKII = ((getclientmasterbrok)(grConBrokII.SelectedItem)).BROKCDBROKII;
                  
                   // The code goes both to the constructor and into the screen's code box.
                   Master.ExtraChargesMaster.GlobalCharges Glocharges = new Master.ExtraChargesMaster.GlobalCharges(BROKCDBROKII);
                   Glocharges.ctxtchargecode.Text = BROKCDBROKII;
                   Glocharges.ActAsTabControl = true;


                    ActAsTabControl = true;
                    // The new tab's title is TitleHint followed by a fixed suffix.
                    this.AddTabItem(Glocharges, string.Format("{0}-ExtraLevies Brokerage Details", TitleHint));
            
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Opens the turnover brokerage master in a new tab, preset to the selected row's code.
        /// </summary>
        private void grVwTurnbrok_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            try
            {
                if (grConTurnBrok.GetFocusedRow() != null)
                {
                    string BROKCDTURNBROK = string.Empty;

                        BROKCDTURNBROK = ((getclientmasterbrok)(grConTurnBrok.SelectedItem)).BROKCDTURNBROK;
                    Master.BrokerageMaster.TurnOverBrokerage TurnBrok = new Master.BrokerageMaster.TurnOverBrokerage(BROKCDTURNBROK);
                    TurnBrok.ctxtBrokCode.Text = BROKCDTURNBROK;
                    TurnBrok.ActAsTabControl = true;

                    ActAsTabControl = true;
                    this.AddTabItem(TurnBrok, string.Format("{0}-Turnover Brokerage", TitleHint));

                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Opens the delivery brokerage master in a new tab, preset to the selected row's code.
        /// </summary>
        private void grVwDelbrok_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            try
            {
                if (grConDelBrok.GetFocusedRow() != null)
                {
                    string BROKCDDELBROK = string.Empty;

                        BROKCDDELBROK = ((getclientmasterbrok)(grConDelBrok.SelectedItem)).BROKCDDELBROK;

                    Master.BrokerageMaster.DeliveryBrokerage DelBrok = new Master.BrokerageMaster.DeliveryBrokerage(BROKCDDELBROK);
                    DelBrok.ctxtBrokCode.Text = BROKCDDELBROK;
                    DelBrok.ActAsTabControl = true;

                    ActAsTabControl = true;
                    this.AddTabItem(DelBrok, string.Format("{0}-Delivery Brokerage", TitleHint));
            
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Opens the carry-forward brokerage master in a new tab, preset to the selected row's
        /// code.
        /// </summary>
        private void grVwCarryBrok_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            try
            {
                if (grConCarryBrok.GetFocusedRow() != null)
                {
                    string BROKCARRYBROK = string.Empty;

                    BROKCARRYBROK = ((getclientmasterbrok)(grConCarryBrok.SelectedItem)).BROKCARRYBROK;

                    Master.BrokerageMaster.CarryForwardBrokerage CarryBrok = new Master.BrokerageMaster.CarryForwardBrokerage(BROKCARRYBROK);
                    CarryBrok.ctxtBrokCode.Text = BROKCARRYBROK;
                    CarryBrok.ActAsTabControl = true;

                    ActAsTabControl = true;
                    this.AddTabItem(CarryBrok, string.Format("{0}-Carryforward Brokerage", TitleHint));
            
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Opens the normal brokerage master in a new tab, preset to the selected jobbing row's
        /// code. Unlike the other four handlers, it does not set this control's ActAsTabControl.
        /// </summary>
        private void grVwjobbingbrok_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            try
            {
                if (grConJobBrok.GetFocusedRow() != null)
                {
                    string BROKCDJOBBROK = ((getclientmasterbrok)(grConJobBrok.SelectedItem)).BROKCDJOBBROK;

                    Master.BrokerageMaster.NormalBrokerage NormalBrok = new Master.BrokerageMaster.NormalBrokerage(BROKCDJOBBROK);
                    NormalBrok.ctxtBrokCode.Text = BROKCDJOBBROK;
                    NormalBrok.ActAsTabControl = true;
                    this.AddTabItem(NormalBrok, string.Format("{0}-Normal Brokerage", TitleHint));
            
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Drops the reference when the window closes.
        /// </summary>
        private void dxWindow_Closed(object sender, System.EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// While a carry-forward brokerage code is being changed, it asks "Mark this to All?". Yes
        /// writes the new value into the edited row and every row below it. Cancel sets
        /// _CancelBadla, which suppresses the prompt from then on. No skips it only this time.
        /// </summary>
        void grVwCarryBrok_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            // The field is read from the grid's current column rather than from the event's
            // column.
            string fieldName = grConCarryBrok.CurrentColumn.FieldName.ToString();
            if (fieldName == "BROKCARRYBROK")
            {
                if (!_CancelBadla)
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNo);
                    if (result == ErrorWindow.Result.Yes)
                    {
                        // For example, with rows 0 to 4 and an edit on row 2, rows 2, 3 and 4
                        // receive the new code, and rows 0 and 1 keep theirs.
                        int Rowid = e.RowHandle;

                        // The loop index is used as the row handle, so the fill runs in visible
                        // row order.
                        for (int i = Rowid; !(i > grConCarryBrok.VisibleRowCount - 1); i++)
                            grConCarryBrok.SetCellValue(i, "BROKCARRYBROK", e.Value.ToString());
                    }
                    else if (result == ErrorWindow.Result.Cancel)
                        _CancelBadla = true;
                }
            }
        }
        /// <summary>
        /// When focus leaves the jobbing brokerage code column, it offers to copy the current row's
        /// code down to every row below. It fires on every leave of that column, even when the
        /// value did not change, until the user chooses Cancel once.
        /// </summary>
        private void grVwjobbingbrok_FocusedColumnChanged(object sender, DevExpress.Xpf.Grid.FocusedColumnChangedEventArgs e)
        {
            // CurrCRUDState becomes null only in Dispose, so this guard stops the handler after
            // disposal.
            if (CurrCRUDState == null) return;
            int Rowid = grVwjobbingbrok.FocusedRowHandle;
            if (Rowid < 0) return;
            // The column just left decides whether the prompt appears, which is why OldColumn is
            // used.
            string fieldName = e.OldColumn != null ? e.OldColumn.FieldName : "";
            string cbrokContent = (grConJobBrok.GetCellValue(Rowid, "BROKCDJOBBROK")).ToString();
            // The value copied is the one the focused row holds once its editor has committed.
            if (fieldName == "BROKCDJOBBROK")
            {
                if (!_CancelJob)
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNo);
                    if (result == ErrorWindow.Result.Yes)
                    {
                        int _Rowid = Rowid;
                        // For example, with 6 rows and focus on row 1, rows 1 to 5 receive the
                        // code.
                        for (int i = _Rowid; !(i > grConJobBrok.VisibleRowCount - 1); i++)
                            grConJobBrok.SetCellValue(i, "BROKCDJOBBROK", cbrokContent);
                    }
                    else if (result == ErrorWindow.Result.Cancel)
                        _CancelJob = true;
                }
            }
        }
        /// <summary>
        /// Extra-charge version of the fill-down prompt, triggered on leaving BROKCDBROKII and
        /// suppressed for good by _CancelExtra.
        /// </summary>
        private void grVwBrokII_FocusedColumnChanged(object sender, DevExpress.Xpf.Grid.FocusedColumnChangedEventArgs e)
        {
            if (CurrCRUDState == null) return;
            int Rowid = grVwBrokII.FocusedRowHandle;
            if (Rowid < 0) return;
            string fieldName = e.OldColumn != null ? e.OldColumn.FieldName : "";
            string cbrokContent = (grConBrokII.GetCellValue(Rowid, "BROKCDBROKII")).ToString();
            if (fieldName == "BROKCDBROKII")
            {
                if (!_CancelExtra)
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNo);
                    if (result == ErrorWindow.Result.Yes)
                    {
                        int _Rowid = Rowid;
                        for (int i = _Rowid; !(i > grConBrokII.VisibleRowCount - 1); i++)
                            grConBrokII.SetCellValue(i, "BROKCDBROKII", cbrokContent);
                    }
                    else if (result == ErrorWindow.Result.Cancel)
                        _CancelExtra = true;
                }
            }
        }
        /// <summary>
        /// Delivery version of the fill-down prompt, triggered on leaving BROKCDDELBROK and
        /// suppressed for good by _CancelDelivery.
        /// </summary>
        private void grVwDelbrok_FocusedColumnChanged(object sender, DevExpress.Xpf.Grid.FocusedColumnChangedEventArgs e)
        {
            if (CurrCRUDState == null) return;
            int Rowid = grVwDelbrok.FocusedRowHandle;
            if (Rowid < 0) return;
            string fieldName = e.OldColumn != null ? e.OldColumn.FieldName : "";
            string cbrokContent = (grConDelBrok.GetCellValue(Rowid, "BROKCDDELBROK")).ToString();
            if (fieldName == "BROKCDDELBROK")
            {
                if (!_CancelDelivery)
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNo);
                    if (result == ErrorWindow.Result.Yes)
                    {
                        int _Rowid = Rowid;
                        for (int i = _Rowid; !(i > grConDelBrok.VisibleRowCount - 1); i++)
                            grConDelBrok.SetCellValue(i, "BROKCDDELBROK", cbrokContent);
                    }
                    else if (result == ErrorWindow.Result.Cancel)
                        _CancelDelivery = true;
                }
            }
        }
        /// <summary>
        /// Turnover version of the fill-down prompt, triggered on leaving BROKCDTURNBROK and
        /// suppressed for good by _CancelTurn.
        /// </summary>
        private void grVwTurnbrok_FocusedColumnChanged(object sender, DevExpress.Xpf.Grid.FocusedColumnChangedEventArgs e)
        {
            if (CurrCRUDState == null) return;
            int Rowid = grVwTurnbrok.FocusedRowHandle;
            if (Rowid < 0) return;
            string fieldName = e.OldColumn != null ? e.OldColumn.FieldName : "";
            string cbrokContent = (grConTurnBrok.GetCellValue(Rowid, "BROKCDTURNBROK")).ToString();
            if (fieldName == "BROKCDTURNBROK")
            {
                if (!_CancelTurn)
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNo);
                    if (result == ErrorWindow.Result.Yes)
                    {
                        int _Rowid = Rowid;
                        for (int i = _Rowid; !(i > grConTurnBrok.VisibleRowCount - 1); i++)
                            grConTurnBrok.SetCellValue(i, "BROKCDTURNBROK", cbrokContent);
                    }
                    else if (result == ErrorWindow.Result.Cancel)
                        _CancelTurn = true;
                }
            }
        }
        /// <summary>
        /// Context-menu delete for the jobbing grid. Like the Delete key, it protects rows dated
        /// 31/12/2999 and deletes only on Yes.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (grConJobBrok.IsValidRowHandle(grVwjobbingbrok.FocusedRowHandle))
            {
                string VALIDUPJOBBROK = (grConJobBrok.GetFocusedRowCellValue("VALIDUPJOBBROK")).ToString();
                // The text test depends on the date printing day-first with slashes under the
                // current culture.
                if (VALIDUPJOBBROK.Contains("31/12/2999"))
                {
                    MessageHelper.Show("Default date cannot be delete", "Message Box", true, grConJobBrok, grConJobBrok.Columns["BOOKJOBBROK"]);
                }
                else
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNoCancel);
                    if (result == ErrorWindow.Result.Yes)
                        grVwjobbingbrok.DeleteRow(grVwjobbingbrok.FocusedRowHandle);
                }
            }
        }
        private void deleteTurnRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (grConTurnBrok.IsValidRowHandle(grVwTurnbrok.FocusedRowHandle))
            {
                string VALIDUPTURNBROK = (grConTurnBrok.GetFocusedRowCellValue("VALIDUPTURNBROK")).ToString();
                if (VALIDUPTURNBROK.Contains("31/12/2999"))
                {
                    MessageHelper.Show("Default date cannot be delete", "Message Box", true, grConTurnBrok, grConTurnBrok.Columns["BOOKTURNBROK"]);
                }
                else
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNoCancel);
                    if (result == ErrorWindow.Result.Yes)
                        grVwTurnbrok.DeleteRow(grVwTurnbrok.FocusedRowHandle);
                }
            }
        }
        private void deleteDelRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (grConDelBrok.IsValidRowHandle(grVwDelbrok.FocusedRowHandle))
            {
                string VALIDUPDELBROK = (grConDelBrok.GetFocusedRowCellValue("VALIDUPDELBROK")).ToString();
                if (VALIDUPDELBROK.Contains("31/12/2999"))
                {
                    MessageHelper.Show("Default date cannot be delete", "Message Box", true, grConDelBrok, grConDelBrok.Columns["BOOKDELBROK"]);
                }
                else
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNoCancel);
                    if (result == ErrorWindow.Result.Yes)
                        grVwDelbrok.DeleteRow(grVwDelbrok.FocusedRowHandle);
                }

            }
        }
        private void deleteCarryRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (grConCarryBrok.IsValidRowHandle(grVwCarryBrok.FocusedRowHandle))
            {
                string VALIDUPCARRYBROK = (grConCarryBrok.GetFocusedRowCellValue("VALIDUPCARRYBROK")).ToString();
                if (VALIDUPCARRYBROK.Contains("31/12/2999"))
                {
                    MessageHelper.Show("Default date cannot be delete", "Message Box", true, grConCarryBrok, grConCarryBrok.Columns["BOOKCARRYBROK"]);
                }
                else
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNoCancel);
                    if (result == ErrorWindow.Result.Yes)
                        grVwCarryBrok.DeleteRow(grVwCarryBrok.FocusedRowHandle);
                }
            }
        }
        /// <summary>
        /// Context-menu delete for the extra-charge grid, with the same protected-date rule. After
        /// deleting, it refreshes the row now at the focused handle and the whole grid.
        /// </summary>
        private void deleteBrokIIRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (grConBrokII.IsValidRowHandle(grVwBrokII.FocusedRowHandle))
            {
                string VALIDUPBROKII = (grConBrokII.GetFocusedRowCellValue("VALIDUPBROKII")).ToString();
                if (VALIDUPBROKII.Contains("31/12/2999"))
                {
                    MessageHelper.Show("Default date cannot be delete", "Message Box", true, grConBrokII, grConBrokII.Columns["BOOKBROKII"]);
                }
                else
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNoCancel);
                    if (result == ErrorWindow.Result.Yes)
                    {
                        // Once the row is deleted, the focused handle moves to a neighbouring row,
                        // and that is the row refreshed next.
                        grVwBrokII.DeleteRow(grVwBrokII.FocusedRowHandle);
                        grConBrokII.RefreshRow(grVwBrokII.FocusedRowHandle);
                        grConBrokII.RefreshData();
                    }
                }
            }

        }
        /// <summary>
        /// Delete key for the extra-charge grid, with the same protected-date check and Yes-only
        /// delete as the jobbing grid.
        /// </summary>
        private void grConBrokII_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Delete)
            {
                if (grConBrokII.IsValidRowHandle(grVwBrokII.FocusedRowHandle))
                {
                    string VALIDUPBROKII = (grConBrokII.GetFocusedRowCellValue("VALIDUPBROKII")).ToString();
                    if (VALIDUPBROKII.Contains("31/12/2999"))
                    {
                        MessageHelper.Show("Default date cannot be delete", "Message Box", true, grConBrokII, grConBrokII.Columns["BOOKBROKII"]);
                        return;
                    }
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNoCancel);
                    if (result == ErrorWindow.Result.Yes)
                        grVwBrokII.DeleteRow(grVwBrokII.FocusedRowHandle);
                }
            }
        }
        /// <summary>
        /// In the carry-forward grid, Tab re-registers the valid-upto handler and Delete removes
        /// the focused row under the protected-date rule.
        /// </summary>
        private void grConCarryBrok_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            // Removing then adding on Tab leaves exactly one CellValueChanged subscription, even
            // if the editors were never loaded.
            if (e.Key == Key.Tab)
            {
                grVwCarryBrok.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwCarryBrok_CellValueChanged);
                grVwCarryBrok.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.grVwCarryBrok_CellValueChanged);
            }

            else if (e.Key == Key.Delete)
            {
                if (grConCarryBrok.IsValidRowHandle(grVwCarryBrok.FocusedRowHandle))
                {
                    string VALIDUPCARRYBROK = (grConCarryBrok.GetFocusedRowCellValue("VALIDUPCARRYBROK")).ToString();
                    if (VALIDUPCARRYBROK.Contains("31/12/2999"))
                    {
                        MessageHelper.Show("Default date cannot be delete", "Message Box", true, grConCarryBrok, grConCarryBrok.Columns["BOOKCARRYBROK"]);
                        return;
                    }
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNoCancel);
                    if (result == ErrorWindow.Result.Yes)
                        grVwCarryBrok.DeleteRow(grVwCarryBrok.FocusedRowHandle);
                }
            }
        }
        private void grConDelBrok_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Delete)
            {
                if (grConDelBrok.IsValidRowHandle(grVwDelbrok.FocusedRowHandle))
                {
                    string VALIDUPDELBROK = (grConDelBrok.GetFocusedRowCellValue("VALIDUPDELBROK")).ToString();
                    if (VALIDUPDELBROK.Contains("31/12/2999"))
                    {
                        MessageHelper.Show("Default date cannot be delete", "Message Box", true, grConDelBrok, grConDelBrok.Columns["BOOKDELBROK"]);
                        return;
                    }
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNoCancel);
                    if (result == ErrorWindow.Result.Yes)
                        grVwDelbrok.DeleteRow(grVwDelbrok.FocusedRowHandle);
                }
            }
        }
        private void grConTurnBrok_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Delete)
            {
                if (grConTurnBrok.IsValidRowHandle(grVwTurnbrok.FocusedRowHandle))
                {
                    string VALIDUPTURNBROK = (grConTurnBrok.GetFocusedRowCellValue("VALIDUPTURNBROK")).ToString();
                    if (VALIDUPTURNBROK.Contains("31/12/2999"))
                    {
                        MessageHelper.Show("Default date cannot be delete", "Message Box", true, grConTurnBrok, grConTurnBrok.Columns["BOOKTURNBROK"]);
                        return;
                    }
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNoCancel);
                    if (result == ErrorWindow.Result.Yes)
                        grVwTurnbrok.DeleteRow(grVwTurnbrok.FocusedRowHandle);
                }
            }
        }

        /// <summary>
        /// Fixed title for the host that shows this control.
        /// </summary>
        public string GetTitle()
        {
            return "Brokerage Details";
        }
        /// <summary>
        /// Returns null, so the host gets no control to focus first.
        /// </summary>
        public Control DefaultFocusableControl { get { return null; } }
    }

}
