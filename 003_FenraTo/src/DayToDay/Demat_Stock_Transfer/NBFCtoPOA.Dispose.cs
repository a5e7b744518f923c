/*
 * Tears down the NBFCtoPOA control so that its UI elements, service proxies and data lists hold no
 * more references. Dispose first detaches event handlers from the editors and grid, then
 * unsubscribes and aborts each web-service proxy, then empties the lists and resets the scalar
 * fields. After that it unbinds and nulls the controls. It finishes by clearing LayoutRoot and the
 * control's own DataContext and Content. Every step works on fields shared by the other parts of
 * this partial class, and many are used without a null check, so those fields must still be set
 * when Dispose runs.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Markup;
using FenraTo.DayToDayProxy;
using FenraTo.MainReportProxy;
using FenraTo.SystemSupportProxy;
using System.Security.Permissions;
using System.Windows.Threading;
using AppControls;
using FenraTo.QueryDataProxy;
using DevExpress.Xpf.Core.FilteringUI;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Bars;
using System.Security.Principal;

namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    /// <summary>
    /// Interaction logic for NBFCtoPOA.xaml
    /// </summary>
    public partial class NBFCtoPOA : BaseControl, IBaseControl
    {
        /// <summary>
        /// Must run at most once per instance. For example, dtend is nulled further down but has
        /// its Validate handler removed here without a guard, so a second call would throw a
        /// NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            // In WPF, Loaded fires each time the element joins a loaded visual tree. Removing the
            // handler keeps NBFCtoPOA_Loaded from running on a control that has already been torn
            // down.
            Loaded -= new System.Windows.RoutedEventHandler(NBFCtoPOA_Loaded);
            // Writing null through the indexer keeps each key in the control's ResourceDictionary.
            // It drops the converter and template objects stored under those keys.
            Resources["GridRunTimeStatusConverter"] = null;
            Resources["greenBackgroundTemplateRow"] = null;
            Resources["gridHeaderTemplate"] = null;
            btnenddt.Click -= new System.Windows.Input.MouseButtonEventHandler(btnenddt_Click);
            dtend.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(End_Validate);
            // chkallSelctn is the only editor in this group that is checked for null. The others
            // are dereferenced directly, so they are expected to exist.
            if (chkallSelctn != null) chkallSelctn.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkallSelctn_EditValueChanged);
            lebrdetails.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lebrdetails_popupclosed);
            lebrdetails.PopupOpened -= new System.Windows.RoutedEventHandler(lebrdetails_PopupOpened);
            brtable.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(demotable_CellValueChanging);
            viewnbfctopoa.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(viewnbfctopoa_ShowingEditor);
            leBenSelctndetails.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leBenSelctndetails_PopupClosed);
            cmbmultislctn.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cmbmultislctn_PopupClosed);
            cmbmultislctn.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(cmbmultislctn_SelectedIndexChanged);
            leDpdetails.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leDpdetails_popupclosed);
            leDpdetails1.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(leDpdetails1_SelectedIndexChanged);

            // The completed handlers are removed before Abort. A completion callback raised after
            // this point then has no path into handlers whose fields are about to be nulled.
            if (_proxyday != null)
            {
                _proxyday.getBentoBendetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.getBentoBendetailsCompletedEventArgs>(_proxyday_getBentoBendetailsCompleted);
                _proxyday.SaveBentoBenCompleted -= new EventHandler<FenraTo.DayToDayProxy.SaveBentoBenCompletedEventArgs>(_proxyday_SaveBentoBenCompleted);
                _proxyday.GetFirmMasterCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
                _proxyday.getNBFCtoPOAdetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.getNBFCtoPOAdetailsCompletedEventArgs>(_proxyday_getNBFCtoPOAdetailsCompleted);
                _proxyday.SaveNBFCtoPOACompleted -= new EventHandler<FenraTo.DayToDayProxy.SaveNBFCtoPOACompletedEventArgs>(_proxyday_SaveNBFCtoPOACompleted);
                // Abort closes the client without waiting for calls that are still in flight. The
                // field is then nulled outside the guard, which is harmless when it was already
                // null.
                _proxyday.Abort();
            }
            _proxyday = null;
            // For this proxy, Abort runs before the handler is removed. The field is set to null
            // inside the guard, so a proxy that was already null is left alone.
            if (_proxySys != null)
            {
                _proxySys.Abort();
                _proxySys.getBranchCodeCompleted -= new System.EventHandler<FenraTo.SystemSupportProxy.getBranchCodeCompletedEventArgs>(_proxySys_getBranchCodeCompleted);
                _proxySys = null;
            }
            // The two MainReport clients each drop only the completed events they subscribed to,
            // and then they are aborted. Both fields end up null whether or not a client existed.
            if (loMainWebSrv != null)
            {
                loMainWebSrv.getSettlementmasterCompleted -= new System.EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                loMainWebSrv.getOtherFirmSettlementmasterCompleted -= new System.EventHandler<FenraTo.MainReportProxy.getOtherFirmSettlementmasterCompletedEventArgs>(loMainWebSrv_getOtherFirmSettlementmasterCompleted);
                loMainWebSrv.Abort();
            }
            loMainWebSrv = null;
            if (loMainWebSrv2 != null)
            {
                loMainWebSrv2.getSettlementmasterwithtwodatesCompleted -= new System.EventHandler<FenraTo.MainReportProxy.getSettlementmasterwithtwodatesCompletedEventArgs>(loMainWebSrv2_getSettlementmasterwithtwodatesCompleted);
                loMainWebSrv2.Abort();
            }
            loMainWebSrv2 = null;
            // The query-data client follows the same order: it unsubscribes GetBenidCompleted,
            // aborts, and then the field is cleared.
            if (loData != null)
            {
                loData.GetBenidCompleted -= new System.EventHandler<FenraTo.QueryDataProxy.GetBenidCompletedEventArgs>(loData_GetBenidCompleted);
                loData.Abort();
            }
            loData = null;

            // A chained assignment sets both ErrMesg and text to null.
            text = ErrMesg = null;
            if (sw != null) sw = null;

            // _Benid is cleared before it is nulled, so any other holder of the same list instance
            // also sees it empty. The same Clear-then-null pattern applies to the lists below.
            _Benid.Clear();
            _Benid = null;
            // InitializeComponent returns early while _contentLoaded is true. Resetting it lets a
            // later InitializeComponent call load the XAML again.
            _contentLoaded = false;
            shortg = permissble = null;
            rowhandle = 0;
            // A chained assignment nulls five string or object fields in one statement.
            _Nodel = _Physical = _Demat = _Settlement = _SettlementAlias = null;
            _Exchanges = null;
            _Values = null;
            mTemp.Clear();
            mTemp = null;
            _ListFilled.Clear();
            _ListFilled = null;
            _listselected.Clear();
            _listselected = null;
            _settlement = 0;
            _TotalCount = 0;
            btnbasic = null;
            // The handler is removed only when the button exists, but btntransdt is nulled in
            // either case.
            if (btntransdt != null) btntransdt.Click -= new System.Windows.Input.MouseButtonEventHandler(DateSearchClick_Click);
            btntransdt = null;
            poaobj.DataContext = null;
            poaobj = null;
            // This removes every tab item before the date editors below are emptied and released.
            TabControl.Items.Clear();
            // Each date editor has Clear called on it before its field is nulled. None of these
            // calls is guarded, so all twelve editors must still be set at this point.
            dtexecdt.Clear();
            dtexecdt = null;
            dtend.Clear();
            dtend = null;
            dtFinUpto.Clear();
            dtFinUpto = null;
            dtfutdate.Clear();
            dtfutdate = null;
            dtMarket.Clear();
            dtMarket = null;
            dtpoadt.Clear();
            dtpoadt = null;
            dtpledgedate.Clear();
            dtpledgedate = null;
            dtpoadate.Clear();
            dtpoadate = null;
            dtSpandate.Clear();
            dtSpandate = null;
            dtstart.Clear();
            dtstart = null;
            dttrandt.Clear();
            dttrandt = null;
            dtVar.Clear();
            dtVar = null;
            dttrasdate.Clear();
            dttrasdate = null;
            exch = null;
            // For each layout group, the DataContext is cleared first so its bindings stop
            // resolving against the old data, and then the field is released.
            gbendpcd.DataContext = null;
            gbendpcd = null;
            gbendpid.DataContext = null;
            gbendpid = null;
            gbkty.DataContext = null;
            gbkty = null;
            gclcd.DataContext = null;
            gclcd = null;
            gclname.DataContext = null;
            gclname = null;
            gExchcode.DataContext = null;
            gExchcode = null;
            gpermissible.DataContext = null;
            gpermissible = null;
            gPledgeQty.DataContext = null;
            gPledgeQty = null;
            gClntStatus.DataContext = null;
            gClntStatus = null;
            gpoacldpcd.DataContext = null;
            gpoacldpcd = null;
            gpoacldpid.DataContext = null;
            gpoacldpid = null;
            gscripcd.DataContext = null;
            gscripcd = null;
            gscripname.DataContext = null;
            gscripname = null;
            gsett.DataContext = null;
            gsett = null;
            gshortg.DataContext = null;
            gshortg = null;
            gstkavailable.DataContext = null;
            gstkavailable = null;
            gtotalshortg.DataContext = null;
            gtotalshortg = null;
            lcBenificiaryFilter2 = null;
            lcBenificiaryFilter = null;
            leDpdetails.DataContext = null;
            // leDpdetails is emptied and unbound here, after its PopupClosed handler was removed
            // near the top. currentBenRow is dropped before the editor field itself is nulled.
            leDpdetails.Clear();
            currentBenRow = null;
            leDpdetails = null;
            // The lookup and combo editors below are guarded, and their DisplayMember, ValueMember
            // and ItemsSource are reset to break the item bindings. Each field is nulled after the
            // guard, whether or not the editor existed.
            if (leExchBookType != null)
            {
                leExchBookType.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(leExchBookType_SelectedIndexChanged);
                leExchBookType.DisplayMember = null;
                leExchBookType.DataContext = null;
                leExchBookType.ItemsSource = null;
            }
            leExchBookType = null;
            if (leExchBookType2 != null)
            {
                leExchBookType2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leExchBookType2_PopupClosed);
                leExchBookType2.DataContext = null;
                leExchBookType2.ItemsSource = null;
            }
            leExchBookType2 = null;
            if (cmbmultislctn != null)
            {
                // The SelectedIndexChanged handler was already removed near the top. Removing a
                // delegate that is no longer attached is a no-op for a .NET event, so this second
                // removal changes nothing.
                cmbmultislctn.Clear();
                cmbmultislctn.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(cmbmultislctn_SelectedIndexChanged);
                cmbmultislctn.DisplayMember = null;
                cmbmultislctn.ValueMember = null;
                cmbmultislctn.ItemsSource = null;
                cmbmultislctn.DataContext = null;
            }
            cmbmultislctn = null;
            if (leFirm != null)
            {
                leFirm.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(leFirm_SelectedIndexChanged);
                leFirm.DisplayMember = null;
                leFirm.ValueMember = null;
                leFirm.DataContext = null;
                leFirm.ItemsSource = null;
            }
            leFirm = null;
            listFirm.Clear();
            listFirm = null;
            listnbfctopoa.Clear();
            listnbfctopoa = null;
            lstOpnType.Clear();
            lstOpnType = null;
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            lstStlemntMstr.Clear();
            lstStlemntMstr = null;
            lstStlemntMstr2.Clear();
            lstStlemntMstr2 = null;
            lyDpCode.DataContext = null;
            lyDpCode = null;
            mList.Clear();
            mList = null;
            listexchben = null;
            // param is assigned a new modNBFCtoPOAparam and then set to null on the next line, so
            // the field ends up null.
            param = new Model.modNBFCtoPOAparam();
            param = null;
            SortingFlag = false;
            txtreason.Clear();
            txtreason.DataContext = null;
            txtreason = null;
            if (cmbStatus != null)
            {
                cmbStatus.DisplayMember = null;
                cmbStatus.ItemsSource = null;
                cmbStatus.DataContext = null;
            }
            // cmbPledgeCode is rebound to lstCode with index 0 before the field is released.
            // Unlike cmbStatus, which is nulled after its guard, this field is nulled only inside
            // the guard.
            if (cmbPledgeCode != null)
            {
                cmbPledgeCode.ItemsSource = lstCode;
                cmbPledgeCode.DisplayMember = null;
                cmbPledgeCode.ValueMember = null;
                cmbPledgeCode.SelectedIndex = 0;
                cmbPledgeCode = null;
            }
            cmbStatus = null;
            // A chained assignment nulls twelve label fields at once.
            lblvardt = lblstartdt = lblSpandate = lblsett2 = lblpoadate = lblpoa = lblpledgedate = lblmarketdt = lblfund = lblfutdate = lblenddt = lblFinUpto = null;
            sRepHdr = null;
            FormType = null;
            leBenSelctndetails.DataContext = null;
            leBenSelctndetails.Clear();
            leBenSelctndetails = null;
            lytItmBenSelctn.DataContext = null;
            lytItmBenSelctn = null;
            lytItmCompSelctn.DataContext = null;
            lytItmCompSelctn = null;
            lytReason.DataContext = null;
            lytReason = null;
            lytStatus.DataContext = null;
            lytStatus = null;
            mTempDpidCd.Clear();
            mTempDpidCd = null;
            lstOpnTypeStauts.Clear();
            lstOpnTypeStauts = null;
            // listBentoBen is the only list in this stretch that is checked before Clear.
            // _BenSelcnlist and the others are cleared unconditionally.
            if (listBentoBen != null) listBentoBen.Clear();
            listBentoBen = null;
            _BenSelcnlist.Clear();
            _BenSelcnlist = null;
            selectditem = null;
            // The grid's columns and DataContext are cleared only when it still has an
            // ItemsSource. gridnbfctopoa is nulled either way.
            if (gridnbfctopoa.ItemsSource != null)
            {
                gridnbfctopoa.ItemsSource = null;
                gridnbfctopoa.Columns.Clear();
                gridnbfctopoa.DataContext = null;
            }
            gridnbfctopoa = null;
            if (viewnbfctopoa != null)
            {
                viewnbfctopoa.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(viewnbfctopoa_CellValueChanged);
                viewnbfctopoa.DataContext = null;
            }

            // GetGridControl returns the grid inside the lookup's popup. The check avoids
            // dereferencing null when no popup grid exists.
            if (lebrdetails != null && lebrdetails.GetGridControl() != null)
            {
                lebrdetails.ItemsSource = null;
                lebrdetails.PopupContentTemplate = null;
                lebrdetails.GetGridControl().Columns.Clear();
            }
            if (leDpdetails1 != null && leDpdetails1.GetGridControl() != null)
            {
                leDpdetails1.ItemsSource = null;
                leDpdetails1.PopupContentTemplate = null;
                leDpdetails1.GetGridControl().Columns.Clear();
            }
            // The total and group summaries are cleared before the ItemsSource and columns are
            // removed. The fields generateCol, brtable and brgrid are then dropped together.
            if (brgrid != null)
            {
                brgrid.DataContext = null;
                brgrid.TotalSummary.Clear();
                brgrid.GroupSummary.Clear();
                brgrid.ItemsSource = null;
                brgrid.Columns.Clear();
            }
            generateCol = null;
            brtable = null;
            brgrid = null;
            // The roles proxy is aborted, then its GetRolesDetailsCompleted handler is removed,
            // and then it is nulled inside the guard.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.GetRolesDetailsCompleted -= new System.EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }
            lcStr = null;
            // viewnbfctopoa is nulled only here, after the grids and lookups that were bound to it
            // have been cleared above.
            viewnbfctopoa = null;

            // Clearing LayoutRoot's and this control's DataContext stops values from being
            // inherited down the tree. Setting Content to null then detaches the visual tree from
            // the control before the LayoutRoot field is released.
            LayoutRoot.DataContext = null;
            this.DataContext = null;
            this.Content = null;
            LayoutRoot = null;
        }
    }
}
