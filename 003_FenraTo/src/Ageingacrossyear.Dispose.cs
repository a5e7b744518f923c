/*
 * Tears down the ageing report control. It aborts three service clients and detaches their
 * completion handlers, then unhooks validation, key, popup, value-changed and check handlers from
 * the editors and grid. Next it empties and drops the working collections, the lookup-editor
 * bindings, the grid templates, columns and summaries, and the layout fields. Last, it clears the
 * control's own DataContext and Content. Handler removals come before the matching fields are set
 * to null, because each removal dereferences the control it unhooks.
 */
using System;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;

using AppControls;

using System.Windows.Threading;
using System.Windows.Media.Animation;
using System.ServiceModel;
using FenraTo.DayToDayProxy;

namespace FenraTo
{
	public partial class Ageingacrossyear : BaseControl, IBaseControl
	{
		/// <summary>
		/// The handler removals just after the client blocks have no null checks, and this method
		/// sets those same control fields to null further down. So it must run at most once, while
		/// those controls are still assigned.
		/// </summary>
		public void Dispose()
		{
			// The cast to object makes this a plain reference comparison, so no overloaded
			// equality operator on the client type is involved. Abort closes the client at once
			// and does not wait for a graceful close.
			if ((object)loSrv != null)
			{
				loSrv.Abort();
				// A freshly built delegate still removes the earlier subscription, because
				// delegates are equal when their target and method match. If it was never
				// subscribed, the removal does nothing.
				loSrv.GetFirmMasterCompleted -= new EventHandler<GetFirmMasterCompletedEventArgs>(loSrv_GetFirmMasterCompleted);
				loSrv = null;
			}
			// This client raises four completion events, and all four are detached so the proxy no
			// longer holds references to this control through them.
			if ((object)loSvc1 != null)
			{
				loSvc1.Abort();
				loSvc1.LD_DebtCrdtSaveCompleted -= new EventHandler<ServiceReference1.LD_DebtCrdtSaveCompletedEventArgs>(loSvc1_LD_DebtCrdtSaveCompleted);
				loSvc1.getDebtCredtAnalysisCompleted -= new EventHandler<ServiceReference1.getDebtCredtAnalysisCompletedEventArgs>(loSvc1_getDebtCredtAnalysisCompleted);
				loSvc1.LD_DatatableCompleted -= new EventHandler<ServiceReference1.LD_DatatableCompletedEventArgs>(loSvc1_LD_DatatableCompleted);
				loSvc1.SebiblocknewpurchaseCompleted -= new EventHandler<ServiceReference1.SebiblocknewpurchaseCompletedEventArgs>(loSvc1_SebiblocknewpurchaseCompleted);
				loSvc1 = null;
			}
			// Same abort, unsubscribe and null pattern for the report-proxy client.
			if ((object)loWebSrv != null)
			{
				loWebSrv.Abort();
				loWebSrv.getMasterDetailsCompleted -= new EventHandler<MISReportProxy.getMasterDetailsCompletedEventArgs>(loWebSrv_getMasterDetailsCompleted);
				loWebSrv = null;
			}
			((BaseEdit)ntxtActiveClients).Validate -= new ValidateEventHandler(ntxtActiveClients_Validate);
			// The grid view's handlers are removed here while grvwDebtCredtAgeing is still set.
			// That field is set to null only later, inside the analysis-grid block.
			grvwDebtCredtAgeing.CellValueChanged -= new CellValueChangedEventHandler(grvwDebtCredtAgeing_CellValueChanged);
			((UIElement)ccboExchange).KeyDown -= new KeyEventHandler(ccboExchange_KeyDown);
			((UIElement)leBranch).KeyDown -= new KeyEventHandler(leBranch_KeyDown);
			((UIElement)ccboProdCat).KeyDown -= new KeyEventHandler(ccboProdCat_KeyDown);
			((UIElement)grvwDebtCredtAgeing).KeyDown -= new KeyEventHandler(grvwDebtCredtAgeing_KeyDown);
			((PopupBaseEdit)leBranch).PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
			// This checkbox is unhooked here and its field is set to null much later with the
			// other checkboxes.
			nchkSebiAge.Checked -= new RoutedEventHandler(nchkSebiAge_Checked);
			// Resets the scalar and string working state: strings and objects become null, the
			// twelve tnTotaldays counters become 0, and the refresh flag becomes false.
			p_Error = null;
			lcXmlFileName = null;
			tcOption = null;
			tcFirmFilter = null;
			lcExchFilter = null;
			lcBranchFilter = null;
			lcExchangecode = null;
			lcProdFilter = null;
			tcDatacriteria = null;
			tcDbfalias = null;
			tcBackend = null;
			tcMainString = null;
			tcSubString = null;
			lcString = null;
			lcSQL = null;
			app = null;
			lRefreshedClicked = false;
			tnTotaldays1 = 0;
			tnTotaldays2 = 0;
			tnTotaldays3 = 0;
			tnTotaldays4 = 0;
			tnTotaldays5 = 0;
			tnTotaldays6 = 0;
			tnTotaldays7 = 0;
			tnTotaldays8 = 0;
			tnTotaldays9 = 0;
			tnTotaldays10 = 0;
			tnTotaldays11 = 0;
			tnTotaldays12 = 0;
			nchkEntireExch = null;
			nchkEntireBr = null;
			nchkProd = null;
			// _listBranch is set to null here, so the Clear guarded further down finds null and is
			// skipped. The list is dropped, not emptied.
			_listBranch = null;
			lcSpinHead1 = null;
			lcSpinHead2 = null;
			lcSpinHead3 = null;
			lcSpinHead4 = null;
			lcSpinHead5 = null;
			lcSpinHead6 = null;
			lcSpinHead7 = null;
			lcSpinHead8 = null;
			lcSpinHead9 = null;
			lcSpinHead10 = null;
			lcSpinHead11 = null;
			lcSpinHead12 = null;
			tcColHeader = null;
			_BranchName = null;
			lcFuturesbooktype = null;
			lcFileName = null;
			strReoprtHeader = null;
			_ExchangeDetails = null;
			lcStr = null;
			tcProductcode = null;
			_GrdHeader = null;
			// Each collection is cleared before its reference is dropped, so any other holder of
			// the same instance sees it empty. The null check skips collections that were never
			// created.
			if (_lstDebtCredtAgeing != null)
				_lstDebtCredtAgeing.Clear();
			_lstDebtCredtAgeing = null;
			if (_tblld != null)
				_tblld.Clear();
			_tblld = null;
			if (_listBranch != null)
				_listBranch.Clear();
			_listBranch = null;
			if (lstShortcutInfo != null)
				lstShortcutInfo.Clear();
			lstShortcutInfo = null;
			if (_BranchCode != null)
				_BranchCode.Clear();
			_BranchCode = null;
			if (cboFirmSc != null)
				cboFirmSc.Clear();
			cboFirmSc = null;
			if (_lcSortedList != null)
				_lcSortedList.Clear();
			_lcSortedList = null;
			loRow = null;
			if (AgeingAcrossYearlst != null)
				AgeingAcrossYearlst.Clear();
			AgeingAcrossYearlst = null;
			if (AgeingAcrossYearTemp != null)
				AgeingAcrossYearTemp.Clear();
			AgeingAcrossYearTemp = null;
			if (loResult != null)
				loResult.Clear();
			loResult = null;
			if (mContainer != null)
				mContainer.Clear();
			mContainer = null;
			if (_listExchange != null)
				_listExchange.Clear();
			_listExchange = null;
			if (_listProduct != null)
				_listProduct.Clear();
			_listProduct = null;
			if (_listFirm != null)
				_listFirm.Clear();
			_listFirm = null;
			if (mFirmdetails != null)
				mFirmdetails.Clear();
			mFirmdetails = null;
			if (loDebtCredtAnalysisData != null)
				loDebtCredtAnalysisData.Clear();
			loDebtCredtAnalysisData = null;
			// For lookup editors, the binding context, item source and member paths are cleared
			// before the field is dropped, so the editor stops referencing the bound list.
			if (ccboExchange != null)
			{
				((FrameworkElement)(object)ccboExchange).DataContext = null;
				((LookUpEditBase)(object)ccboExchange).ItemsSource = null;
				((LookUpEditBase)(object)ccboExchange).DisplayMember = null;
				((LookUpEditBase)(object)ccboExchange).ValueMember = null;
				ccboExchange = null;
			}
			// This needs both the editor and its embedded popup grid. If GetGridControl returns
			// null, the whole block is skipped and leBranch stays assigned.
			if ((object)leBranch != null && ((LookUpEdit)leBranch).GetGridControl() != null)
			{
				((LookUpEditBase)(object)leBranch).ItemsSource = null;
				((Collection<GridColumn>)((LookUpEdit)leBranch).GetGridControl().Columns).Clear();
				leBranch = null;
			}
			if (ccboProdCat != null)
			{
				((FrameworkElement)(object)ccboProdCat).DataContext = null;
				((LookUpEditBase)(object)ccboProdCat).ItemsSource = null;
				((LookUpEditBase)(object)ccboProdCat).DisplayMember = null;
				((LookUpEditBase)(object)ccboProdCat).ValueMember = null;
				ccboProdCat = null;
			}
			// These two editors have only DataContext and ItemsSource cleared. No display or value
			// member is reset for them.
			if (ccboDataCriteria != null)
			{
				((FrameworkElement)(object)ccboDataCriteria).DataContext = null;
				((LookUpEditBase)(object)ccboDataCriteria).ItemsSource = null;
				ccboDataCriteria = null;
			}
			if (ccboSegmentSelect != null)
			{
				((FrameworkElement)(object)ccboSegmentSelect).DataContext = null;
				((LookUpEditBase)(object)ccboSegmentSelect).ItemsSource = null;
				ccboSegmentSelect = null;
			}
			if (ccboFirm != null)
			{
				((FrameworkElement)(object)ccboFirm).DataContext = null;
				((LookUpEditBase)(object)ccboFirm).ItemsSource = null;
				((LookUpEditBase)(object)ccboFirm).DisplayMember = null;
				((LookUpEditBase)(object)ccboFirm).ValueMember = null;
				ccboFirm = null;
			}
			// All column cleanup depends on the analysis grid being present. Templates and edit
			// settings are released column by column first. Col3 appears in both the
			// display-template and edit-settings lists, Col13 to Col18 and ColIDBI19 to ColIDBI23
			// lose both edit settings and header templates, and ColIDBI24 loses only its header
			// template.
			if (grdDebtCredtAnalysis != null)
			{
				colInactive.CellTemplate = null;
				foreach (GridColumn col in new GridColumn[] { Col1, Col2, Col3, Col4, Col5, Col6 })
					col.DisplayTemplate = null;
				foreach (GridColumn col in new GridColumn[] { Col12, Col3, Col13, Col14, Col15, Col16, Col17, Col18, Col19, Col20, Col21, Col22, Col23, ColIDBI19, ColIDBI20, ColIDBI21, ColIDBI22, ColIDBI23 })
					col.EditSettings = null;
				foreach (GridColumn col in new GridColumn[] { Col13, Col14, Col15, Col16, Col17, Col18, ColIDBI19, ColIDBI20, ColIDBI21, ColIDBI22, ColIDBI23, ColIDBI24 })
					col.HeaderTemplate = null;
				colInactive = null;
				Col1 = null;
				Col2 = null;
				Col3 = null;
				Col4 = null;
				Col5 = null;
				Col6 = null;
				// Col7 to Col11 and Col111 have no templates cleared above, so here they are only
				// dropped.
				Col7 = null;
				Col8 = null;
				Col9 = null;
				Col10 = null;
				Col11 = null;
				Col12 = null;
				Col13 = null;
				Col14 = null;
				Col15 = null;
				Col16 = null;
				Col17 = null;
				Col18 = null;
				Col19 = null;
				Col20 = null;
				Col21 = null;
				Col22 = null;
				Col23 = null;
				ColIDBI19 = null;
				ColIDBI20 = null;
				ColIDBI21 = null;
				ColIDBI22 = null;
				ColIDBI23 = null;
				ColIDBI24 = null;
				Col111 = null;
				((FrameworkElement)grdDebtCredtAnalysis).DataContext = null;
				((Collection<GridSummaryItem>)(object)grdDebtCredtAnalysis.TotalSummary).Clear();
				((Collection<GridSummaryItem>)(object)grdDebtCredtAnalysis.GroupSummary).Clear();
				((DataControlBase)grdDebtCredtAnalysis).ItemsSource = null;
				((Collection<GridColumn>)(object)grdDebtCredtAnalysis.Columns).Clear();
				// The view field is set to null only in this branch. If the grid field was already
				// null, grvwDebtCredtAgeing keeps its reference.
				grdDebtCredtAnalysis = null;
				grvwDebtCredtAgeing = null;
			}
			// Same emptying as for the analysis grid: context, summaries, item source and columns.
			if (grdSqrDates != null)
			{
				((FrameworkElement)grdSqrDates).DataContext = null;
				((Collection<GridSummaryItem>)(object)grdSqrDates.TotalSummary).Clear();
				((Collection<GridSummaryItem>)(object)grdSqrDates.GroupSummary).Clear();
				((DataControlBase)grdSqrDates).ItemsSource = null;
				((Collection<GridColumn>)(object)grdSqrDates.Columns).Clear();
			}
			// Unlike the analysis grid, these fields are set to null whether or not the grid
			// existed. The tab's Content is then cleared, which detaches the grid from its tab.
			vwSqrDates = null;
			grdSqrDates = null;
			((ContentControl)(object)tbSqrDates).Content = null;
			// Same teardown for the second grid, followed by clearing its tab's Content.
			if (grdSEBIT2 != null)
			{
				((FrameworkElement)grdSEBIT2).DataContext = null;
				((Collection<GridSummaryItem>)(object)grdSEBIT2.TotalSummary).Clear();
				((Collection<GridSummaryItem>)(object)grdSEBIT2.GroupSummary).Clear();
				((DataControlBase)grdSEBIT2).ItemsSource = null;
				((Collection<GridColumn>)(object)grdSEBIT2.Columns).Clear();
			}
			grvSEBIT2 = null;
			grdSEBIT2 = null;
			((ContentControl)(object)tbItmSebiT2).Content = null;
			// These three checkbox fields were already set to null earlier, so these assignments
			// change nothing.
			nchkEntireExch = null;
			nchkEntireBr = null;
			nchkProd = null;
			gcSMS = null;
			objSFD = null;
			dtxtFinDate = null;
			dtxtMarketDate = null;
			dtxtPOADate = null;
			layoutFlip = null;
			lblActiveClients = null;
			lblAmount = null;
			lblBranch = null;
			lblCashPaydt = null;
			lblDataCriteria = null;
			lblExchange = null;
			lblExclInst = null;
			lblFinPosition = null;
			lblFoPaydt = null;
			lblIgBouncedChq = null;
			lblIgCTCT = null;
			lblIgnoreFirmNumber = null;
			lblIgnoreOffsetEntries = null;
			lblIgnoreSpanMargin = null;
			lblMarketDate = null;
			lblMergeMarginAccount = null;
			lblPOADate = null;
			lblPrevYear = null;
			lblProduct = null;
			lblRecEntr = null;
			lblRunningBalMethod = null;
			lblSebiAgeing = null;
			lblSegmentSelect = null;
			lblSetupAcc = null;
			lblTermCd = null;
			// lcXmlFileName was also set to null near the top, so this is a repeat assignment.
			lcXmlFileName = null;
			lyoutGrid = null;
			lyoutTop = null;
			lytBranch = null;
			lytgExchange = null;
			lytProduct = null;
			myFlipper = null;
			navCrud = null;
			nchkExclInst = null;
			nchkIgBouncedChq = null;
			nchkIgnoreOffsetEntries = null;
			nchkIgnoreSpanMargin = null;
			nchkIgProvider = null;
			nchkInclPrvYear = null;
			nchkMergeMarginAccount = null;
			nchkRecEntr = null;
			nchkRunBalMethod = null;
			nchkSebiAge = null;
			nchkSetupAcc = null;
			nchkTermCd = null;
			ntxtActiveClients = null;
			ntxtAmount = null;
			ntxtCashPayinDt = null;
			ntxtFoPayinDt = null;
			// The root layout reference is dropped last among the named elements. The final two
			// statements then clear this control's DataContext and Content, which detaches its
			// whole content tree.
			LayoutRoot = null;
			((FrameworkElement)this).DataContext = null;
			((ContentControl)this).Content = null;
		}
	}
}
