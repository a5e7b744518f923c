/*
 * Tears down the screen so it can be discarded. It drops cached lists, filter criteria and flags,
 * then aborts each service proxy that exists and detaches its completion handlers. Next it unhooks
 * UI event handlers, and finally it sets controls, layout items and string state to null. Order
 * matters: each handler is removed from a control or proxy before the field holding that object is
 * nulled, because `-=` on a null field would throw. Proxies are null-checked, but controls are
 * used unchecked, so the method expects the visual fields to still be set.
 */
#region USING DIRECTIVES
using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Markup;

using AppControls;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using Model;

#endregion
namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    public partial class NotionalProfitLossDerScreen : BaseControl, IBaseControl
    {
        /// <summary>
        /// Must run at most once per instance. `ctxtAccCode`, `txtAccCode` and other controls are
        /// dereferenced without null checks and are nulled near the end, so a second call throws a
        /// `NullReferenceException`.
        /// </summary>
        public void Dispose()
        {
            // Only the references are dropped; the lists are not cleared, so any other holder of
            // them still sees their items.
            _listSettlementEntity = null;
            _listFinancialSorting = null;
            listClients = null;
            _listNotionalProfitLossDerEntity = null;
            objNotPrfLossFilterCriteria = null;
            ISOkClick = false;
            IsBrowseClick = false;
            IsPrintClick = false;

            if (objQuanevo != null)
            {
                // `Abort` is called before the handlers are removed and the field is nulled. Each
                // `Completed` handler is removed using the same method it was added with, because
                // `-=` only matches a delegate with the same target and method.
                objQuanevo.Abort();
                objQuanevo.getScripMasterCompleted -= new EventHandler<getScripMasterCompletedEventArgs>(objQuanevo_getScripMasterCompleted);
                // Two different handlers are detached from `getSettlementDetailsCompleted`.
                // Removing a delegate that was never added is a no-op, so both lines are harmless
                // whichever one was subscribed.
                objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted1);
                objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                objQuanevo.getNotionalProfitLossCompleted -= new EventHandler<getNotionalProfitLossCompletedEventArgs>(objQuanevo_getNotionalProfitLossCompleted);
                objQuanevo.getDematClientLstCompleted -= new EventHandler<getDematClientLstCompletedEventArgs>(objQuanevo_getDematClientLstCompleted);
                objQuanevo.getDematpluspledgeholdingCompleted -= new EventHandler<getDematpluspledgeholdingCompletedEventArgs>(objQuanevo_getDematpluspledgeholdingCompleted);
                objQuanevo.getClientListCompleted -= new EventHandler<FenraTo.QueryDataProxy.getClientListCompletedEventArgs>(objQuanevo_getClientListCompleted);
                objQuanevo.GetRolesDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetRolesDetailsCompletedEventArgs>(objQuanevo_GetRolesDetailsCompleted);
            }

            if (objReport != null)
            {
                objReport.Abort();
                objReport.ExportNotionalProfitLossRptCompleted -= new EventHandler<ExportNotionalProfitLossRptCompletedEventArgs>(objReport_ExportNotionalProfitLossRptCompleted);
                objReport.ExportShareIOReportNameCompleted -= new EventHandler<ExportShareIOReportNameCompletedEventArgs>(objReport_ExportShareIOReportNameCompleted);
            }

            if (_MainReportProxy != null)
            {
                _MainReportProxy.Abort();
                _MainReportProxy.getClientlisttableCompleted -= new EventHandler<FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs>(_MainReportProxy_getClientlisttableCompleted);
            }

            // This proxy only gets `Abort` and null; no completion handler is detached from it
            // here.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            // The three guarded proxies are nulled only after their blocks, so the null checks
            // above still see the live instances.
            objQuanevo = null;
            objReport = null;
            _MainReportProxy = null;

            ctxtAccCode.LostFocus -= new System.Windows.RoutedEventHandler(ctxtAccCode_LostFocus);

            if (mSearchBox != null)
            {
                // Clearing `ItemsSource` makes the search grid release its rows even if the search
                // box object stays referenced elsewhere.
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
            }

            txtAccCode.SelectedIndexChanged -= new RoutedEventHandler(txtAccCode_SelectedIndexChanged);
            cboOutputCriteria.SelectedIndexChanged -= new RoutedEventHandler(cboOutputCriteria_SelectedIndexChanged);
            dgvNationalProfitLossDer.RowDoubleClick -= new RowDoubleClickEventHandler(dgvNationalProfitLossDer_RowDoubleClick);
            gridNationalProfitLossDer.KeyUp -= new KeyEventHandler(gridNationalProfitLossDer_KeyUp);


            if (dxNetPrint != null)
            {
                dxNetPrint.Closed -= new EventHandler(dxNetPrint_Closed);
                dxNetPrint = null;
            }

            if (usrPrintOption != null)
            {
                usrPrintOption = null;
            }

            DateSearchClick.Click -= new System.Windows.Input.MouseButtonEventHandler(DateSearchClick_Click);
            DateSearchClick = null;
            cboExchangeBooktype.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
            // `chkpickup` uses one method, `chkpickup_Checked`, for both `Checked` and
            // `Unchecked`, so it is removed from both events. `chkIncludebf` has a separate
            // handler for each.
            chkpickup.Checked -= new RoutedEventHandler(chkpickup_Checked);
            chkpickup.Unchecked -= new RoutedEventHandler(chkpickup_Checked);
            chkIncludebf.Checked -= new RoutedEventHandler(chkIncludebf_Checked);
            chkIncludebf.Unchecked -= new RoutedEventHandler(chkIncludebf_Unchecked);
            cboSorting.KeyDown -= new System.Windows.Input.KeyEventHandler(cboSorting1_KeyDown);
            navCrud.PagerIndexChanged -= new ActionControl.PageIndexhandler(ActionControl_PagerIndexChanged);
            lcClientCode = null;
            lcClientName = null;
            lZoomOp = false;
            lZoomClick = false;
            // Templates and `ItemsSource` are cleared on the control itself before the field is
            // nulled. Nulling the field drops only this class's reference, while clearing the
            // properties makes the control drop the objects it points to.
            cboOutputCriteria.ItemsPanel = null;
            cboOutputCriteria.PopupContentContainerTemplate = null;
            cboOutputCriteria.PopupContentTemplate = null;
            cboOutputCriteria.ItemsSource = null;
            cboOutputCriteria = null;
            _ClientFilter = null;
            _ScripFilter = null;
            _CashFilter = null;
            _FOFilter = null;
            strReoprtHeader = null;
            lcString = null;
            strError = null;
            exch = null;
            // `_settlement` is numeric, so it is reset to 0 rather than null.
            _settlement = 0;
            _sortingField = null;
            strInnerQuery = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            generateCol = null;
            VisibilityOfProduct = null;
            lcMainString = null;
            _Title = null;
            _Exchanges = null;
            _Values = null;
            // `ItemsSource` and member settings are cleared while these control fields still hold
            // their objects. The fields are nulled further down, and doing that first would make
            // these assignments throw.
            cboExchangeBooktype.ItemsSource = null;
            _listselected = null;
            gridNationalProfitLossDer.ItemsSource = null;
            txtAccCode.ItemsSource = null;
            cboSorting.DisplayMember = null;
            cboSorting.ValueMember = null;
            cboSorting.ItemsSource = null;
            cboBS.DisplayMember = null;
            cboBS.ValueMember = null;
            cboBS.ItemsSource = null;
            listPerCounter = null;
            _ListFilled = null;
            LayoutRoot = null;
            // Clearing `DataContext` and `Content` cuts this control off from its binding source
            // and its visual tree.
            this.DataContext = null;
            this.Content = null;
            // Indexer assignment keeps the resource keys but stores null under them, releasing the
            // templates without removing the entries.
            this.Resources["OpnTypColumnTemplate1"] = null;
            this.Resources["OpnTypColumnTemplate2"] = null;
            // From here on, the named layout and control fields are nulled. Their handlers and
            // properties were cleared above, and nulling them last keeps every earlier `-=` and
            // property assignment working.
            layoutGroup1 = null;
            lytExchangeDtls = null;
            lytDematDtls = null;
            layoutGroup3 = null;
            layoutItem1 = null;
            dtTransaction = null;
            layoutItem2 = null;
            cboExchangeBooktype = null;
            lcOperatorCriteria = null;
            cboOutputCriteria = null;
            lcSortingBy = null;
            cboSorting = null;
            layoutGroup22 = null;
            navCrudOK = null;
            lcAcccode = null;
            txtAccCode = null;
            ctxtAccCode = null;
            txtAccName = null;
            navCrud = null;
            _listShareDematIO = null;
            cboBS = null;
            chkIncludebf = null;
            chkpickup = null;
            chkProdBrk = null;
            dtxtEndDate = null;
            dtxtMarketRate = null;
            dtxtStartDate = null;
            laygrpAccDetails = null;
            lblMktDate = null;
            lcbuysell = null;
            lstShortcutInfo = null;
            lytEndDate = null;
            lytg1 = null;
            lytgActionBtn = null;
            lytIncludebf = null;
            lytpickup = null;
            lytProdBreakup = null;
            lytStartDate = null;
            tcOptionType = null;
            txtFactoredValue = null;
            txtNetDifference = null;
            txtTotalShares = null;
            // The grid and its view are nulled only after their `ItemsSource`, `KeyUp` and
            // `RowDoubleClick` hooks were cleared above.
            gridNationalProfitLossDer = null;
            dgvNationalProfitLossDer = null;
            gcSMS = null;
        }
    }
}
