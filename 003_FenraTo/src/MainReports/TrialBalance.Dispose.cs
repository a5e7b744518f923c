/*
 * Tears down the trial balance report screen when it is disposed. First it detaches the completion
 * handlers from the two report service clients, aborts them and drops them, so no late reply can
 * reach this control. Next it removes the event handlers it attached to lookups, combos, check
 * boxes and grid views, clearing their item sources and templates. Last it nulls the remaining
 * data, label and layout fields and resets counters and flags. The guarded blocks accept fields
 * that are already null, but several controls are used without a check, so those must still be
 * assigned when this runs.
 */
using System.Collections;
using System.Collections.Generic;
using System.Dynamic;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using AppControls;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Layout;
using Model;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;

namespace FenraTo.MainReports
{
	/// <summary>
	/// Interaction logic for TrialBalance.xaml
	/// </summary>
	public partial class TrialBalance : BaseControl, IBaseControl
	{

		#region Dispose

		/// <summary>
		/// Runs in one pass with no disposed flag. grVwTrialBalanceView, navCrudOK, cbcExchange,
		/// cbcFirm, cbcProduct, cbcSegement, cbcStatus, lyoutCtrl_SCR and layoutItemfinyear are
		/// accessed directly, so a call expects each of them to still reference a control.
		/// </summary>
		public void Dispose()
        {
            // Handlers come off before Abort, so a request that completes or faults while the
            // client is being torn down finds no handler from this control to call.
            if (loWebSrv != null)
            {
                // There are ten completion subscriptions here, one per report request. Each -=
                // must name the same method that was added, or that subscription stays on the
                // client.
                loWebSrv.getMultiTrialDosFileCompleted -= loWebSrv_getMultiTrialDosFileCompleted;
                loWebSrv.getExchangewisedrcrDosFileCompleted -= loWebSrv_getExchangewisedrcrDosFileCompleted;
                loWebSrv.getExchangewisedrcrCompleted -= loWebSrv_getExchangewisedrcrCompleted;
                loWebSrv.getcurrentandfuturedrcrCompleted -= loWebSrv_getcurrentandfuturedrcrCompleted;
                loWebSrv.getFinancialsummaryCompleted -= loWebSrv_getFinancialsummaryCompleted;
                loWebSrv.getMultiFirmTrialCompleted -= loWebSrv_getMultiFirmTrialCompleted;
                loWebSrv.getDosFileCompleted -= loWebSrv_getDosFileCompleted;
                loWebSrv.getCurForthDosFileCompleted -= loWebSrv_getCurForthDosFileCompleted;
                loWebSrv.getFinanceBillDosFileCompleted -= loWebSrv_getFinanceBillDosFileCompleted;
                loWebSrv.getFinforSummaryCompleted -= loWebSrv_getFinforSummaryCompleted;
                // Abort ends the client's channel at once instead of closing it gracefully, so any
                // report still pending is abandoned.
                loWebSrv.Abort();
                loWebSrv = null;
            }

            // The report data client repeats the same unhook, abort and null sequence for its five
            // completion events. Their names overlap with the web service ones, but they go to
            // separate loRptSrv_ handlers.
            if (loRptSrv != null)
            {
                loRptSrv.getExchangewisedrcrCompleted -= loRptSrv_getExchangewisedrcrCompleted;
                loRptSrv.getMultiFirmTrialCompleted -= loRptSrv_getMultiFirmTrialCompleted;
                loRptSrv.getcurrentandfuturedrcrCompleted -= loRptSrv_getcurrentandfuturedrcrCompleted;
                loRptSrv.getFinancialsummaryCompleted -= loRptSrv_getFinancialsummaryCompleted;
                loRptSrv.getFinforSummaryCompleted -= loRptSrv_getFinforSummaryCompleted;
                loRptSrv.Abort();
                loRptSrv = null;
            }

            if (mOptionHistory != null) mOptionHistory = null;
            MainMenu = null;
            MenuName = null;
            nAspUniqueId = 0;

            // ComboBoxKeyEvent is shared as the KeyDown handler by many lookups and combos.
            // Removing it from one control leaves it on the others, so each control drops it
            // separately.
            if (leBranch != null)
            {
                leBranch.PopupOpened -= leBranch_PopupOpened;
                leBranch.KeyUp -= leBranch_KeyUp;
                leBranch.PopupClosed -= leBranch_PopupClosed;
                leBranch.KeyDown -= ComboBoxKeyEvent;
                leBranch = null;
            }

            if (leRegion != null)
            {
                leRegion.PopupOpened -= leRegion_PopupOpened;
                leRegion.PopupClosed -= leRegion_PopupClosed;
                leRegion.KeyUp -= leRegion_KeyUp;
                leRegion.KeyDown -= ComboBoxKeyEvent;
                leRegion = null;
            }

            if (cbcReport != null)
            {
                cbcReport.ItemsSource = null;
                cbcReport.KeyDown -= ComboBoxKeyEvent;
                cbcReport.LostFocus -= cbcReport_LostFocus;
                cbcReport = null;

            }
            if (cboOutPut != null)
            {
                cboOutPut.ItemsSource = null;
                cboOutPut.KeyDown -= ComboBoxKeyEvent;
                cboOutPut.SelectedIndexChanged -= cboOutPut_SelectedIndexChanged;
                cboOutPut = null;
            }
            // These references are only dropped and their contents are left intact, so any other
            // holder of the same objects still sees their data.
            _lcSortedList = null;
            Ecode2 = null;
            mList = null;
            lstcboFirmSelection = null;
            TrialBalancePrintFile = null;

            _leval = null;
            dGrid = null;

            loSum = null;
            lo = null;
            sRepWndTrialBlScr = null;
            lstShortcutInfo = null;

            if (TrialBalanceFile != null)
            {
                TrialBalanceFile.Opened -= TrialBalanceFile_Opened;
                TrialBalanceFile.Closed -= TrialBalanceFile_Closed;
                TrialBalanceFile = null;
            }
            if (model != null) model = null;
            if (edit != null)
            {
                edit = null;
            }
            if (_getsource != null)
            {
                _getsource = null;
            }
            // There is no null check here, so the grid view must still be assigned when Dispose
            // reaches this point.
            grVwTrialBalanceView.RowDoubleClick -= grVwTrialBalanceView_RowDoubleClick;
            grVwTrialBalanceView.KeyDown -= grVwTrialBalanceView_KeyDown;
            grVwTrialBalanceView.KeyUp -= grVwTrialBalanceView_KeyUp;
            grVwTrialBalanceView = null;
            // A chained assignment evaluates right to left, and each step yields null, so every
            // label in the chain ends up null. The next line resets the string fields the same
            // way.
            lblZone = lblStatus = lblsegment = lblReportOp = lblRegion = lblProduct = lblOutPut = lblNoOfCopies = lblInclude = lblIncludBank = lblIgnore = lblGrpBreakup = lblFirm = lblFilename = lblExchangeRef = lblExchange = lbldtTo = lbldtfrom = lbldtFoBill = lbldtCashBill = lblBreakup = lblBranch = lblBal = null;
            ln3stFirmCd = ln2stFirmCd = ln1stFirmCd = lnOthFirmCd = lnOthFirm = lnColumnWidth = ln4stFirmCd = ln4stFirm = ln3stFirm = ln2stFirm = ln1stFirm = lcIudsstring = lcFieldName = lcFieldHeader = lcDataType = lcColumnVisible = lcColumnSummary = lcAccountCode = null;
            if (lcProd != null)
                lcProd = null;
            if (lcZone != null)
            {
                // Clear empties the collection itself before the field is dropped, so any other
                // code that holds this same instance also sees it empty.
                lcZone.Clear();
                lcZone = null;
            }
            if (cbcZone != null)
            {
                cbcZone.PopupClosed -= cbcZone_PopupClosed;
                cbcZone.KeyDown -= ComboBoxKeyEvent;
                cbcZone.SelectedIndexChanged -= cbcZone_SelectedIndexChanged;
                // Resetting ItemsSource, StyleSettings and ItemTemplate releases the data and
                // templates the editor holds, in addition to the handlers removed above.
                cbcZone.ItemsSource = null;
                cbcZone.StyleSettings = null;
                cbcZone.ItemTemplate = null;
                cbcZone = null;
            }

            if (leExchRef != null)
            {
                leExchRef.PopupContentTemplate = null;
                leExchRef.ItemsSource = null;
                leExchRef.KeyDown -= ComboBoxKeyEvent;
                leExchRef.PopupClosed -= leExchRef_PopupClosed;
                leExchRef = null;
            }
            if (chkZone != null)
            {
                chkZone.Unchecked -= chkZone_Unchecked;
                chkZone.Checked -= chkZone_Checked;
                chkZone = null;
            }
            if (chkProduct != null)
            {
                chkProduct.Unchecked -= chkProduct_Unchecked;
                chkProduct.Checked -= chkProduct_Checked;
                chkProduct = null;
            }
            if (chkBranch != null)
            {
                chkBranch.Unchecked -= chkBranch_Unchecked;
                chkBranch.Checked -= chkBranch_Checked;
                chkBranch = null;
            }
            if (chkExchange != null)
            {
                chkExchange.Checked -= chkExchange_Checked;
                chkExchange.Unchecked -= chkExchange_Unchecked;
                chkExchange = null;
            }
            if (chkFirm != null)
            {
                chkFirm.Unchecked -= chkFirm_Unchecked;
                chkFirm.Checked -= chkFirm_Checked;
                chkFirm = null;
            }
            if (chkRegion != null)
            {
                chkRegion.Unchecked -= chkRegion_Unchecked;
                chkRegion.Checked -= chkRegion_Checked;
                chkRegion = null;
            }
            _Regioncode = null;
            _Branchcode = null;
            _ZonalMaster = null;
            _ExchCode = null;
            myFlipper = null;
            // navCrudOK is used without a null check, like the grid view above.
            navCrudOK.LostFocus -= navCrudOK_LostFocus;
            navCrudOK = null;
            OptionType = null;
            segselection = null;
            spnCopies = null;
            txtOpt = null;

            // Numeric counters and the lnEntire switches return to zero in one chained assignment.
            tnIgnoreExchange = tnIgnorestartdate = tnDatasessionid = tnIgnorefirmnumber = tnAngleselection = lnEntireProduct = lnEntireExchange = lnEntireBranch = lnEntireRegion = lnEntireZone = 0;

            tcDbfalias = lcReportSelect = tcSubString = tcMainString = lnOthExch = ln6stExch = ln5stExch = ln4stExch = ln3stExch = ln2stExch = ln1stExch = lcMainHeading = tnReportOutput = lcProductFilter = lcExchangeFilter = lcBranchFilter = lcFirmFilter = lcRegionFilter = lcZoneFilter = lcZoneCode = lcReportNo = null;
            // Every filter flag is reset to false except chkFirmFlag, which the next line sets to
            // true.
            chkExchFlag = chkProdFlag = chkZoneFlag = chkBranchFlag = chkRegionFlag = false;
            chkFirmFlag = true;

            // Both running net totals go back to zero.
            netdebitTotal = netCreditTotal = 0.00;
            lygrpBranch = null;
            lyoutgrp = null;
            lytBal = null;
            lytCash = null;
            lytDate = null;
            lytExchange = null;
            lytExchangeRef = null;
            lytZone = null;

            _CtrlPressed = false;
            DataContext = null;

			SelectedText = null;
            lcProductSel = null;
            _loProductCode = null;

			_ProductCode = null;
			_ProductName = null;
			lcRegion = null;
			lcBranch = null;
			lcProduct = null;
			_loProductName = null;

			bsyIndctrs = null;
			BtnBasic = null;
			// The exchange, firm, product, segment and status combos are accessed without null
			// checks. Each has its KeyDown handler removed and its source cleared before the field
			// is dropped.
			cbcExchange.ItemsSource = null;
			cbcExchange.KeyDown -= ComboBoxKeyEvent;
			cbcExchange.StyleSettings = null;
			cbcExchange = null;
			cbcFirm.ItemsSource = null;
			cbcFirm.KeyDown -= ComboBoxKeyEvent;
			cbcFirm.SelectedIndexChanged -= cbcFirm_SelectedIndexChanged;
			cbcFirm.StyleSettings = null;
			cbcFirm.ItemTemplate = null;
			cbcFirm = null;
			cbcProduct.ItemsSource = null;
			cbcProduct.KeyDown -= ComboBoxKeyEvent;
			cbcProduct.StyleSettings = null;
			cbcProduct.ItemTemplate = null;
			cbcProduct = null;
			cbcSegement.ItemsSource = null;
			cbcSegement.KeyDown -= ComboBoxKeyEvent;
			cbcSegement = null;
			cbcStatus.ItemsSource = null;
			cbcStatus.KeyDown -= ComboBoxKeyEvent;
			cbcStatus = null;
			if (gcSMS != null)
				gcSMS = null;
			ddpdtStart = ddpdtFoBill = ddpdtEndTo = ddpdtCashBill = null;
			FirmLayout = null;
			chkGrpBreakup = null;
			chkIgnore = null;
			chkIncBank = null;
			chkInclude = null;
			ctxtFilename = null;
			cdExchange = null;
			cdFirm = null;
			cdProduct = null;
			cdRegion = null;
			cdZone = null;
			chkBal = null;
			chkBreakup = chkClubMarg = null;
			lblClubMarg = null;
			chkIncldeDPBalance = null;
			lblIncldeDPBalance = null;
			
			lcExchMessage = lcZoneMessage = lcRegionMessage = lcProductMessage = lcBranchMessage = lcFirmMessage = lcBalCheck = BalHeader = sRepHdr = lcExcelFilename = lcSheetName = null;

			if (grConTrialBalance != null)
			{
				// Columns are cleared before ItemsSource is detached, so the grid drops its column
				// definitions as well as its bound rows. The group grid at the end gets the same
				// treatment.
				grConTrialBalance.Columns.Clear();
				grConTrialBalance.ItemsSource = null;
				grConTrialBalance = null;
			}

			// lyoutCtrl_SCR is dereferenced directly, so it must still be set here.
			lyoutCtrl_SCR.DataContext=null;
			lyoutCtrl_SCR = null;
			
			if (grdColumnGenerate != null)
				grdColumnGenerate = null;
			cdBranch= null;
			DataContext = null;
			// Setting Content to null removes this control's visual content while the remaining
			// field cleanup continues.
			Content = null;
			// The financial year combo has its handler, data context, source and member bindings
			// cleared, but unlike the other combos its field is left set.
			if (cboFinyear != null)
			{
				cboFinyear.SelectedIndexChanged -= cboFinyear_SelectedIndexChanged;
				cboFinyear.DataContext = null;
				cboFinyear.ItemsSource = null;
				cboFinyear.DisplayMember = null;
				cboFinyear.ValueMember = null;
			}
			// layoutItemfinyear is accessed without a check. Its label and content are cleared
			// before the field is dropped.
			layoutItemfinyear.Label = null;
			layoutItemfinyear.Content = null;
			layoutItemfinyear = null;
			listFinyear = null;
			PreFinancialYear = null;
			if (grConGrpTrialBalance != null)
			{
				grConGrpTrialBalance.Columns.Clear();
				grConGrpTrialBalance.ItemsSource = null;
				grConGrpTrialBalance = null;
			}
       }
        #endregion
	}
}
