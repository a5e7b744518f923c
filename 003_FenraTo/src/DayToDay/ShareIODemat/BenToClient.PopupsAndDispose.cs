/*
 * Handles the selection popups of the branch and beneficiary lookups, supplies the screen title
 * and first focus control, and tears the screen down. Both lookups keep their row choices in the
 * NSelect flag of each item in their ItemsSource lists. The popup-closed handlers read those flags
 * to build the lookup text, and the sorting handlers overwrite them. Dispose detaches event
 * handlers, aborts the service proxies and nulls the controls, so those fields are null once it
 * has run.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using System.Windows.Threading;
using System.ServiceModel;
using Microsoft.Win32;
using System.Linq;
using DevExpress.Xpf.Core;
using FenraTo.QuanevoData;
using DevExpress.Xpf.Grid;
using Model;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.Editors;
using FenraTo.MISReportProxy;
using FenraTo.MainReportProxy;
using DevExpress.Xpf.Controls;
using Xceed.Wpf.Toolkit;
using TalteTra;

namespace FenraTo.DayToDay.ShareIODemat
{
    public partial class BenToClient : BaseControl
    {
        #region Zoom

        /// <summary>
        /// Builds the beneficiary lookup text from the rows flagged NSelect, and rejects selections
        /// that mix CUSA rows (NCMACCOUNT 3) with other rows.
        /// </summary>
        private void leBenDp_PopupClosed(object sender, ClosePopupEventArgs e)
        {

            if (leBenDp.ItemsSource == null) return;

            var CBENDPCODE = ((List<GetBenMaster>)leBenDp.ItemsSource).ToList();
            var selectedBenCode = CBENDPCODE.Where(Obj => Obj.NSelect).ToList();
            if (selectedBenCode != null && selectedBenCode.Count > 0)
            {

                int nCusaCount = selectedBenCode.Where(Obj => Obj.NCMACCOUNT == 3).Count();
                if (nCusaCount > 0)
                {
                    // Example: one row with NCMACCOUNT 3 and one with 1 gives nCusaCount 1 against
                    // a count of 2, so the message is shown and the text and lbCMAccount stay as
                    // they were.
                    if (nCusaCount != selectedBenCode.Count())
                    {
                        AppControls.MessageHelper.Show("You cannot select CUSA account with Normal Ben A/c");
                        return;
                    }
                }

                // Only the first selected code is shown, even when several rows are selected.
                leBenDp.Text = selectedBenCode[0].CBENDPCODE;
                // lbCMAccount is set only when exactly one CUSA row is selected. Two CUSA rows
                // pass the check above but leave it false.
                if (selectedBenCode.Count() == 1 && selectedBenCode[0].NCMACCOUNT == 3)
                {
                    lbCMAccount = true;
                    chkProcReqQty.IsChecked = false;
                }
                else
                    lbCMAccount = false;
            }

        }

        #endregion


   

        /// <summary>
        /// Puts the current date and time back into a date editor that loses focus while empty. The
        /// sender is expected to be a DateEdit, because dtp is not null-checked.
        /// </summary>
        void dtp_LostFocus(object sender, RoutedEventArgs e)
        {
            DateEdit dtp = sender as DateEdit;
            if (dtp.EditValue == null)
                dtp.DateTime = DateTime.Now;

        }

        /// <summary>
        /// Clicking sort on the NSelect column of the branch grid sets every branch row's NSelect
        /// to SortingFlag and then flips the flag. Successive clicks therefore alternate between
        /// selecting all and clearing all. SortInfo[0] assumes at least one sort entry exists.
        /// </summary>
        private void PART_GridControl_StartSorting(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
            GridControl grid = (GridControl)sender;

            if (grid.Columns[grid.SortInfo[0].FieldName].FieldName == "NSelect")
            {

                var lstBranch = (List<GetBranchMaster>)leBrHold.ItemsSource;
                if (lstBranch != null && lstBranch.Count > 0)
                {

                    lstBranch.ForEach(x => x.NSelect = SortingFlag);
                    leBrHold.ItemsSource = lstBranch;
                    SortingFlag = !SortingFlag;

                }
            }
        }

        /// <summary>
        /// Does the same for the beneficiary lookup with its own SortingFlagBen, so the two lookups
        /// toggle independently.
        /// </summary>
        private void PART_GridControl_StartSortingBP(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
            GridControl grid = (GridControl)sender;

            if (grid.Columns[grid.SortInfo[0].FieldName].FieldName == "NSelect")
            {

                var lstBranch = (List<GetBenMaster>)leBenDp.ItemsSource;
                if (lstBranch != null && lstBranch.Count > 0)
                {

                    lstBranch.ForEach(x => x.NSelect = SortingFlagBen);
                    leBenDp.ItemsSource = lstBranch;
                    SortingFlagBen = !SortingFlagBen;

                }
            }
        }

        private void leBrHold_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (leBrHold.ItemsSource == null) return;
            // Joins the codes of the selected branches with commas. For example, selected codes 01
            // and 05 give "01,05", and no selection gives an empty string.
            string BrCode = string.Join(",", ((List<GetBranchMaster>)leBrHold.ItemsSource).Where(x => x.NSelect).Select(y => y.BRANCHCODE));
            leBrHold.Text = BrCode;
        }

        /// <summary>
        /// Picks the title from lcOption. Any value that matches neither option string, null
        /// included, gives the beneficiary-to-client title.
        /// </summary>
        public string GetTitle()
        {
            string strTitle = "";
            if (lcOption == "brDematStock2713")
            {
                strTitle = "Beneficiary to OFS Participation";
            }
            else if (lcOption == "brDematStock2890")
            {
                strTitle = "Margin Pledge to Client";
            }
            else
            {
                strTitle = "Beneficiary To Client Transfer";
            }

            return strTitle;

        }

        public Control DefaultFocusableControl
        {
            get { return chkInclMarBal; }
        }

        /// <summary>
        /// Handlers are removed before each proxy is aborted and its field set to null. This order
        /// leaves no completed event wired to an object the screen no longer holds.
        /// </summary>
        public void Dispose()
        {
            grVwBenToClient.CellValueChanged -= grVwBenToClient_CellValueChanged;
            grVwBenToClient.RowDoubleClick -= grVwBenToClient_RowDoubleClick;
            grVwBenToClient.ShowingEditor -= grVwBenToClient_ShowingEditor;
            leBenDp.PopupOpened -= leBenDp_PopupOpened;
            chkAutoHold.Checked -= chkAutoHold_Checked;
            chkImpDirect.Checked -= chkImpDirect_Checked;
            chkProcReqQty.Checked -= chkProcReqQty_Checked;

            if (loWebSrv != null)
            {
                loWebSrv.bentoclimarginformulaCompleted -= loWebSrv_bentoclimarginformulaCompleted;
                loWebSrv.BentoClExpExclCompleted -= loWebSrv_BentoClExpExclCompleted;
                loWebSrv.bentocliformulaCompleted -= loWebSrv_bentocliformulaCompleted;
                loWebSrv.Abort();
                loWebSrv = null;
            }
            if (loMainWebSrv != null)
            {
                loMainWebSrv.getSettlementmasterCompleted -= loWebSrv_getSettlementmasterCompleted;
                loMainWebSrv.Abort();
                loMainWebSrv = null;
            }
            if (_MISReportProxy != null)
            {
                _MISReportProxy.SaveLayoutGridCompleted -= _MISReportProxy_SaveLayoutGridCompleted;
                _MISReportProxy.Abort();
                _MISReportProxy = null;
            }

            // objUploader is only unsubscribed from its events, and its field keeps its reference.
            if(objUploader != null)
            {
                objUploader.UploadError -= objUploader_UploadError;
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted_1;
            }

            if(DownloadEngine != null)
            {
                DownloadEngine.DownloadFileCompleted -= DownloadEngine_DownloadFileCompleted;
                DownloadEngine = null;
            }



            dxZoom = null;
            _value = null;

            // Chained assignment sets every listed date editor field to null in one statement.
            dtpTranDate = dtpPledgeDt = dtxtSpandate = dtpPOAEffBal = dtpPOADt = dtpFinDrCrMarg = dtpEffLedBalDtMarg = dtpFinDrCr = this.dtpEffLedBalDt = dtpExecDate = dtpTransferDt = dtpLastPayDt = dtpHoldUpto = null;
            leBrHold = leBenDp = leExchBookType = null;
            txtReason = null;
            cboStatus = ccboFirm = null;
            txtStkHoldLedDr = txtHairCut = txtIgAmt = null;
            chkTrnModeClr = chkHighValFirst = chkIgPurSale = chkAddPurchasehaircut = chkPOAEffBal = chkIgMutual = chkIgStkValFac = chkProdFormula = chkMarkPerQty = chkZoomDrFormula = chkInclFOBal = chkProcReqQty = chkClBal = chkStkHoldDrFin = chkInclColl = chkImpDirect = chkisin = chkFormula = chkExclSpanTimes = chkInSpanMrg = chkDisLedBal = chkAutoHold = chkInclMarBal = null;

            // Grid sources are cleared so the grids let go of their row lists.
            grBenToClient.ItemsSource = null;
            grBenToClientFormula.ItemsSource = null;
            grBenToClientBranch.ItemsSource = null;

            _AddonProxy = null;
            layOutMain = null;
        }



    }
}
