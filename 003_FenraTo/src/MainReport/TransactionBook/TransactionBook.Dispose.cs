/*
 * Tears down the TransactionBook screen. It clears DataContext on its layout items, labels and
 * editors, aborts each service proxy it holds and removes the Completed handlers it attached to
 * them, empties and drops its lists, and unbinds its grids and lookups. Last of all it clears the
 * control's own DataContext and Content. Once done, the control no longer references its data,
 * proxies or child elements, and the proxies no longer reference the control through event
 * delegates. Many members are used without a null check, so Dispose expects the control's fields
 * to be set and must run only once.
 */
using AppControls;
using TalteTra;
using Model;
using FenraTo.DayToDayProxy;
using FenraTo.MainReport;
using FenraTo.MainReportProxy;
using FenraTo.MISReportProxy;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.XtraRichEdit;
using Microsoft.Win32;
using Microsoft.VisualBasic.FileIO;
using FenraTo.MasterProxy;
using System;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Controls;
using System.Windows.Resources;
using DevExpress.Xpf.Grid.Native;
using DevExpress.Xpf.DocumentViewer;
using System.Net.Mail;
using System.Net.Mime;
using System.Security.Cryptography;
using DevExpress.XtraReports.UI;
using System.Management;
using DevExpress.Data.Summary;
using DevExpress.Xpf.Core;

namespace FenraTo.MainReport.TransactionBook
{
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        #region IBaseControl Members

