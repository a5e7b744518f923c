/*
 * Tears down the finance report screen in a fixed order when it is discarded. First the
 * asynchronous service proxies lose their completion handlers and are aborted, then every event
 * handler wired to the screen's editors, grid and navigator is removed. After that, the lists,
 * lookup editors, grid columns, layout items and named resources are emptied and their fields set
 * to null. Last, a garbage collection pass is queued on the dispatcher. The order matters
 * throughout: each control is still read, to unhook a handler or clear a property, before its
 * field is nulled further down.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Filtering;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using TalteTra;
using Model;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using Microsoft.Win32;
using System;
using System.IO.IsolatedStorage;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;

namespace FenraTo.MainReports
{
    public partial class FinanceScreen : BaseControl, IBaseControl
    {
        /// <summary>
        /// Runs as one linear pass with no return value. The unguarded steps, such as the handler
        /// removals on dtTo, dtFrom and gridFinanceStatement and the writes to txtAccName and the
        /// layout groups, expect those fields to still be set when Dispose starts.
        /// </summary>
        public void Dispose()
        {
            // Handlers are removed before Abort. A completion that fires afterwards then has
            // nothing to call, so it cannot reach this screen's methods, which read fields that
            // are nulled below.
            if (objMainReport != null)
            {
                objMainReport.getSelectionDetailsCompleted -= new EventHandler<getSelectionDetailsCompletedEventArgs>(objMainReport_getSelectionDetailsCompleted);
                objMainReport.getFinanceGridCompleted -= new EventHandler<getFinanceGridCompletedEventArgs>(objMainReport_getFinanceGridCompleted);
                objMainReport.getClientlisttableCompleted -= new EventHandler<getClientlisttableCompletedEventArgs>(objMainReport_getClientlisttableCompleted);
                objMainReport.getSelctDetailsCompleted -= new EventHandler<getSelctDetailsCompletedEventArgs>(objMainReport_getSelctDetailsCompleted);
                // The proxy is aborted, then disposed through its IDisposable interface, and only
                // then released, so the field never points at a half-closed client.
                objMainReport.Abort();
                ((IDisposable)objMainReport).Dispose();
                objMainReport = null;
            }
            // This proxy is aborted and released without a Dispose call, after both of its
            // completion handlers are detached.
            if (objReport != null)
            {
                objReport.getLedgerPdfCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(objReport_getLedgerPdfCompleted);
                objReport.ExportFinancialReportCompleted -= new EventHandler<ExportFinancialReportCompletedEventArgs>(objReport_ExportFinancialReportCompleted);
                objReport.Abort();
                objReport = null;
            }
            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.getLedgerPdfCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_getLedgerPdfCompleted);
                // PdfGeneratedCountReceived is reached through the ServiceFactory type rather than
                // an instance. As long as it holds this screen's delegate, the screen stays
                // reachable. It is only unhooked when the duplex proxy field is non-null.
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
                _ReportProgressDuplexProxy.Abort();
                _ReportProgressDuplexProxy = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            // DuplexExpStatus is disposed rather than aborted, unlike the proxies above.
            if (DuplexExpStatus != null)
            {
                DuplexExpStatus.Dispose();
                DuplexExpStatus = null;
            }

            // These removals must stay ahead of the blocks further down that null the same
            // controls. Run after them, the `-=` on a null field would throw
            // NullReferenceException.
            dtTo.Validate -= new ValidateEventHandler(dtTo_Validate);
            dtFrom.Validate -= new ValidateEventHandler(dtFrom_Validate);
            gridFinanceStatement.FilterChanged -= new RoutedEventHandler(gridFinanceStatement_FilterChanged);
            leProduct.SelectedIndexChanged -= new RoutedEventHandler(leProduct_SelectedIndexChanged);
            cboCriteriaType.SelectedIndexChanged -= new RoutedEventHandler(cboCriteriaType_SelectedIndexChanged);
            cboCriteriaType.Loaded -= new RoutedEventHandler(cboCriteriaType_Loaded);
            dgvFinancialStatement.RowDoubleClick -= new RowDoubleClickEventHandler(dgvFinancialStatement_RowDoubleClick);
            // Only these two checkboxes and the lookups below are null-checked before their
            // handlers are removed.
            if (chkQueryFilter != null)
            {
                chkQueryFilter.Loaded -= new RoutedEventHandler(chkQueryFilter_Loaded);
                chkQueryFilter.EditValueChanged -= new EditValueChangedEventHandler(chkQueryFilter_EditValueChanged);
            }
            if (chkEntireBranch != null)
                chkEntireBranch.Unchecked -= new RoutedEventHandler(chkEntireBranch_Checked);
            // cboCriteriaType has two separate SelectedIndexChanged handlers, and both are
            // removed, here and a few lines above.
            cboCriteriaType.SelectedIndexChanged -= new RoutedEventHandler(cboCriteriaType_SelectedIndexChanged_1);
            cboSorting.SelectedIndexChanged -= new RoutedEventHandler(cboSorting_SelectedIndexChanged);
            txtAccCode.SelectedIndexChanged -= new RoutedEventHandler(txtAccCode_SelectedIndexChanged);
            txtAccCode.LostFocus -= new RoutedEventHandler(txtAccCode_LostFocus);
            txtAccCodeZoom.LostFocus -= new RoutedEventHandler(txtAccCodeZoom_LostFocus);
            cboSorting.LostFocus -= new RoutedEventHandler(cboSorting_LostFocus);
            navCrud.PagerIndexChanged -= new ActionControl.PageIndexhandler(navCrud_PagerIndexChanged);
            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            leBranch.KeyDown -= new System.Windows.Input.KeyEventHandler(leBranch_KeyDown);
            gridFinanceStatement.KeyUp -= new System.Windows.Input.KeyEventHandler(gridFinanceStatement_KeyUp);
            cboFinyear.SelectedIndexChanged -= new RoutedEventHandler(cboFinyear_SelectedIndexChanged);
            if (objFinPrint != null)
            {
                objFinPrint.Dispose();
                objFinPrint = null;
            }
            // The search window's two event handlers are detached first. Then its grid columns,
            // rows and data context are cleared before Dispose, so the window no longer points at
            // this screen's data when it is released.
            if (frmSearch != null)
            {
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.GridControl.Columns.Clear();
                frmSearch.GridControl.ItemsSource = null;
                frmSearch.DataContext = null;
                frmSearch.Dispose();
                frmSearch = null;
            }
            // The same pattern recurs for each combo box below: clear DataContext, ItemsSource,
            // DisplayMember and ValueMember, then drop the field, so the editor keeps no path to
            // the lists.
            if (cboCriteriaType != null)
            {
                cboCriteriaType.DataContext = null;
                cboCriteriaType.ItemsSource = null;
                cboCriteriaType.DisplayMember = null;
                cboCriteriaType.ValueMember = null;

                cboCriteriaType = null;
            }
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompletedForInsertMail);
                objUploader.Dispose();
                objUploader = null;
            }
            objFilterOfGrid = null;
            objFilterCriteria = null;
            // A chained assignment that sets all three fields to null in one statement.
            lcOptType = OptionName = tcClientCode = null;
            // Each list is emptied before its field is nulled. Any other object still holding the
            // same list instance, such as an editor's ItemsSource, sees an empty collection rather
            // than the old rows. A list that is already null is simply skipped.
            if (_listFinanceStatement != null)
                _listFinanceStatement.Clear();
            _listFinanceStatement = null;
            if (listExchange != null)
                listExchange.Clear();
            listExchange = null;
            if (listProduct != null)
                listProduct.Clear();
            listProduct = null;
            if (listBranch != null)
                listBranch.Clear();
            listBranch = null;
            if (listGroup != null)
                listGroup.Clear();
            listGroup = null;
            if (listFamily != null)
                listFamily.Clear();
            listFamily = null;
            if (listSubFamily != null)
                listSubFamily.Clear();
            listSubFamily = null;
            if (listIntroducer != null)
                listIntroducer.Clear();
            listIntroducer = null;
            if (listDealer != null)
                listDealer.Clear();
            listDealer = null;
            if (listFinancialCriteria != null)
                listFinancialCriteria.Clear();
            listFinancialCriteria = null;
            if (listFinancialSegments != null)
                listFinancialSegments.Clear();
            listFinancialSegments = null;
            if (listFinanceGridCriteria != null)
                listFinanceGridCriteria.Clear();
            listFinanceGridCriteria = null;

            if (listFirmsWithoutCurrent != null)
                listFirmsWithoutCurrent.Clear();
            listFirmsWithoutCurrent = null;

            if (listFinalTotals != null)
                listFinalTotals.Clear();
            listFinalTotals = null;
            if (listSorting != null)
                listSorting.Clear();
            listSorting = null;
            if (_listAccounts != null)
                _listAccounts.Clear();
            _listAccounts = null;
            if (listFirms != null)
                listFirms.Clear();
            listFirms = null;
            if (_EmailLogStatus != null)
                _EmailLogStatus.Clear();
            _EmailLogStatus = null;
            if (listFinyear != null)
                listFinyear.Clear();
            listFinyear = null;
            // The checkbox fields are nulled only here, after their handlers were detached higher
            // up.
            chkIncludeMargin = chkProductSelect = chkGroupSelection = chkEntireExchange = chkEntireExchange = chkEntireBranch
            = chkQueryFilter = chkQueryFilter = null;
            if (cboFinyear != null)
            {
                cboFinyear.DataContext = null;
                cboFinyear.ItemsSource = null;
                cboFinyear.DisplayMember = null;
                cboFinyear.ValueMember = null;

                cboFinyear = null;
            }
            // For these lookup editors, GetGridControl is called twice and null-checked. The
            // embedded grid's columns are cleared only when a grid exists, and the ItemsSource is
            // always cleared.
            if (leBranch != null)
            {
                leBranch.ItemsSource = null;
                if (leBranch.GetGridControl() != null)
                    leBranch.GetGridControl().Columns.Clear();
                leBranch = null;
            }
            if (cboStartCode != null)
            {
                cboStartCode.ItemsSource = null;
                if (cboStartCode.GetGridControl() != null)
                    cboStartCode.GetGridControl().Columns.Clear();
                cboStartCode = null;
            }
            if (cboEndCode != null)
            {
                cboEndCode.ItemsSource = null;
                if (cboEndCode.GetGridControl() != null)
                    cboEndCode.GetGridControl().Columns.Clear();
                cboEndCode = null;
            }
            if (txtAccCode != null)
            {
                txtAccCode.ItemsSource = null;
                if (txtAccCode.GetGridControl() != null)
                    txtAccCode.GetGridControl().Columns.Clear();
                txtAccCode = null;
            }
            if (cboCompanies != null)
            {
                cboCompanies.DataContext = null;
                cboCompanies.ItemsSource = null;
                cboCompanies.DisplayMember = null;
                cboCompanies.ValueMember = null;

                cboCompanies = null;
            }
            if (cboFamilyCriteriaType != null)
            {
                cboFamilyCriteriaType.DataContext = null;
                cboFamilyCriteriaType.ItemsSource = null;
                cboFamilyCriteriaType.DisplayMember = null;
                cboFamilyCriteriaType.ValueMember = null;

                cboFamilyCriteriaType = null;
            }
            if (cboExchange != null)
            {
                cboExchange.DataContext = null;
                cboExchange.ItemsSource = null;
                cboExchange.DisplayMember = null;
                cboExchange.ValueMember = null;

                cboExchange = null;
            }
            if (cboGroup != null)
            {
                cboGroup.DataContext = null;
                cboGroup.ItemsSource = null;
                cboGroup.DisplayMember = null;
                cboGroup.ValueMember = null;

                cboGroup = null;
            }
            if (leProduct != null)
            {
                leProduct.DataContext = null;
                leProduct.ItemsSource = null;
                leProduct.DisplayMember = null;
                leProduct.ValueMember = null;

                leProduct = null;
            }
            if (cboSegment != null)
            {
                cboSegment.DataContext = null;
                cboSegment.ItemsSource = null;
                cboSegment.DisplayMember = null;
                cboSegment.ValueMember = null;

                cboSegment = null;
            }
            if (cboSorting != null)
            {
                cboSorting.DataContext = null;
                cboSorting.ItemsSource = null;
                cboSorting.DisplayMember = null;
                cboSorting.ValueMember = null;

                cboSorting = null;
            }
            navCrudOk = navCrud = null;
            dtFrom = dtTo = null;
            // The text is cleared through the control before the field is dropped, so this line
            // depends on txtAccName still being set.
            txtAccName.Text = null;
            txtAccName = null;
            txtOpeningAmt = txtPrchs = txtCrTotal = txtFinal = null;
            chkIncldeDPBalance = null;
            lblIncldeDPBalance = null;
            // The nested steps need the column fields still set, so the templates and edit
            // settings on the columns are cleared before the column fields are nulled.
            if (gridFinanceStatement != null)
            {
                gcSelectType.HeaderTemplate = null;
                gcFinalDrCr.EditSettings
                    = gcCrAmt.EditSettings = gcDrAmt.EditSettings = gcTransactionDt.EditSettings = gcEntryDate.EditSettings = null;

                gcDesc.CellTemplate = null;

                gcBankReco = gcRecoVoucher = null;
                gcFinalDrCr=gcCrAmt = gcDrAmt = gcDesc = gcTransactionDt = gcClientName = gccLIENTcODE = gcSettlement
                    = gcBookType = gcExch = gcCheque = gcBank = gcSelectType = gcEntryDate = null;
                // The summaries are cleared before ItemsSource and the columns are removed.
                gridFinanceStatement.DataContext = null;
                gridFinanceStatement.TotalSummary.Clear();
                gridFinanceStatement.GroupSummary.Clear();
                gridFinanceStatement.ItemsSource = null;
                gridFinanceStatement.Columns.Clear();
                gridFinanceStatement = null;
                // dgvFinancialStatement is nulled here too, but only when gridFinanceStatement was
                // non-null.
                dgvFinancialStatement = null;
            }
            // DataContext is cleared on these groups while their fields are still set. Several of
            // them are nulled on the next lines.
            layAccDetails.DataContext = null;
            laygrpSelectionCriteria.DataContext = null;
            lytgDateCriteria.DataContext = null;
            laygrpQeuryFilter.HeaderTemplate = null;
            laygrpAccDetails = layoutGroup5 = laygrpQeuryFilter = laygrpSelectionCriteria = laySelectCri = laygrpMain = null;

            // The labels are cleared through each layout item before the chained assignment below
            // drops the item fields, so the two statements cannot swap places.
            layoutItem1.Label = lblBranch.Label = layoutItem5.Label = layoutItem7.Label = layoutItem6.Label = layoutItem16.Label = layoutItem17.Label = layoutItem9.Label
            = layoutItem8.Label = layAcCode.Label = layoutItem2.Label = lytDateFrom.Label = lytDateTo.Label = layoutItem10.Label = null;
            layoutItemfinyear = layoutItem10 = lytDateTo = lytDateFrom = layoutItem2 = layAcCode = layoutItem8 = layoutItem9
            = layoutItem17 = layoutItem16 = layoutItem6 = layoutItem7 = layoutItem5 = lblBranch = layoutItem1 = null;
            // The children are removed from the containers before each field is nulled, which
            // detaches the child controls from them.
            lytgDateCriteria.Children.Clear();
            lytgDateCriteria = null;
            layAcCode = lytDateTo = lytDateFrom = null;
            layAccDetails.Children.Clear();
            layAccDetails = null;
            layoutGroup1.Children.Clear();
            layoutGroup1 = null;

            // Writing null through the indexer stores null under each key, so the dictionary no
            // longer refers to these converters and templates.
            this.Resources["BooleanToIntConverter"] = null;
            this.Resources["BankRecoToColorConverter"] = null;
            this.Resources["BankRecoColumnTemplate"] = null;
            this.Resources["FinBalanceDebitConverter"] = null;
            this.Resources["FinBalanceNetConverter"] = null;
            this.Resources["DrColumnTemplate"] = null;
            this.Resources["CrColumnTemplate"] = null;
            this.Resources["DebitColumnTemplate"] = null;
            LayoutRoot.DataContext = null;
            // Removes only the first child of LayoutRoot. This needs at least one child to be
            // present, or RemoveAt throws ArgumentOutOfRangeException.
            this.LayoutRoot.Children.RemoveAt(0);
            LayoutRoot = null;
            this.DataContext = null;
            // Clearing Content detaches the remaining visual tree from this control.
            base.Content = null;
            // Queued at SystemIdle, so it runs only after the dispatcher has handled
            // higher-priority work, and Dispose returns before it runs. The lambda captures this,
            // so the screen stays reachable until the callback completes.
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
                // The first Collect is followed by waiting for finalizers. The second Collect can
                // then reclaim objects whose finalizers ran in between.
                GC.SuppressFinalize(this);
                GC.Collect();
                GC.WaitForPendingFinalizers();
                GC.Collect();
                GC.WaitForFullGCComplete();
            }), System.Windows.Threading.DispatcherPriority.SystemIdle);
        }
    }
}
