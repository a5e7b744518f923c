/*
 * Releases the cash/bank report selection control and reloads the financial-year date range when
 * the year selection changes. Dispose runs only when ZomForTrial is 0. It first detaches
 * completion handlers from each WCF proxy and aborts it, then unhooks event handlers from the
 * selection controls. After that it clears grids, lists and bindings and sets the control fields
 * to null. cboFinyear_SelectedIndexChanged looks up the chosen year in listFinyear, copies its
 * start and end dates into the date editors and the ldStartsysdate/ldEndsysdate fields, and starts
 * an asynchronous getCashBankRegi call on a freshly created client.
 */
using System;
using System.Linq;
using System.Windows;
using DevExpress.Xpf.Grid;
using Model;
using System.Data;
using System.Windows.Controls;
using AppControls;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using Convert = System.Convert;
using IStyleConnector = System.Windows.Markup.IStyleConnector;
using BaseControl = AppControls.BaseControl;
using IBaseControl = AppControls.IBaseControl;
using FenraTo.ReportDataProxy;
using System.Collections.Generic;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using System.CodeDom.Compiler;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for InCashbank_Op_Sel.xaml
    /// </summary>
    public partial class InCashBank_Op_Sel : BaseControl, IBaseControl
    {
        #region Events

        /// <summary>
        /// Tears the control down in fixed stages: service proxies, branch selection, checkbox and
        /// combo events, then grids, lists and layout fields. Most control fields are dereferenced
        /// without a null check, so they must still be assigned when this runs. Once the block has
        /// finished, those fields are null.
        /// </summary>
        public void Dispose()
        {
            // When ZomForTrial is anything other than 0, nothing is released, and all
            // subscriptions and references stay in place.
            if (ZomForTrial == 0)
            {
                #region WCF
                // Each completion handler is removed before Abort because the proxy's events hold
                // delegates that point at this control. Left attached, they would keep the control
                // reachable and could still deliver callbacks into it.
                if (mClient != null)
                {
                    mClient.getcashbankdetailsCompleted -= mClient_getcashbankdetailsCompleted;
                    mClient.getCashBankRegiCompleted -= mClient_getCashBankRegiCompleted;
                    mClient.getcashbankDosCompleted -= mClient_getcashbankDosCompleted;
                    mClient.UpdateProcessGridCompleted -= mClient_UpdateProcessGridCompleted;
                    // Abort closes the WCF channel at once instead of waiting for pending calls,
                    // and it does not throw when the channel is already faulted.
                    mClient.Abort();
                    mClient = null;
                }
                if (objQuanevo != null)
                {

                    objQuanevo.getCashBankRefreshCompleted -= objQuanevo_getCashBankRefreshCompleted;
                    objQuanevo.getCBankSummaryDosCompleted -= objQuanevo_getCBankSummaryDosCompleted;
                    objQuanevo.Abort();
                    objQuanevo = null;
                }
                if (mWindowRep != null)
                {
                    mWindowRep.getCashBankSummarySCCompleted -= mWindowRep_getCashBankSummarySCCompleted;
                    mWindowRep.Abort();
                    mWindowRep = null;
                }

                // No event handlers are removed from mOptionHistory here; it is only aborted and
                // dropped.
                if (mOptionHistory != null)
                {
                    mOptionHistory.Abort();
                    mOptionHistory = null;
                }
                // _NarrationMaster is not a proxy, so only its double-click handler is removed
                // before the reference is dropped.
                if (_NarrationMaster != null)
                {
                    _NarrationMaster.GridDoubleClickHandler -= _NarrationMaster_GridDoubleClickHandler;
                    
                    _NarrationMaster = null;
                }
                #endregion
                #region Branch Selectionin Branch Master 

                // Any() guards Last(), which throws on an empty sequence. Only the last region
                // entry's PropertyChanged handler is detached; the other entries are not touched.
                if (_Regioncode != null && _Regioncode.Any())
                    _Regioncode.Last().PropertyChanged -= _Regioncode_PropertyChanged;
                #endregion

                #region Reports Generation
                // The select-entire checkboxes are unhooked before their fields are cleared, so
                // Checked, Unchecked and Loaded no longer call back into this control.
                chkentirebranch.Checked -= chkentireBranch_Checked;
                chkentirebranch.Unchecked -= chkentireBranch_Unchecked;
                chkentirebranch.Loaded -= chkentireBranch_Loaded;
                chkentireexchange.Checked -= chkentireExchange_Checked;
                chkentireexchange.Unchecked -= chkentireExchange_Unchecked;
                chkentireexchange.Loaded -= chkentireExchange_Loaded;
                chkentireProduct.Loaded -= chkentireProd_Loaded;
                chkentireProduct.Checked -= chkentireProd_Checked;
                chkentireProduct.Unchecked -= chkentireProd_Unchecked;
                chkentirezone.EditValueChanged -= chkentirezone_EditValueChanged;
                chkentirezone.Checked -= chkentireZone_Checked;
                chkentirezone.Unchecked -= chkentireZone_Unchecked;
                chkentirezone.Loaded -= chkentireZone_Loaded;
                chkentireNarration.Loaded -= nchkSelectNarration_Loaded;
                chkentireNarration.Checked -= nchkSelectNarration_Checked;
                chkentireNarration.Unchecked -= nchkSelectNarration_Unchecked;
                #endregion

                lcRegion.PopupClosed -= leRegion_PopupClosed;
                ccboZone.SelectedIndexChanged -= ccboZone_SelectedIndexChanged;
                ccboExchange.KeyDown -= AllCombo_KeyDown;
                ccboProductcategory.KeyDown -= AllCombo_KeyDown;
                leBranch.KeyDown -= AllLook_KeyDown;
                lcRegion.KeyDown -= AllLook_KeyDown;
                ccboZone.KeyDown -= ccboZone_KeyDown;
                leBranch.PopupClosed -= leBranch_PopupClosed;
                ccboZone.PopupClosed -= ccboZone_PopupClosed;
                btnInfoNarCD.Click -= NarationClick;
                // The output selector's handler is removed before the field is nulled, because
                // afterwards there is no reference left to unsubscribe through.
                cboSlctOtput.SelectedIndexChangedHandler -= cboSlctOtput_SelectedIndexChangedHandler;
                cboSlctOtput = null;

                // The item source is released first, then the edit handler is removed, and only
                // then is the field cleared.
                ccboCbcode.ItemsSource = null;
                ccboCbcode.EditValueChanged -= ccboCbcode_EditValueChanged;
                ccboCbcode = null;

                leBranch.PopupClosed -= leBranch_PopupClosed;
                leBranch = null;
                chkentirebranch.EditValueChanged -= chkentirebranch_EditValueChanged;
                chkentirebranch = null;
                chkentireexchange.EditValueChanged -= chkentireexchange_EditValueChanged;
                chkentireexchange = null;
                // chkentireNarration is the only checkbox in this group that is checked for null
                // before use.
                if (chkentireNarration != null)
                {
                    chkentireNarration.EditValueChanged -= chkentireNarration_EditValueChanged;
                    chkentireNarration = null;
                }
                chkMnthlyDaily = chkRevDtEntDt = null;
                chkentireProduct.EditValueChanged -= chkentireProduct_EditValueChanged;
                chkentireProduct = null;
                chkentireRegion.Loaded -= chkentireRegion_Loaded;
                chkentireRegion.EditValueChanged -= chkentireRegion_EditValueChanged;
                chkentireRegion.Checked -= chkentireRegion_Checked;
                chkentireRegion.Unchecked -= chkentireRegion_Unchecked;
                chkentireRegion = null;
                chkentirezone.EditValueChanged -= chkentirezone_EditValueChanged;
                chkentirezone = null;

                cboCbcode.ItemsSource = null;
                cboCbcode.Template = null;
                cboCbcode = null;

                // These chained assignments only drop this control's references to the grid
                // columns; the columns themselves are cleared from the grids further down.
                gridColumn33 = gridColumn32 = gridColumn31 = gridColumn30 = gridColumn29 = gridColumn28 = gridColumn23 = gridColumn21 = gridColumn20 = null;
                gridColumn19 = gridColumn18 = gridColumn17 = gridColumn16 = gridColumn15 = gridColumn14 = gridColumn12 = gridColumn11 = gridColumn10 = null;
                gridColumn9 = gridColumn8 = gridColumn7 = gridColumn6 = gridColumn5 = gridColumn4 = gridColumn3 = gridColumn2 = gridColumn1 = gridColumn0 = null;
                gcUtrNumber = gcReceipts = gcPayment = gcOpening = gcDate = gcCBankName = gcCBankCode = gcBankName = gcBankCode = gcBalannce = gc6 = gc5 = gc4 = gc3 = gc2 = gc1 =
                null;

                // Setting ItemsSource to null releases the bound rows, and Columns.Clear removes
                // the column objects from the grid before the field is dropped.
                grdCashBank.ItemsSource = null;
                grdCashBank.Columns.Clear();
                grdCashBank = null;

                tableView1.RowDoubleClick -= tableView1_RowDoubleClick;
                tableView1.ShowingEditor -= tableView1_ShowingEditor;
                tableView1 = null;

                vwCashBankSumry.RowDoubleClick -= vwCashBankSumry_RowDoubleClick;
                vwCBankSumry.RowDoubleClick -= vwCBankSumry_RowDoubleClick;
                vwCBankSumry = vwCashBankSumry = null;

                grdCBankSmaryDetail.Columns.Clear();
                grdCBankSmaryDetail.ItemsSource = null;
                grdCBankSmaryDetail = null;

                grdCBankSummary.Columns.Clear();
                grdCBankSummary.ItemsSource = null;
                grdCBankSummary = null;

                // Each list is emptied before its field is nulled, so any other holder of the same
                // list instance also sees it empty.
                if (_Regioncode != null) _Regioncode.Clear();
                _Regioncode = null;
                if (_ZoneMaster != null) _ZoneMaster.Clear();
                _ZoneMaster = null;
                if (_Branchcode != null) _Branchcode.Clear();
                _Branchcode = null;
                if (loCnameType != null) loCnameType.Clear();
                loCnameType = null;
                if (loCashBankData != null) loCashBankData.Clear();
                loCashBankData = null;
                if (loCBankSummary != null) loCBankSummary.Clear();
                loCBankSummary = null;
                if (loCashBankData1 != null) loCashBankData1.Clear();
                loCashBankData1 = null;
                if (loNarration != null) loNarration.Clear();
                loNarration = null;
                if (_Exchange != null) _Exchange.Clear();
                _Exchange = null;
                if (_productcode != null) _productcode.Clear();
                _productcode = null;
                if (listFinyear != null) listFinyear.Clear();
                listFinyear = null;
                leSeries = null;
                wndPrintCBReg = null;

                lcRegion.ItemsSource = null;
                lcRegion = null;

                BasicButtons = null;
                BtnBasic = null;
                lyctrlprint = null;
                txtcbName = null;
                // The year combo's source, data context and member bindings are cleared only if
                // the combo is still assigned.
                if (cboFinyear != null)
                {
                    cboFinyear.DataContext = null;
                    cboFinyear.ItemsSource = null;
                    cboFinyear.DisplayMember = null;
                    cboFinyear.ValueMember = null;
                }
                cboFinyear = null;
                PreFinancialYear = null;

                lcFile = lcNarration1 = lcNarration2 = lcNarration3 =
                lcNarration4 = lcNarrationCode =
                lcRegn = lcXmlFileName = lcZone = MenuName = tcBranchcode = tcCashbankcode =
               tcDailyMnth = tcExchangecode = tcloBankCode = tcloBankName = tcloMonth = tcloYear =
               tcRegionfilter = tcZonefilter = ZoomOut = _Title = cbocodetext = cboName = null;


                SelectCriteriaTop =
                layoutGr = lgVisible = lgCBankSmry = lgCBank =
                lgBankSel = layBranch = layoutGroup9 = layoutGroup7 = layoutGroup5 =
                layoutGroup4 = layoutGroup3 = layoutGroup2 = layoutGroup1 = null;


                // The layout item's content and label are cleared so it no longer holds the editor
                // or label objects.
                layoutItemfinyear.Content = null;
                layoutItemfinyear.Label = null;
                layoutItemfinyear=null;

                lyMonYear = lytRepSlctn = lytNosCopy = LayZone = LayReg = LayProduct = LayExchange = layoutIteRepo = layoutItemJv = layoutItemDate =
                layoutItem9 = layoutItem8 = layoutItem7 = layoutItem6 = layoutItem3 = layoutItem2 = layoutItem1 = null;

                ccboExchange.ItemsSource = null;
                ccboExchange = null;
                ccboNarrationcode = null;
                ccboProductcategory = null;
                ccboZone.ItemsSource = null;
                ccboZone = null;
                dtxtStartdate = null;
                dtxtEnddate = null;
                spnNosCopy = null;
                CheckEdt = null;
                copgReportOutput = copgReportOutput1 = null;
                ctxtCashbankname = null;
                ctxtDebitTot = null;
                EntireSelectionGroup = null;
                loNarration1 = loNarration2 = loNarration3 = loNarration4 = null;
                SelectGrid = null;
                // Clearing LayoutRoot's DataContext, then the control's own DataContext and
                // Content, detaches the data and the visual tree from this control.
                LayoutRoot.DataContext = null;
                LayoutRoot = null;
                this.DataContext = null;
                Content = null;
            }
        }
        /// <summary>
        /// Reacts to a year choice by filling the date range from the matching setup entry and
        /// requesting register data for that year.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // An empty selection does nothing, so the dates and PreFinancialYear keep their
            // earlier values.
            if (!string.IsNullOrEmpty(cboFinyear.Text))
            {
                List<GetSetupParameters> list;
                PreFinancialYear = cboFinyear.Text;
                // The entries are matched by exact, case-sensitive equality of CFaYear with the
                // combo text. If two entries share a year, list[0] makes the first one's dates
                // win, and the later entries are ignored.
                list = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();
                dtxtStartdate.DateTime = list[0].DFinancialStartDate;
                dtxtEnddate.DateTime = list[0].DFinancialEndDate;
                // The dates are also kept in ldStartsysdate and ldEndsysdate, separately from the
                // editors, which the user can still change.
                ldStartsysdate = list[0].DFinancialStartDate;
                ldEndsysdate = list[0].DFinancialEndDate;
                // A new client is created for every year change, and the completion handler is
                // attached to that new instance before the asynchronous call is made.
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.getCashBankRegiCompleted += mClient_getCashBankRegiCompleted;
                int zstrProcess = 89;
                // Inside this branch cboFinyear.Text is known to be non-empty, so the selected
                // year text is what gets sent. The CurrentCompany.FinancialYear fallback is never
                // chosen here.
                mClient.getCashBankRegiAsync(zstrProcess, "", string.IsNullOrEmpty(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text, "Finyear");
                // IsLoading is raised only after the asynchronous request has been started.
                IsLoading = true;
            }
        }
        #endregion
    }
}