        /// <summary>
        /// Releases everything in a fixed order: plain layout elements first, then the proxies,
        /// then the lists, then editors and grids, then the root. A second call fails at once
        /// because layCatType is already null and is used without a check.
        /// </summary>
        public void Dispose()
        {
            // Clearing DataContext before dropping the field detaches the element from its bound
            // object. Its bindings stop resolving against the screen's data even if the element is
            // still reachable through the visual tree.
            layCatType.DataContext = null;
            layCatType = null;
            layoutchk.DataContext = null;
            layoutchk = null;
            layoutFlip.DataContext = null;
            layoutFlip = null;
            layoutGroup1.DataContext = null;
            layoutGroup1 = null;
            layoutgroup2.DataContext = null;
            layoutgroup2 = null;
            layoutItem6.DataContext = null;
            layoutItem6 = null;
            layoutTrTyp.DataContext = null;
            layoutTrTyp = null;
            lbldtEnd.DataContext = null;
            lbldtEnd = null;
            lbldtStart.DataContext = null;
            lbldtStart = null;
            lblEndDate.DataContext = null;
            lblEndDate = null;
            lblentrydt.DataContext = null;
            lblentrydt = null;
            lblExchangeBooktype.DataContext = null;
            lblExchangeBooktype = null;
            lblOrderDataBy.DataContext = null;
            lblOrderDataBy = null;
            lblPayoutExdt.DataContext = null;
            lblPayoutExdt = null;
            lblTransDate.DataContext = null;
            lblTransDate = null;
            lblToTransDate.DataContext = null;
            lblToTransDate = null;
            lymarketrate.DataContext = null;
            lymarketrate = null;
            lytAutoalo.DataContext = null;
            lytAutoalo = null;
            lytChkDel.DataContext = null;
            lytChkDel = null;
            lytChkSlide.DataContext = null;
            lytChkSlide = null;
            lytfile.DataContext = null;
            lytfile = null;
            lytGrpTrans.DataContext = null;
            lytGrpTrans = null;
            lytGrpTransaction.DataContext = null;
            lytGrpTransaction = null;
            lytMarkSettle.DataContext = null;
            lytMarkSettle = null;
            lytSelection.DataContext = null;
            lytSelection = null;
            lytStatus.DataContext = null;
            lytStatus = null;
            lytTokenFrom.DataContext = null;
            lytTokenFrom = null;
            lytTokenTo.DataContext = null;
            lytTokenTo = null;
            lkpPledgeTyp.DataContext = null;
            lkpPledgeTyp = null;
            // Only the cbPledgeType field is cleared here; its DataContext, like cbRecordType's
            // below, is left as it is.
            cbPledgeType = null;

            lkpRecordType.DataContext = null;
            lkpRecordType = null;
            cbRecordType = null;

            lytClientCode.DataContext = null;
            lytClientCode = null;
            lytClientName.DataContext = null;
            lytClientName = null;

            lytScipCode.DataContext = null;
            lytScipCode = null;
            lytScipName.DataContext = null;
            lytScipName = null;

            lblIgnoreDate.DataContext = null;
            lblIgnoreDate = null;

            // AddEditBtn goes back to 0, matching the reset of i further down, while the other
            // fields in this group are dropped to null.
            AddEditBtn = 0;
            mSearchBox = null;
            mListContainer = null;
            loClientScripName = null;
            _lstPledgeReg = null;

            // The tab items are cleared while the tab control is still reachable through the
            // field, so they are detached from it before the reference is lost.
            if (MainTabCtrl != null)
            {
                MainTabCtrl.Items.Clear();
                MainTabCtrl.DataContext = null;
                MainTabCtrl = null;
            }

            #region Disposing News Events
            // Each proxy block follows one pattern: Abort tears down the channel immediately, the
            // listed handlers are removed with -=, and only then is the field nulled. A new
            // EventHandler<T>(method) removes the handler that was added because delegate equality
            // compares target and method, not instance.
            if (mClient != null)
            {
                mClient.Abort();

                mClient.cashplusfonetoutstandingpositionCompleted -= new EventHandler<cashplusfonetoutstandingpositionCompletedEventArgs>(mClient_cashplusfonetoutstandingpositionCompleted);
                mClient.getTransactionDetailsCompleted -= new EventHandler<getTransactionDetailsCompletedEventArgs>(mClient_getTransactionDetailsCompleted);
                mClient.getBouncedRecordsPDFCompleted -= new EventHandler<getBouncedRecordsPDFCompletedEventArgs>(mClient_getBouncedRecordsPDFCompleted);
                mClient.getPledgeRegisterCompleted -= new EventHandler<getPledgeRegisterCompletedEventArgs>(mClient_getPledgeRegisterCompleted);
                mClient.LDSave_DematPenToInProcCompleted -= new EventHandler<LDSave_DematPenToInProcCompletedEventArgs>(mClient_LDSave_DematPenToInProcCompleted);
                mClient.getDematRequestRegisterCompleted -= new EventHandler<getDematRequestRegisterCompletedEventArgs>(mClient_getDematRequestRegisterCompleted);
                mClient.getMargindetailsCompleted -= new EventHandler<getMargindetailsCompletedEventArgs>(mClient_getMargindetailsCompleted);
                mClient.SubscriptionchargesstatusCompleted -= new EventHandler<SubscriptionchargesstatusCompletedEventArgs>(mClient_SubscriptionchargesstatusCompleted);
                mClient.getSaudaregisterRefreshCompleted -= new EventHandler<getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefreshCompleted);
                mClient.getDematregisterCompleted -= new EventHandler<getDematregisterCompletedEventArgs>(mClient_getDematregisterCompleted);
                mClient.getNBFCRegisterCompleted -= new EventHandler<getNBFCRegisterCompletedEventArgs>(mClient_getNBFCRegisterCompleted);
                mClient.getNotionalRegisterCompleted -= new EventHandler<getNotionalRegisterCompletedEventArgs>(mClient_getNotionalRegisterCompleted);
                mClient.BasketCompleted -= new EventHandler<BasketCompletedEventArgs>(mClient_BasketCompleted);

                mClient.PoaTransferCompleted -= new EventHandler<PoaTransferCompletedEventArgs>(mClient_PoaTransferCompleted);
                mClient.IntersettlementinstructionCompleted -= new EventHandler<IntersettlementinstructionCompletedEventArgs>(mClient_IntersettlementinstructionCompleted);
                mClient.FoTradeconfirmationCompleted -= new EventHandler<FoTradeconfirmationCompletedEventArgs>(mClient_FoTradeconfirmationCompleted);
                mClient.getInterSettleDeliveryCompleted -= new EventHandler<getInterSettleDeliveryCompletedEventArgs>(mClient_getInterSettleDeliveryCompleted);
                mClient.AutoholdsettlementinstructionCompleted -= new EventHandler<AutoholdsettlementinstructionCompletedEventArgs>(mClient_AutoholdsettlementinstructionCompleted);
                mClient.getBrokerageCompleted -= new EventHandler<FenraTo.MainReportProxy.getBrokerageCompletedEventArgs>(mClient_getBrokerageCompleted);
                mClient.SaveDematReqRegisterCompleted -= new EventHandler<SaveDematReqRegisterCompletedEventArgs>(mClient_SaveDematReqRegisterCompleted);

                // The getDos* argument types carry their namespace because ReportDataProxy
                // declares types with the same names, as the mWindowRep block shows. With both
                // namespaces imported, an unqualified name would be ambiguous.
                mClient.getDosBasketCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosBasketCompletedEventArgs>(mClient_getDosBasketCompleted);
                mClient.PoaTransferaddCompleted -= new EventHandler<PoaTransferaddCompletedEventArgs>(mClient_PoaTransferaddCompleted);
                mClient.SaveAutoholdtransferCompleted -= new EventHandler<SaveAutoholdtransferCompletedEventArgs>(mClient_SaveAutoholdtransferCompleted);
                mClient.SaveAutointersettleinstCompleted -= new EventHandler<SaveAutointersettleinstCompletedEventArgs>(mClient_SaveAutointersettleinstCompleted);

                mClient.SaveSebiExcepCompleted -= new EventHandler<SaveSebiExcepCompletedEventArgs>(mClient_SaveSebiExcepCompleted);
                mClient.getFundReleaseClientCompleted -= new EventHandler<getFundReleaseClientCompletedEventArgs>(mClient_getFundReleaseClientCompleted);

                mClient.getImageSEBICompleted -= new EventHandler<getImageSEBICompletedEventArgs>(mClient_getImageSEBICompleted);
                mClient.getDosPledgeRegisterCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosPledgeRegisterCompletedEventArgs>(mClient_getDosPledgeRegisterCompleted);
                mClient.getDosNBFCRegisterCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosNBFCRegisterCompletedEventArgs>(mClient_getDosNBFCRegisterCompleted);
                mClient.getDosNotionalRegisterCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosNotionalRegisterCompletedEventArgs>(mClient_getDosNotionalRegisterCompleted);
                mClient.getDosDematregisterCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosDematregisterCompletedEventArgs>(mClient_getDosDematregisterCompleted);
                mClient.getDailyTransactionDosCompleted -= new EventHandler<FenraTo.MainReportProxy.getDailyTransactionDosCompletedEventArgs>(mClient_getDailyTransactionDosCompleted);
                mClient.getDosMarginCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosMarginCompletedEventArgs>(mClient_getDosMarginCompleted);
                mClient.getDosSaudaregisterCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);

