/*
 * Tears down the client dashboard control so that its service proxy, sub-views, data sources and
 * visual tree no longer hold on to each other once the control is closed. Dispose works in stages.
 * It detaches the proxy's completion handlers and aborts the proxy, then unhooks the editors'
 * event handlers. Next it disposes the sub-views that need it and empties the shared collections
 * and editor data sources. Last it clears the layout containers, the tab items and the root panel
 * before calling MemoryMethods.GarbageCollection. The steps depend on order: handlers are removed
 * while their controls are still referenced, and each sub-view is disposed before its field is set
 * to null.
 */
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.DXBinding;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Editors.Native;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.RichEdit;
using FenraTo.QueryDataProxy;
using FenraTo.Rakshak;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class DashBorad : BaseControl
    {
        /// <summary>
        /// Expects to run once, while the designer fields are still assigned. Many statements below
        /// dereference controls without a null check, and a later statement sets those same fields
        /// to null. For example, txtAccCode is used for its handler removal and later set to null,
        /// so a second call would throw a NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            // The proxy may be null when it was never created, so this guard lets Dispose run in
            // that case too.
            if (_QuanevoProxy != null)
            {
                // Removing a handler with a new delegate instance works because delegates compare
                // equal by target and method. The four completion handlers are removed before
                // Abort so that no completion raised afterwards calls back into this control, and
                // so the proxy's event lists no longer reference it.
                _QuanevoProxy.GetDPParamCompleted -= new EventHandler<GetDPParamCompletedEventArgs>(_QuanevoProxy_GetDPParamCompleted);
                _QuanevoProxy.getDateCriteriaCompleted -= new EventHandler<getDateCriteriaCompletedEventArgs>(_QuanevoProxy_getDateCriteriaCompleted);
                _QuanevoProxy.GetDashBoradClientListTableCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetDashBoradClientListTableCompletedEventArgs>(_QuanevoProxy_GetDashBoradClientListTableCompleted);
                _QuanevoProxy.GetDashBoardSelectionCriteriaCompleted -= new EventHandler<GetDashBoardSelectionCriteriaCompletedEventArgs>(_QuanevoProxy_GetDashBoardSelectionCriteriaCompleted);
                // Abort runs only after every completion handler above has been detached.
                _QuanevoProxy.Abort();
                _QuanevoProxy = null;
            }

            // Unlike the proxy block, these removals have no null guard, so each control must
            // still be assigned at this point.
            tbDashBrd.SelectionChanged -= new TabControlSelectionChangedEventHandler(tbDashBrd_SelectionChanged);
            txtAccCode.LostFocus -= new RoutedEventHandler(txtAccCode_LostFocus);
            lkpClientCode.SelectedIndexChanged -= new RoutedEventHandler(lkpClientCode_SelectedIndexChanged);
            cboSelectOption.SelectedIndexChanged -= new RoutedEventHandler(cboSelectOption_SelectedIndexChanged);
            // One handler serves both the NSDL and the CDSL financial-year combos, so it has to be
            // removed from each combo separately.
            cboNSDLFinYear.SelectedIndexChanged -= new RoutedEventHandler(cboFinYear_SelectedIndexChanged);
            cboCDSLFinYear.SelectedIndexChanged -= new RoutedEventHandler(cboFinYear_SelectedIndexChanged);
            cboSelectOption.SelectedIndexChanged -= new RoutedEventHandler(cboSelectOption_SelectedIndexChanged);
            cboUlmtOtptCrtr.PopupClosed -= new ClosePopupEventHandler(cboUlmtOtptCrtr_PopupClosed);
            cboFinProduct.PopupClosed -= new ClosePopupEventHandler(cboFinProduct_PopupClosed);
            // The Validate events are wired to methods whose names end in LostFocus. The removal
            // must use the same method that was added, whatever its name says.
            dtpTrnDt.Validate -= new ValidateEventHandler(dtpTrnDt_LostFocus);
            ccboExchange.KeyDown -= new KeyEventHandler(ccboExchange_KeyDown);
            dtxtCashPayindate.Validate -= new ValidateEventHandler(dtxtCashPayindate_LostFocus);
            // cbcExchange's PopupClosed event is handled by a method named for
            // SelectedIndexChanged. The pairing is kept exactly as it was subscribed.
            cbcExchange.PopupClosed -= new ClosePopupEventHandler(cbcExchange_SelectedIndexChanged);
            cbcBookType.PopupClosed -= new ClosePopupEventHandler(cbcBookType_PopupClosed);
            cbcBookType.KeyDown -= new KeyEventHandler(cbcBookType_KeyDown);

            // The same method handles both Checked and Unchecked, so both subscriptions are
            // removed.
            chkPortfoliopickup.Checked -= new RoutedEventHandler(chkpickup_Checked);
            chkPortfoliopickup.Unchecked -= new RoutedEventHandler(chkpickup_Checked);
            // ComboBoxKeyEvent is shared by several combos. cbcBookType carries it on both KeyDown
            // and PreviewKeyDown, in addition to its own cbcBookType_KeyDown, so each of those
            // three subscriptions needs its own removal.
            cbcExchange.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcBookType.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcBookType.PreviewKeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcCostCalc.KeyDown -= new KeyEventHandler(cbcCostCalc_KeyDown);
            // These fields only hold references to tabs. The tab items themselves stay in
            // tbDashBrd.Items until the loop near the end clears their header and content.
            _Tab_Selection_Criteria = null;

            _Tab_Client_Information = null;
            _Tab_Financial_Statement = null;
            _Tab_Ultimate_Delivery = null;
            _Tab_Beneficiary_Holding = null;
            _Tab_Brokerage_Details = null;
            _Tab_Risk_Details = null;
            _Tab_Global_Report_Cash = null;
            _Tab_Global_Report_Derivative = null;
            _Tab_Images = null;
            _Tab_Notes = null;
            _Tab_Margin_Details = null;
            _Tab_SEBI_MTF_Position = null;
            _Tab_MISC = null;
            _Tab_Cash_Derivatives_Finance_Portfolio = null;
            _Tab_NSDL_Holding = null;
            _Tab_NSDL_Transaction = null;
            _Tab_NSDL_Instruction = null;
            _Tab_NSDL_Ledger = null;
            _Tab_NSDL_ClientInfo = null;
            _Tab_CDSL_Holding = null;
            _Tab_CDSL_Transaction = null;
            _Tab_CDSL_Instruction = null;
            _Tab_CDSL_Financial = null;
            _Tab_CDSL_ClientInfo = null;
            _Tab_Ageing_CheqPay = null;
            _Tab_NBFC_Funding = null;
            _Tab_Live_Rakshak = null;
            _Tab_CCM_ClInfo = null;
            _Tab_Dig_Cont = null;
            _Tab_Today_Trd = null;

            // Each sub-view is disposed only if it was assigned, so Dispose does not fail for a
            // tab whose view was never created. Disposing comes before the field is set to null,
            // so each view can release its own resources while it is still reachable.
            if (_DashBoardImages != null)
                _DashBoardImages.Dispose();
            if (_DashBoardNotes != null)
                _DashBoardNotes.Dispose();
            if (_NSDLHolding != null)
                _NSDLHolding.Dispose();
            if (_NSDLTransaction != null)
                _NSDLTransaction.Dispose();
            if (_NSDLInstruction != null)
                _NSDLInstruction.Dispose();
            if (_NSDLLedger != null)
                _NSDLLedger.Dispose();
            if (_Margindetails != null)
                _Margindetails.Dispose();
            if (_CDSLHolding != null)
                _CDSLHolding.Dispose();
            if (_CDSLTransaction != null)
                _CDSLTransaction.Dispose();
            if (_CDSLInstruction != null)
                _CDSLInstruction.Dispose();
            if (_CDSLLedger != null)
                _CDSLLedger.Dispose();
            // These fields are set to null only after their Dispose calls above. _DashBoardImages
            // keeps its reference until the later block of assignments.
            _DashBoardNotes = null;
            _NSDLHolding = null;
            _NSDLTransaction = null;
            _NSDLInstruction = null;
            _NSDLLedger = null;
            _Margindetails = null;
            _CDSLHolding = null;
            _CDSLTransaction = null;
            _CDSLInstruction = null;
            _CDSLLedger = null;
            // The client-info views, the SEBI MTF report, the miscellaneous and brokerage views,
            // the digital contract view and the NBFC funding view follow the same pattern: dispose
            // if assigned, then drop the reference, either right away or in the block below.
            if (_CDSLClientInfo != null)
                _CDSLClientInfo.Dispose();
            if (_NSDLClientInfo != null)
                _NSDLClientInfo.Dispose();
            if (_SEBIMtfRpt != null)
                _SEBIMtfRpt.Dispose();
            _SEBIMtfRpt = null;
            if (_MiscDetails != null)
                _MiscDetails.Dispose();
            _MiscDetails = null;
            if (_BrokerageDet != null)
                _BrokerageDet.Dispose();
            _BrokerageDet = null;
            if (_DashDigitalContract != null)
                _DashDigitalContract.Dispose();
            if (_NBFCFund != null)
                _NBFCFund.Dispose();
            _NBFCFund = null;


            // Parameter objects, data contexts and the other views here are only dereferenced, not
            // disposed. Whatever they hold is released only if nothing else keeps them alive.
            _NSDLClientInfoParam = null;
            _NSDLInstructionParam = null;
            _NSDLLedgerParam = null;
            _NSDLTransactionParam = null;
            _NSDLHoldingParam = null;
            _CDSLCommonParam = null;
            _NSDLCommonParam = null;
            _NSDLClientInfo = null;
            _MarRiskMonitordashboard = null;
            _CDSLClientInfoParam = null;
            _CDSLInstructionParam = null;
            _CDSLLedgerParam = null;
            _CDSLTransactionParam = null;
            _CDSLHoldingParam = null;
            _CDSLClientInfo = null;
            _BeneficiaryHolding = null;
            _BeneficiaryHoldingDataContext = null;
            _DrCrAgeing = null;
            _NBFCFund = null;
            _DashDigitalContract = null;
            _TransactionsScreen = null;
            _ClientSnapShot = null;
            _BrokerageDet = null;
            _DashBoardImages = null;
            _FinancialDataContext = null;
            _FinancialGridContext = null;
            _UltimateDeliveryDataContext = null;
            nchkEntireExchange = null;
            nchkAccruedInterest = null;
            _DashBoardParam = null;
            // Each collection is cleared before its field is set to null. Clear empties the
            // instance itself, so anything else still holding the same collection no longer keeps
            // its items alive through it.
            if (_ClientList != null)
                _ClientList.Clear();
            _ClientList = null;
            if (_DashBoardFormCollection != null)
                _DashBoardFormCollection.Clear();
            _DashBoardFormCollection = null;
            if (SelCri != null)
                SelCri.Clear();
            SelCri = null;
            if (loDates != null)
                loDates.Clear();
            if (_BookType != null)
                _BookType.Clear();
            _BookType = null;
            loDates = null;
            lcClientCode = null;
            _ClientCode = null;
            OptionType = null;
            _OptionName = null;

            // The lookup editor's popup grid is touched only when the editor exists and its grid
            // control was created. Otherwise only the field is set to null.
            if (lkpClientCode != null)
            {
                if (lkpClientCode.GetGridControl() != null)
                {
                    // Detaching ItemsSource, template and member names releases the client list
                    // from the editor before its grid columns are removed.
                    lkpClientCode.ItemsSource = null;
                    lkpClientCode.PopupContentTemplate = null;
                    lkpClientCode.DisplayMember = null;
                    lkpClientCode.ValueMember = null;
                    lkpClientCode.GetGridControl().Columns.Clear();
                }
            }
            lkpClientCode = null;
            // Each combo gets the same treatment: some also have their StyleSettings dropped, then
            // the items source and the display and value member names are cleared, and finally the
            // field is set to null. All of it sits behind a null check, so a missing editor is
            // skipped.
            if (cboFirmNumber != null)
            {
                cboFirmNumber.StyleSettings = null;
                cboFirmNumber.ItemsSource = null;
                cboFirmNumber.DisplayMember = null;
                cboFirmNumber.ValueMember = null;
            }
            cboFirmNumber = null;
            if (cboSelectOption != null)
            {
                cboSelectOption.StyleSettings = null;
                cboSelectOption.ItemsSource = null;
                cboSelectOption.DisplayMember = null;
                cboSelectOption.ValueMember = null;
            }
            cboSelectOption = null;
            if (cboFinProduct != null)
            {
                cboFinProduct.ItemsSource = null;
                cboFinProduct.DisplayMember = null;
                cboFinProduct.ValueMember = null;
            }
            cboFinProduct = null;
            if (cboFinExchange != null)
            {
                cboFinExchange.StyleSettings = null;
                cboFinExchange.ItemsSource = null;
                cboFinExchange.DisplayMember = null;
                cboFinExchange.ValueMember = null;
            }
            cboFinExchange = null;
            if (cboFinGroup != null)
            {
                cboFinGroup.ItemsSource = null;
                cboFinGroup.DisplayMember = null;
                cboFinGroup.ValueMember = null;
            }
            cboFinGroup = null;
            if (cboFinSegment != null)
            {
                cboFinSegment.ItemsSource = null;
                cboFinSegment.DisplayMember = null;
                cboFinSegment.ValueMember = null;
            }
            cboFinSegment = null;
            if (cboUlmtOtptCrtr != null)
            {
                cboUlmtOtptCrtr.ItemsSource = null;
                cboUlmtOtptCrtr.DisplayMember = null;
                cboUlmtOtptCrtr.ValueMember = null;
            }
            cboUlmtOtptCrtr = null;
            if (cboUlmtSlctCrtr != null)
            {
                cboUlmtSlctCrtr.StyleSettings = null;
                cboUlmtSlctCrtr.ItemsSource = null;
                cboUlmtSlctCrtr.DisplayMember = null;
                cboUlmtSlctCrtr.ValueMember = null;
            }
            cboUlmtSlctCrtr = null;
            if (cbcExchange != null)
            {
                cbcExchange.StyleSettings = null;
                cbcExchange.ItemsSource = null;
                cbcExchange.DisplayMember = null;
                cbcExchange.ValueMember = null;
            }
            cbcExchange = null;
            if (cbcBookType != null)
            {
                cbcBookType.StyleSettings = null;
                cbcBookType.ItemsSource = null;
                cbcBookType.DisplayMember = null;
                cbcBookType.ValueMember = null;
            }
            cbcBookType = null;
            // Each layout item's Content is cleared before its field is dropped, which detaches
            // the hosted editor from the item.
            laySettFr.Content = null;
            laySettFr = null;
            laySettTo.Content = null;
            laySettTo = null;
            layBooktype.Content = null;
            layBooktype = null;
            if (cboCostCalc != null)
            {
                cboCostCalc.ItemsSource = null;
                cboCostCalc.DisplayMember = null;
                cboCostCalc.ValueMember = null;
            }
            cboCostCalc = null;
            if (cboMethod != null)
            {
                cboMethod.ItemsSource = null;
                cboMethod.DisplayMember = null;
                cboMethod.ValueMember = null;
            }
            cboMethod = null;
            if (cboDervMethod != null)
            {
                cboDervMethod.ItemsSource = null;
                cboDervMethod.DisplayMember = null;
                cboDervMethod.ValueMember = null;
            }
            cboDervMethod = null;

            // ClearBinding removes the binding on IsChecked, so the binding engine no longer links
            // the check box to its source before the field is released.
            BindingOperations.ClearBinding(chkFifoliFO, CheckEdit.IsCheckedProperty);
            chkFifoliFO = null;
            chkPortfoliopickup = null;

            spnSettleTo = null;

            if (cbcCostCalc != null)
            {
                cbcCostCalc.ItemsSource = null;
                cbcCostCalc.DisplayMember = null;
                cbcCostCalc.ValueMember = null;
                // cbcCostCalc's EditValue binding is cleared here after its data source is
                // detached.
                BindingOperations.ClearBinding(cbcCostCalc, LookUpEditBase.EditValueProperty);
                cbcCostCalc = null;
            }
            if (cboNSDLFinYear != null)
            {
                cboNSDLFinYear.ItemsSource = null;
                cboNSDLFinYear.DisplayMember = null;
                cboNSDLFinYear.ValueMember = null;
            }
            cboNSDLFinYear = null;
            if (cboNSDLpDp != null)
            {
                cboNSDLpDp.ItemsSource = null;
                cboNSDLpDp.DisplayMember = null;
                cboNSDLpDp.ValueMember = null;
            }
            cboNSDLpDp = null;
            if (cboNSDLInst != null)
            {
                cboNSDLInst.ItemsSource = null;
                cboNSDLInst.DisplayMember = null;
                cboNSDLInst.ValueMember = null;
            }
            cboNSDLInst = null;

            if (cboCDSLFinYear != null)
            {
                cboCDSLFinYear.ItemsSource = null;
                cboCDSLFinYear.DisplayMember = null;
                cboCDSLFinYear.ValueMember = null;
            }
            cboCDSLFinYear = null;
            if (cboCDSLpDp != null)
            {
                cboCDSLpDp.ItemsSource = null;
                cboCDSLpDp.DisplayMember = null;
                cboCDSLpDp.ValueMember = null;
            }
            cboCDSLpDp = null;

            // These check boxes and date editors are only dereferenced. They stay in the visual
            // tree until their parent groups are cleared below.
            chkFinIncludeMargin = null;
            chkBenHldgPrdBrkp = null;
            chkEntrProd = null;
            chkPkpLtp = null;
            dtpFinEndDt = null;
            dtpFinStartDt = null;
            dtpTrnDt = null;
            dtpPoaDt = null;
            dtpMarketDt = null;
            dtpNSDLLdgrEndDate = null;
            dtpNSDLLdgrStartDate = null;
            dtpNSDLHldgClsDate = null;
            dtpNSDLHldgDate = null;
            ddpToDate = null;
            ddpFromDate = null;
            dtpBenHldEndDt = null;
            dtpBenHldStartDt = null;
            dtpCDSLLdgrEndDate = null;
            dtpCDSLLdgrStartDate = null;
            dtpCDSLHldgClsDate = null;
            dtpCDSLHldgDate = null;
            dtpNSDLTrnEndDate = null;
            dtpNSDLTrnStartDate = null;
            dtpNSDLSlpEndDate = null;
            dtpNSDLSlpStartDate = null;
            dtpCDSLTrnEndDate = null;
            dtpCDSLTrnStartDate = null;
            dtpCDSLSlpEndDate = null;
            dtpCDSLSlpStartDate = null;
            // Each layout group's Children collection is emptied before its field is set to null,
            // which removes the child elements from that group's tree. Without this, a group held
            // elsewhere would keep all of its editors reachable.
            stkPnl.Children.Clear();
            stkPnl = null;
            lytGrp36.Children.Clear();
            lytGrp36 = null;
            lytGrp37.Children.Clear();
            lytGrp37 = null;
            lytGrp38.Children.Clear();
            lytGrp38 = null;
            lytGrp39.Children.Clear();
            lytGrp39 = null;
            lytGrp33.Children.Clear();
            lytGrp33 = null;
            lytCntrl1.Children.Clear();
            lytCntrl1 = null;
            lytGrp34.Children.Clear();
            lytGrp34 = null;
            lytGrp35.Children.Clear();
            lytGrp35 = null;
            layoutGroup5.Children.Clear();
            layoutGroup5 = null;
            lytGrp31.Children.Clear();
            lytGrp31 = null;
            lytGrpFinance.Children.Clear();
            lytGrpFinance = null;
            lytGrp32.Children.Clear();
            lytGrp32 = null;
            lytGrp27.Children.Clear();
            lytGrp27 = null;
            lytGrp28.Children.Clear();
            lytGrp28 = null;
            lytGrp29.Children.Clear();
            lytGrp29 = null;
            lytGrp30.Children.Clear();
            lytGrp30 = null;
            lytGrp23.Children.Clear();
            lytGrp23 = null;
            lytGrp24.Children.Clear();
            lytGrp24 = null;
            lytGrp25.Children.Clear();
            lytGrp25 = null;
            lytGrp22.Children.Clear();
            lytGrp22 = null;
            LayForBillSum.Children.Clear();
            LayForBillSum = null;
            layExch.Children.Clear();
            layExch = null;
            lytGrp19.Children.Clear();
            lytGrp19 = null;
            lytGrp20.Children.Clear();
            lytGrp20 = null;
            lytGrp21.Children.Clear();
            lytGrp21 = null;
            lytGrp16.Children.Clear();
            lytGrp16 = null;
            lytGrp17.Children.Clear();
            lytGrp17 = null;
            lytGrp18.Children.Clear();
            lytGrp18 = null;
            lytGrp12.Children.Clear();
            lytGrp12 = null;
            lytGrp13.Children.Clear();
            lytGrp13 = null;
            lytGrp14.Children.Clear();
            lytGrp14 = null;
            lytGrp10.Children.Clear();
            lytGrp10 = null;
            lytGrp11.Children.Clear();
            lytGrp11 = null;
            lytGrp6.Children.Clear();
            lytGrp6 = null;
            lytGrp7.Children.Clear();
            lytGrp7 = null;
            lytGrp8.Children.Clear();
            lytGrp8 = null;
            lytGrp5.Children.Clear();
            lytGrp5 = null;
            lytGrp4.Children.Clear();
            lytGrp4 = null;
            lytGrp3.Children.Clear();
            lytGrp3 = null;
            lytGrp2.Children.Clear();
            lytGrp2 = null;
            lytGrp1.Children.Clear();
            lytGrp1 = null;
            navCrud = null;
            btnRefresh = null;
            // Both account text boxes have their Text cleared before the fields are dropped.
            txtAccName.Text = null;
            txtAccName = null;
            txtAccCode.Text = null;
            txtAccCode = null;
            // The tabs themselves stay in tbDashBrd, but their template, header and content are
            // set to null. Each tab's view is detached from the tab control this way, and the
            // Items collection is not modified while it is being iterated.
            foreach (DXTabItem item in tbDashBrd.Items)
            {
                item.HeaderTemplate = null;
                item.Header = null;
                item.Content = null;
            }

            // Assigning null through the indexer replaces these two resource entries with null.
            // This drops the header template and the converter object from the control's resource
            // dictionary.
            Resources["TabHeaderWithSign"] = null;
            Resources["TabColorConverter"] = null;
            // DataContext is cleared on LayoutRoot before its children are removed, so no
            // descendant keeps the inherited context.
            LayoutRoot.DataContext = null;
            // Emptying the root panel detaches everything still left under it. This runs after the
            // nested groups and tabs above have already been cleared.
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
            // This call comes last, after every field above has been cleared or set to null.
            MemoryMethods.GarbageCollection(this);
        }
    }
}