                // These two events also have a second pair of handler methods. Removing a delegate
                // that was never added leaves the event unchanged, so both removals can run
                // whichever handler is attached.
                mClient.SubscriptionchargesstatusCompleted -= new EventHandler<SubscriptionchargesstatusCompletedEventArgs>(mClient_Subscriptionchargesstatus2885Completed);
                mClient.getSaudaregisterRefreshCompleted -= new EventHandler<getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefresh2888Completed);

                mClient = null;
            }

            // The MIS report proxy has a single handler and is torn down in the same order as
            // mClient: abort, unhook, null.
            if (mMISReport != null)
            {
                mMISReport.Abort();
                mMISReport.getAntiMoneyLaunderingCompleted -= new EventHandler<FenraTo.MISReportProxy.getAntiMoneyLaunderingCompletedEventArgs>(mMISReport_getAntiMoneyLaunderingCompleted);
                mMISReport = null;
            }

            if (mMastProxy != null)
            {
                mMastProxy.Abort();
                // The handler is named with the mClient_ prefix but is attached to mMastProxy. The
                // removal must name this exact method, or the delegate stays on the master proxy.
                mMastProxy.getClientScripCompanyCompleted -= new EventHandler<FenraTo.MasterProxy.getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mMastProxy = null;
            }

            // The _DayToDay proxy gets the same abort-then-unhook treatment for its five handlers.
            if (_DayToDay != null)
            {
                _DayToDay.Abort();
                _DayToDay.getipoallocationCompleted -= new EventHandler<getipoallocationCompletedEventArgs>(_DayToDay_getipoallocationCompleted);
                _DayToDay.getDeleteStockTransferCompleted -= new EventHandler<getDeleteStockTransferCompletedEventArgs>(_DayToDay_getDeleteStockTransferCompleted);
                _DayToDay.setDeleteStockTransferCompleted -= new EventHandler<setDeleteStockTransferCompletedEventArgs>(_DayToDay_setDeleteStockTransferCompleted);
                _DayToDay.saveipoallocCompleted -= new EventHandler<saveipoallocCompletedEventArgs>(_DayToDay_saveipoallocCompleted);
                _DayToDay.saveSEBIMtfOTPCompleted -= new EventHandler<saveSEBIMtfOTPCompletedEventArgs>(_DayToDay_saveSEBIMtfOTPCompleted);
                _DayToDay = null;
            }

            #endregion

            // myFlipper is used without a null check, so it must still be set at this point.
            myFlipper.DataContext = null;
            myFlipper = null;

            // mWindowRep mirrors the getDos* handlers of mClient but with the ReportDataProxy
            // argument types. Each removal has to use the matching namespace or it would not
            // compile against this proxy's events.
            if (mWindowRep != null)
            {
                mWindowRep.Abort();

                mWindowRep.getDosBasketCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosBasketCompletedEventArgs>(mWindowRep_getDosBasketCompleted);
                mWindowRep.getDosPledgeRegisterCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosPledgeRegisterCompletedEventArgs>(mWindowRep_getDosPledgeRegisterCompleted);
                mWindowRep.getDosNBFCRegisterCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosNBFCRegisterCompletedEventArgs>(mWindowRep_getDosNBFCRegisterCompleted);
                mWindowRep.getDosNotionalRegisterCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosNotionalRegisterCompletedEventArgs>(mWindowRep_getDosNotionalRegisterCompleted);
                mWindowRep.getDosDematregisterCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosDematregisterCompletedEventArgs>(mWindowRep_getDosDematregisterCompleted);
                mWindowRep.getDailyTransactionDosCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDailyTransactionDosCompletedEventArgs>(mWindowRep_getDailyTransactionDosCompleted);
                mWindowRep.getDosMarginCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosMarginCompletedEventArgs>(mWindowRep_getDosMarginCompleted);
                mWindowRep.getDosSaudaregisterCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosSaudaregisterCompletedEventArgs>(mWindowRep_getDosSaudaregisterCompleted);
                mWindowRep = null;
            }

            // Dialog and uploader references are dropped here; fileDialog is set to null again in
            // the DownloadEngine block below.
            BtnBasic.DataContext = null;
            BtnBasic = null;
            UploadedSuccessfully = null;
            objDialog = null;
            fileDialog = null;

            // These lists are cleared without a null check, so each must be non-null when Dispose
            // runs. Clear empties the instance itself, so any grid or other holder that still
            // points at the same list sees it empty too.
            _listSettlementEntity.Clear();
            _listSettlementEntity = null;
            _TransactionBook.Clear();
            _TransactionBook = null;
            _DematRe.Clear();
            _DematRe = null;
            _POA2NBFC.Clear();
            _POA2NBFC = null;
            _Notional.Clear();
            _Notional = null;
            _DematReq.Clear();
            _DematReq = null;
            _BrokerageDetails.Clear();
            _BrokerageDetails = null;
            Ecode.Clear();
            Ecode = null;
            lstEcode.Clear();
            lstEcode = null;
            EStatus.Clear();
            EStatus = null;
            Status.Clear();
            Status = null;
            _InstClient.Clear();
            _InstClient = null;
            _Basket.Clear();
            _Basket = null;
            _AntiMoney.Clear();
            _AntiMoney = null;
            _MarginMoney.Clear();
            _MarginMoney = null;
            _SebiFlushOut.Clear();
            _SebiFlushOut = null;
            _SebiFlushClient.Clear();
            _SebiFlushClient = null;
            _SebiFlushClientStock.Clear();
            _SebiFlushClientStock = null;
            _ModSebliFinanceReport.Clear();
            _ModSebliFinanceReport = null;

            // From here on each list is tested for null before Clear, so these fields may be unset
            // when Dispose runs; the field is set to null either way.
            if (_ipoalloc != null) _ipoalloc.Clear();
            _ipoalloc = null;

            if (_Poatrf != null) _Poatrf.Clear();
            _Poatrf = null;

            if (_AutoHold != null) _AutoHold.Clear();
            _AutoHold = null;

            // obj is simply dropped; it is not cleared.
            obj = null;

            if (cClient != null) cClient.Clear();
            cClient = null;

            if (lstShortcutInfo != null) lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            if (mContainer != null) mContainer.Clear();
            mContainer = null;

            if (ModSebiFlushClientTemp != null) ModSebiFlushClientTemp.Clear();
            ModSebiFlushClientTemp = null;

            if (objBasket != null) objBasket.Clear();
            objBasket = null;

            // Chained assignment runs right to left: lcColumnSummary gets null first and each
            // field to its left takes the same value. The next two lines reset further fields the
            // same way.
            OptionType = lcFieldHeader = lnColumnWidth = lcDataType =
                lcFieldName = lcColumnVisible = lcColumnSummary = null;
            TraTyp = _Title = lcExcelName = lcExcelSheetName = lcStr = lcColorStyle = lcFieldname = sRepHdr = null;

            strInnerQuery = lcipofile = _CashString = _FoString = tcClientFilter = tcScripFilter = tcFileName = null;

            // lytSebiBrok is dropped without clearing its DataContext, unlike the tab items that
            // follow.
            lytSebiBrok = null;
            tabTrn.DataContext = null;
            tabTrn = null;
            tbiFinanceRelease.DataContext = null;
            tbiFinanceRelease = null;
            tbiStockRelease.DataContext = null;
            tbiStockRelease = null;

            // The four grids inside MultiGridBrokForm lose their ItemsSource before the form is
            // dropped. layoutgroup3.Children is cleared in this block because layoutgroup3 itself
            // is nulled further down. The children are cleared only when MultiGridBrokForm is set.
            if (MultiGridBrokForm != null)
            {
                MultiGridBrokForm.grdTrnBokerage.ItemsSource = null;
                MultiGridBrokForm.grdTrnBokMultiClient.ItemsSource = null;
                MultiGridBrokForm.grdTrnBokMultiSecurity.ItemsSource = null;
                MultiGridBrokForm.grdTrnBokMultiTerminal.ItemsSource = null;
                MultiGridBrokForm.DataContext = null;
                MultiGridBrokForm = null;
                layoutgroup3.Children.Clear();
            }

            // The generated grid is unbound and its DataContext cleared before the generator's own
            // Dispose is called.
            if (mGridGenrater != null)
            {
                mGridGenrater.GridControl.ItemsSource = null;
                mGridGenrater.DataContext = null;
                mGridGenrater.Dispose();
                mGridGenrater = null;
            }

            // The Closed handler is removed and Content set to null so the window no longer holds
            // what it was showing.
            if (dxBillPrint != null)
            {
                dxBillPrint.Closed -= new EventHandler(dxBillPrint_Closed);
                dxBillPrint.Content = null;
                dxBillPrint = null;
            }

            // The OkClickEvent handler is removed before usrPrintOption.Dispose, so disposing it
            // cannot raise the event back into this control.
            if (usrPrintOption != null)
            {
                usrPrintOption.OkClickEvent -= new EventHandler(usrPrintOption_OkClickEvent);
                usrPrintOption.Dispose();
                usrPrintOption.DataContext = null;
                usrPrintOption = null;
            }

            _PrintOptionsSC = null;

            // Both uploader handlers are unhooked before the uploader is disposed, the same order
            // used for UploadVar below.
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.DataContext = null;
                objUploader.Dispose();
                objUploader = null;
            }

            // Lookup editors are stripped of ItemsSource, DisplayMember and ValueMember, so they
            // keep no reference to their list or member paths. The same four steps repeat for each
            // combo below.
            if (StatusCombo != null)
            {
                StatusCombo.DataContext = null;
                StatusCombo.ItemsSource = null;
                StatusCombo.DisplayMember = null;
                StatusCombo.ValueMember = null;
                StatusCombo = null;
            }

            objNotPrfLossFilterCriteria = null;

            // SelCri and the following lists are cleared and nulled only when set. Unlike the
            // lists above, a null field here stays null and is not touched.
            if (SelCri != null)
            {
                SelCri.Clear();
                SelCri = null;
            }

            if (_AutoIntSett != null)
            {
                _AutoIntSett.Clear();
                _AutoIntSett = null;
            }

            if (_BreakIntSett != null)
            {
                _BreakIntSett.Clear();
                _BreakIntSett = null;
            }

            if (_BookType != null)
            {
                _BookType.Clear();
                _BookType = null;
            }

            if (_SubscribCharg != null)
            {
                _SubscribCharg.Clear();
                _SubscribCharg = null;
            }
            // selectstring is reset to null with no other work.
            selectstring = null;

            // The two UploadVar handlers are unhooked before Dispose, then its DataContext is
            // cleared.
            if (UploadVar != null)
            {
                UploadVar.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(UploadVar_FileUploadCompleted);
                UploadVar.UploadError -= new EventHandler<UploadErrorEventArgs>(UploadVar_UploadError);
                UploadVar.Dispose();
                UploadVar.DataContext = null;
                UploadVar = null;
            }

            // The date editors dtEnd and dtEndDate are used without a null check; only
            // dtTransaction is guarded, because it is the one with a LostFocus handler to remove.
            dtEnd.DataContext = null;
            dtEnd = null;
            dtEndDate.DataContext = null;
            dtEndDate = null;

            if (dtTransaction != null)
            {
                dtTransaction.LostFocus -= new RoutedEventHandler(dtTransaction_LostFocus);
                dtTransaction.DataContext = null;
                dtTransaction = null;
            }
            dtToTransaction.DataContext = null;
            dtToTransaction = null;

            dtEntrydate.DataContext = null;
            dtEntrydate = null;
            dtStart.DataContext = null;
            dtStart = null;
            dtpayout.DataContext = null;
            dtpayout = null;

            // This block runs only when the lookup has a grid control, and removes that grid's
            // columns as well. If GetGridControl returns null, the field survives and the second
            // cboExchangeBooktype block further down unhooks and unbinds it without touching
            // columns. Whichever block runs, PopupClosed is removed once.
            if (cboExchangeBooktype != null && cboExchangeBooktype.GetGridControl() != null)
            {
                cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.GetGridControl().Columns.Clear();
                cboExchangeBooktype = null;
            }

            if (cboSelection != null)
            {
                cboSelection.DataContext = null;
                cboSelection.ItemsSource = null;
                cboSelection.DisplayMember = null;
                cboSelection.ValueMember = null;
                cboSelection = null;
            }

            // The checkboxes chkDel and chkIsFuClExcp are assumed set; chkIncomplete is guarded
            // because it carries Checked and Unchecked handlers.
            chkDel.DataContext = null;
            chkDel = null;
            chkIsFuClExcp.DataContext = null;
            chkIsFuClExcp = null;

            if (chkIncomplete != null)
            {
                chkIncomplete.Checked -= new RoutedEventHandler(chkIncomplete_Checked);
                chkIncomplete.Unchecked -= new RoutedEventHandler(chkIncomplete_Unchecked);
                chkIncomplete.DataContext = null;
                chkIncomplete = null;
            }

            // ctxtFile has no null check, so it must be set; its DefaultButtonClick handler is
            // removed before the field is dropped.
            ctxtFile.DefaultButtonClick -= new RoutedEventHandler(ctxtFile_DefaultButtonClick);
            ctxtFile.DataContext = null;
            ctxtFile = null;

            // cboSegment is only dropped.
            cboSegment = null;
            // The mask is cleared before the text, so the text no longer goes through the mask.
            txtMarketrate.Mask = null;
            txtMarketrate.Text = null;
            txtMarketrate.DataContext = null;
            txtMarketrate = null;

            // cboMark differs from the other combos only by its PopupClosed handler, which is
            // removed first.
            if (cboMark != null)
            {
                cboMark.PopupClosed -= new ClosePopupEventHandler(cboMark_PopupClosed);
                cboMark.DataContext = null;
                cboMark.ItemsSource = null;
                cboMark.DisplayMember = null;
                cboMark.ValueMember = null;
                cboMark = null;
            }

            if (ccboOrderDataBy != null)
            {
                ccboOrderDataBy.DataContext = null;
                ccboOrderDataBy.ItemsSource = null;
                ccboOrderDataBy.DisplayMember = null;
                ccboOrderDataBy.ValueMember = null;
                ccboOrderDataBy = null;
            }
            if (cboTransType != null)
            {
                cboTransType.DataContext = null;
                cboTransType.ItemsSource = null;
                cboTransType.DisplayMember = null;
                cboTransType.ValueMember = null;
                cboTransType = null;
            }
            if (cboCatType != null)
            {
                cboCatType.DataContext = null;
                cboCatType.ItemsSource = null;
                cboCatType.DisplayMember = null;
                cboCatType.ValueMember = null;
                cboCatType = null;
            }
            // The token range editors are cleared mask first, then text, the same order as
            // txtMarketrate.
            ntxtTokenfrom.Mask = null;
            ntxtTokenfrom.Text = null;
            ntxtTokenfrom.DataContext = null;
            ntxtTokenfrom = null;
            ntxtTokento.Mask = null;
            ntxtTokento.Text = null;
            ntxtTokento.DataContext = null;
            ntxtTokento = null;

            // The DownloadFileCompleted handler can only be removed while the engine exists. The
            // field is nulled on the next line whether or not the engine was set.
            if (this.DownloadEngine != null)
            {
                this.DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                fileDialog = null;
            }

            this.DownloadEngine = null;

            if (ccboStatus != null)
            {
                ccboStatus.DataContext = null;
                ccboStatus.ItemsSource = null;
                ccboStatus.DisplayMember = null;
                ccboStatus.ValueMember = null;
                ccboStatus = null;
            }

            // This block runs only if the block above skipped the lookup because it had no grid
            // control. It unhooks PopupClosed and clears ItemsSource and member paths, but leaves
            // any columns alone.
            if (cboExchangeBooktype != null)
            {
                cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.DisplayMember = null;
                cboExchangeBooktype.ValueMember = null;
                cboExchangeBooktype = null;
            }
            // The SelectedIndexChanged handler is removed before the bindings are cleared, as with
            // the other combos that have a handler.
            if (cboAutoall != null)
            {
                cboAutoall.SelectedIndexChanged -= new RoutedEventHandler(cboAutoall_SelectedIndexChanged);
                cboAutoall.ItemsSource = null;
                cboAutoall.DisplayMember = null;
                cboAutoall.ValueMember = null;
                cboAutoall.DataContext = null;
                cboAutoall = null;
            }

            // The grid's three handlers are removed, then its DataContext, total summaries,
            // ItemsSource and columns are cleared. This leaves an empty grid before the field is
            // dropped.
            if (grdTrnBook != null)
            {
                grdTrnBook.KeyUp -= new System.Windows.Input.KeyEventHandler(grdTrnBook_KeyUp);
                grdTrnBook.CurrentItemChanged -= new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(grdTrnBook_CurrentItemChanged);
                grdTrnBook.KeyDown -= new System.Windows.Input.KeyEventHandler(grdTrnBook_KeyDown);
                grdTrnBook.DataContext = null;
                grdTrnBook.TotalSummary.Clear();
                grdTrnBook.ItemsSource = null;
                grdTrnBook.Columns.Clear();
                grdTrnBook = null;
            }
            // gridControl and ListsheetNames are only dropped; they are not cleared.
            gridControl = null;
            ListsheetNames = null;
            // The view's RowDoubleClick and CellValueChanged handlers are removed separately from
            // the grid above, since they are attached to the view.
            if (tblTrnBook != null)
            {
                tblTrnBook.RowDoubleClick -= new RowDoubleClickEventHandler(tblTrnBook_RowDoubleClick);
                tblTrnBook.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(tblTrnBook_CellValueChanged);
                tblTrnBook.DataContext = null;
                tblTrnBook = null;
            }
            if (grdFlushOutClient != null)
            {
                grdFlushOutClient.DataContext = null;
                grdFlushOutClient.TotalSummary.Clear();
                grdFlushOutClient.ItemsSource = null;
                grdFlushOutClient.Columns.Clear();
                grdFlushOutClient = null;
            }
            // CellValueChanging is removed with a CellValueChangedEventHandler delegate, matching
            // the delegate type the view's event uses.
            if (tblFlushOutClient != null)
            {
                tblFlushOutClient.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(tblFlushOutClient_CellValueChanging);
                tblFlushOutClient.DataContext = null;
                tblFlushOutClient = null;
            }

            // The SEBI stock and finance grids and their views follow the same pattern as the
            // flush-out grid: summaries, items and columns on the grid, DataContext on the view.
            if (grdSebiClientStockReport != null)
            {
                grdSebiClientStockReport.DataContext = null;
                grdSebiClientStockReport.TotalSummary.Clear();
                grdSebiClientStockReport.ItemsSource = null;
                grdSebiClientStockReport.Columns.Clear();
                grdSebiClientStockReport = null;
            }
            if (tblSebiClientStockReport != null)
            {
                tblSebiClientStockReport.DataContext = null;
                tblSebiClientStockReport = null;
            }

            if (grdSebiClientFinanceReport != null)
            {
                grdSebiClientFinanceReport.DataContext = null;
                grdSebiClientFinanceReport.TotalSummary.Clear();
                grdSebiClientFinanceReport.ItemsSource = null;
                grdSebiClientFinanceReport.Columns.Clear();
                grdSebiClientFinanceReport = null;
            }
            if (tblSebiClientFinanceReport != null)
            {
                tblSebiClientFinanceReport.DataContext = null;
                tblSebiClientFinanceReport = null;
            }

            // grdCashTrp1 and grdCashTrp2 are used without a null check, so both must be set; only
            // their ItemsSource is cleared.
            grdCashTrp1.ItemsSource = null;
            grdCashTrp1 = null;
            grdCashTrp2.ItemsSource = null;
            grdCashTrp2 = null;

            // i is reset to 0, and the cash layout and its views are dropped.
            i = 0;
            layoutgroup3 = null;
            lytCashTrp = null;
            tblCashTrp1 = null;
            tblCashTrp2 = null;

            // The remaining text and file-name fields are reset in two chained assignments.
            txtDouble = txtSale1 = null; _Option = _SelectedString = FileName = mFileName = tcDp29file = tcScripcode = tcXmlFile = exch = null;

            // LayoutRoot is unbound after everything inside it, so the named children are released
            // before their container.
            LayoutRoot.DataContext = null;
            LayoutRoot = null;

            // Clearing the control's own DataContext and Content last detaches whatever visual
            // tree is left. This comes only after each named element above has already been
            // released.
            this.DataContext = null;
            this.Content = null;

            // The sorted list and gcSMS are only dropped; they are not cleared.
            _lcSortedList = null;

            gcSMS = null;

            // mOptionHistory is aborted last, and no event handlers are removed from it before the
            // field is nulled.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
        }

        #endregion
    }
}
