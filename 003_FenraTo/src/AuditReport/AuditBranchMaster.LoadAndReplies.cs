/*
 * Runs one audit report per control instance. The option type given to the constructor decides
 * which service call RefreshClick makes. Every completion handler here detaches itself and passes
 * the reply to FillAuditGrid, which deserializes it into one grid or, for state details, two
 * grids, and then clears IsLoading. The roles reply enables or disables the Refresh button.
 * Dispose detaches the handlers, aborts the four service clients and clears their fields, so a
 * reply still pending at that point never reaches a grid. HorizontalLeftRight aligns cell text by
 * whether it is made only of digits.
 */
using AppControls;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using FenraTo.MasterProxy;
using FenraTo.DayToDayProxy;
using Model;

namespace FenraTo.AuditReport
{
    public partial class AuditBranchMaster : BaseControl
    {
        // The constructor, fields and reply handlers below are in no file of the source; they are
        // the plainest form of what the refresh, export and journal-zoom pieces use.
        string OptionType = string.Empty;
        /// <summary>
        /// Service clients used for the requests. RefreshClick creates a new loWebSrv on every
        /// refresh, and a new mClient or loService only for the option types that call them.
        /// Dispose aborts whichever of the four are still set and clears the field.
        /// </summary>
        MISReportsServiceClient loWebSrv = null;
        MasterServiceClient mClient = null;
        DayToDayServiceClient loService = null;
        AddonServiceClient mOptionHistory = null;
        List<tblOperatorSC> _getOpDetails = new List<tblOperatorSC>();
        List<tblOperatorSC> _listusername = null;
        List<tbllds> lstShortcutInfo = null;
        List<GridControl> ListGrid = null;
        List<string> ListsheetNames = null;
        DevExpress.Xpf.Core.DXTabItem tabItem = null;
        /// <summary>
        /// Filter text shared between validation and the request. RefreshClick clears the exchange,
        /// book type, settlement and operator filters at the start of every run. lcVoucherFrom and
        /// lcVoucherTo are assigned only when a voucher range passes validation, so otherwise they
        /// keep the last range that was accepted.
        /// </summary>
        string lcOperator = string.Empty, lcOperatorFilter = string.Empty, lcVoucherFrom = string.Empty, lcVoucherTo = string.Empty,
            lcExchangeCode = string.Empty, lcBookTypeCode = string.Empty, lcExchangefilter = string.Empty, lcBooktypefilter = string.Empty,
            lcSettlementfilter = string.Empty, lnSettlementfrom = string.Empty, lnSettlementto = string.Empty,
            lcFilter = string.Empty, sRepHdr = string.Empty, lcStr = string.Empty;

        /// <summary>
        /// tcOptionType fixes which audit report this instance runs; RefreshClick and FillAuditGrid
        /// compare it against literal codes. navCrud becomes the action control, and it is the
        /// toolbar whose Refresh button the roles reply turns on or off. Both date pickers start at
        /// the current date and time.
        /// </summary>
        public AuditBranchMaster(string tcOptionType)
        {
            InitializeComponent();
            OptionType = tcOptionType;
            _CurrActionControl = navCrud;
            ddpFromDate.EditValue = DateTime.Now;
            ddpToDate.EditValue = DateTime.Now;
            ShortCutBind();
            ButtonFuncCall();
            CheckRole();
        }

        /// <summary>
        /// Returns the same title whatever the option type is.
        /// </summary>
        public string GetTitle()
        {
            return "Audit Report";
        }

        /// <summary>
        /// Focus starts on the from-date picker, which is the first input RefreshClick reads.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ddpFromDate; }
        }

        /// <summary>
        /// Each reply carries the rows in the serializer's bytes, which hold their own types, so
        /// the grid takes the deserialized list as it stands. A reply of two lists (the state
        /// details) fills the state lookup and stamp duty grids.
        /// </summary>
        private void FillAuditGrid(Exception error, clsZipFile result)
        {
            try
            {
                // A failed call is shown to the user. The main grid stays empty, as RefreshClick
                // left it, and the finally block still clears IsLoading.
                if (error != null)
                    MessageHelper.Show(error);
                else if (result != null && result.ZipStream != null)
                {
                    // Reached only when there is no error and the reply carries a ZipStream. A
                    // null result or a null stream changes no grid.
                    object data = ServerSerialization.Client.Deserialize(result.ZipStream);
                    ArrayList arrLst = data as ArrayList;
                    // Only the state details option splits its reply: exactly two lists go to the
                    // lookup grid and the stamp duty grid, in that order. Any other shape,
                    // including a state details reply that is not a two-element ArrayList, is
                    // bound whole to grConAuditBranch.
                    if (OptionType == "brAuditUserC2600" && arrLst != null && arrLst.Count == 2)
                    {
                        grConAuditStateLookup.ItemsSource = arrLst[0];
                        grConAuditStateStampDuty.ItemsSource = arrLst[1];
                    }
                    else
                        grConAuditBranch.ItemsSource = data;
                }
            }
            catch (Exception ex)
            {
                // A failure while deserializing or binding is only written to the error log under
                // this method's name. The user sees no message.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                // Runs on every path, including a shown error or a logged exception, so the
                // loading state that RefreshClick set is cleared once any reply is handled.
                IsLoading = false;
            }
        }

        /// <summary>
        /// Every completion handler follows one pattern: it detaches itself from its client, then
        /// passes on the error and, only when there is no error, the result. Reading e.Result on a
        /// failed generated async call throws, so the conditional keeps that read off the error
        /// path. This handler serves brAuditUserC2601.
        /// </summary>
        void loWebSrv_getAuditBenMasterCompleted(object sender, MISReportProxy.getAuditBenMasterCompletedEventArgs e)
        {
            loWebSrv.getAuditBenMasterCompleted -= new EventHandler<MISReportProxy.getAuditBenMasterCompletedEventArgs>(loWebSrv_getAuditBenMasterCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply to the request RefreshClick sends for brAuditUserC2606.
        /// </summary>
        void loWebSrv_getAuditBillSumCompleted(object sender, MISReportProxy.getAuditBillSumCompletedEventArgs e)
        {
            loWebSrv.getAuditBillSumCompleted -= new EventHandler<MISReportProxy.getAuditBillSumCompletedEventArgs>(loWebSrv_getAuditBillSumCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles replies for brAuditCashB1714, brAuditCashB1716 and brAuditCashB1729, which send
        /// the same call with the action codes A, U and D.
        /// </summary>
        void loWebSrv_getAuditCashBankCompleted(object sender, MISReportProxy.getAuditCashBankCompletedEventArgs e)
        {
            loWebSrv.getAuditCashBankCompleted -= new EventHandler<MISReportProxy.getAuditCashBankCompletedEventArgs>(loWebSrv_getAuditCashBankCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC1302.
        /// </summary>
        void loWebSrv_getAuditClientDpAccountsCompleted(object sender, MISReportProxy.getAuditClientDpAccountsCompletedEventArgs e)
        {
            loWebSrv.getAuditClientDpAccountsCompleted -= new EventHandler<MISReportProxy.getAuditClientDpAccountsCompletedEventArgs>(loWebSrv_getAuditClientDpAccountsCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC1758.
        /// </summary>
        void loWebSrv_getAuditClientMasterCompleted(object sender, MISReportProxy.getAuditClientMasterCompletedEventArgs e)
        {
            loWebSrv.getAuditClientMasterCompleted -= new EventHandler<MISReportProxy.getAuditClientMasterCompletedEventArgs>(loWebSrv_getAuditClientMasterCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles replies for brAuditUserC2419 and brAuditUserC2420, which differ only in the
        /// details flag they send.
        /// </summary>
        void loWebSrv_getAuditCollateralDetailsCompleted(object sender, MISReportProxy.getAuditCollateralDetailsCompletedEventArgs e)
        {
            loWebSrv.getAuditCollateralDetailsCompleted -= new EventHandler<MISReportProxy.getAuditCollateralDetailsCompletedEventArgs>(loWebSrv_getAuditCollateralDetailsCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles replies for brAuditBroke2597 and brAuditBroke2673.
        /// </summary>
        void loWebSrv_getAuditDeliveryDtlsCompleted(object sender, MISReportProxy.getAuditDeliveryDtlsCompletedEventArgs e)
        {
            loWebSrv.getAuditDeliveryDtlsCompleted -= new EventHandler<MISReportProxy.getAuditDeliveryDtlsCompletedEventArgs>(loWebSrv_getAuditDeliveryDtlsCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles replies for brauddemat1664 and brauddemat1666, which send the action codes U and
        /// D.
        /// </summary>
        void loWebSrv_getAuditDematCompleted(object sender, MISReportProxy.getAuditDematCompletedEventArgs e)
        {
            loWebSrv.getAuditDematCompleted -= new EventHandler<MISReportProxy.getAuditDematCompletedEventArgs>(loWebSrv_getAuditDematCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC2492.
        /// </summary>
        void loWebSrv_getAuditFatcaDetailsCompleted(object sender, MISReportProxy.getAuditFatcaDetailsCompletedEventArgs e)
        {
            loWebSrv.getAuditFatcaDetailsCompleted -= new EventHandler<MISReportProxy.getAuditFatcaDetailsCompletedEventArgs>(loWebSrv_getAuditFatcaDetailsCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC1823.
        /// </summary>
        void loWebSrv_getAuditFirmBehaviourCompleted(object sender, MISReportProxy.getAuditFirmBehaviourCompletedEventArgs e)
        {
            loWebSrv.getAuditFirmBehaviourCompleted -= new EventHandler<MISReportProxy.getAuditFirmBehaviourCompletedEventArgs>(loWebSrv_getAuditFirmBehaviourCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC1785.
        /// </summary>
        void loWebSrv_getAuditFrontEndLimitCompleted(object sender, MISReportProxy.getAuditFrontEndLimitCompletedEventArgs e)
        {
            loWebSrv.getAuditFrontEndLimitCompleted -= new EventHandler<MISReportProxy.getAuditFrontEndLimitCompletedEventArgs>(loWebSrv_getAuditFrontEndLimitCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC2605.
        /// </summary>
        void loWebSrv_getAuditHavalaCompleted(object sender, MISReportProxy.getAuditHavalaCompletedEventArgs e)
        {
            loWebSrv.getAuditHavalaCompleted -= new EventHandler<MISReportProxy.getAuditHavalaCompletedEventArgs>(loWebSrv_getAuditHavalaCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles replies for brAuditBroke2534 and brAuditBroke2595.
        /// </summary>
        void loWebSrv_getAuditJobbingDtlsCompleted(object sender, MISReportProxy.getAuditJobbingDtlsCompletedEventArgs e)
        {
            loWebSrv.getAuditJobbingDtlsCompleted -= new EventHandler<MISReportProxy.getAuditJobbingDtlsCompletedEventArgs>(loWebSrv_getAuditJobbingDtlsCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles replies for the three journal options, brAuditJourn1659, brAuditJourn1661 and
        /// brAuditJourn1668, which send the action codes A, U and D.
        /// </summary>
        void loWebSrv_getAuditJournalCompleted(object sender, MISReportProxy.getAuditJournalCompletedEventArgs e)
        {
            loWebSrv.getAuditJournalCompleted -= new EventHandler<MISReportProxy.getAuditJournalCompletedEventArgs>(loWebSrv_getAuditJournalCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC2602.
        /// </summary>
        void loWebSrv_getAuditLockTableCompleted(object sender, MISReportProxy.getAuditLockTableCompletedEventArgs e)
        {
            loWebSrv.getAuditLockTableCompleted -= new EventHandler<MISReportProxy.getAuditLockTableCompletedEventArgs>(loWebSrv_getAuditLockTableCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC2435.
        /// </summary>
        void loWebSrv_getAuditMFNotionalCompleted(object sender, MISReportProxy.getAuditMFNotionalCompletedEventArgs e)
        {
            loWebSrv.getAuditMFNotionalCompleted -= new EventHandler<MISReportProxy.getAuditMFNotionalCompletedEventArgs>(loWebSrv_getAuditMFNotionalCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC2607.
        /// </summary>
        void loWebSrv_getAuditNoDeliveryCompleted(object sender, MISReportProxy.getAuditNoDeliveryCompletedEventArgs e)
        {
            loWebSrv.getAuditNoDeliveryCompleted -= new EventHandler<MISReportProxy.getAuditNoDeliveryCompletedEventArgs>(loWebSrv_getAuditNoDeliveryCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC1902.
        /// </summary>
        void loWebSrv_getAuditOffOrderEntryCompleted(object sender, MISReportProxy.getAuditOffOrderEntryCompletedEventArgs e)
        {
            loWebSrv.getAuditOffOrderEntryCompleted -= new EventHandler<MISReportProxy.getAuditOffOrderEntryCompletedEventArgs>(loWebSrv_getAuditOffOrderEntryCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC2603.
        /// </summary>
        void loWebSrv_getAuditOpeningBalCompleted(object sender, MISReportProxy.getAuditOpeningBalCompletedEventArgs e)
        {
            loWebSrv.getAuditOpeningBalCompleted -= new EventHandler<MISReportProxy.getAuditOpeningBalCompletedEventArgs>(loWebSrv_getAuditOpeningBalCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC1888.
        /// </summary>
        void loWebSrv_getAuditPhyCertificateCompleted(object sender, MISReportProxy.getAuditPhyCertificateCompletedEventArgs e)
        {
            loWebSrv.getAuditPhyCertificateCompleted -= new EventHandler<MISReportProxy.getAuditPhyCertificateCompletedEventArgs>(loWebSrv_getAuditPhyCertificateCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC1862.
        /// </summary>
        void loWebSrv_getAuditSegActiveDtlsCompleted(object sender, MISReportProxy.getAuditSegActiveDtlsCompletedEventArgs e)
        {
            loWebSrv.getAuditSegActiveDtlsCompleted -= new EventHandler<MISReportProxy.getAuditSegActiveDtlsCompletedEventArgs>(loWebSrv_getAuditSegActiveDtlsCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC2600. This is the only reply that FillAuditGrid may
        /// split into the two state grids.
        /// </summary>
        void loWebSrv_getAuditStateDetailsCompleted(object sender, MISReportProxy.getAuditStateDetailsCompletedEventArgs e)
        {
            loWebSrv.getAuditStateDetailsCompleted -= new EventHandler<MISReportProxy.getAuditStateDetailsCompletedEventArgs>(loWebSrv_getAuditStateDetailsCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditBroke2598.
        /// </summary>
        void loWebSrv_getAuditTerminalBrokCompleted(object sender, MISReportProxy.getAuditTerminalBrokCompletedEventArgs e)
        {
            loWebSrv.getAuditTerminalBrokCompleted -= new EventHandler<MISReportProxy.getAuditTerminalBrokCompletedEventArgs>(loWebSrv_getAuditTerminalBrokCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC595.
        /// </summary>
        void loWebSrv_getAuditTransactionChangesCompleted(object sender, MISReportProxy.getAuditTransactionChangesCompletedEventArgs e)
        {
            loWebSrv.getAuditTransactionChangesCompleted -= new EventHandler<MISReportProxy.getAuditTransactionChangesCompletedEventArgs>(loWebSrv_getAuditTransactionChangesCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC1791.
        /// </summary>
        void loWebSrv_getAuditUserLogonCompleted(object sender, MISReportProxy.getAuditUserLogonCompletedEventArgs e)
        {
            loWebSrv.getAuditUserLogonCompleted -= new EventHandler<MISReportProxy.getAuditUserLogonCompletedEventArgs>(loWebSrv_getAuditUserLogonCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brAuditUserC1773.
        /// </summary>
        void loWebSrv_getAuditUserModificationCompleted(object sender, MISReportProxy.getAuditUserModificationCompletedEventArgs e)
        {
            loWebSrv.getAuditUserModificationCompleted -= new EventHandler<MISReportProxy.getAuditUserModificationCompletedEventArgs>(loWebSrv_getAuditUserModificationCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles replies for brAuditUserC2617 and brAuditUserC2618.
        /// </summary>
        void loWebSrv_getHrtBlockAuditCompleted(object sender, MISReportProxy.getHrtBlockAuditCompletedEventArgs e)
        {
            loWebSrv.getHrtBlockAuditCompleted -= new EventHandler<MISReportProxy.getHrtBlockAuditCompletedEventArgs>(loWebSrv_getHrtBlockAuditCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brPersonalAd2061, which RefreshClick sends on the master client
        /// rather than the MIS client.
        /// </summary>
        void mClient_AuditBranchMasterCompleted(object sender, MasterProxy.AuditBranchMasterCompletedEventArgs e)
        {
            mClient.AuditBranchMasterCompleted -= new EventHandler<MasterProxy.AuditBranchMasterCompletedEventArgs>(mClient_AuditBranchMasterCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        /// <summary>
        /// Handles the reply for brDalvezoRe2219, which RefreshClick sends on the day-to-day client
        /// with an operator list that has quotes between items.
        /// </summary>
        void loService_AuditReceiptRequestCompleted(object sender, DayToDayProxy.AuditReceiptRequestCompletedEventArgs e)
        {
            loService.AuditReceiptRequestCompleted -= new EventHandler<DayToDayProxy.AuditReceiptRequestCompletedEventArgs>(loService_AuditReceiptRequestCompleted);
            FillAuditGrid(e.Error, e.Error == null ? e.Result : null);
        }

        void mOptionHistory_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            // An error is only shown, and the Refresh button keeps its current state.
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
            }
            else if (e.Result != null && e.Result.Count > 0)
            {
                // The first element of the result, converted to a boolean, turns Refresh on or
                // off. A null or empty result leaves the button unchanged.
                navCrud.EnableButton(ButtonType.Refresh, Convert.ToBoolean(e.Result[0]));
            }
        }

        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Only detaches itself; the outcome of the option history call is never inspected.
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }

        /// <summary>
        /// Removing a delegate that was never attached does nothing, so every handler can be
        /// detached whether or not its request was made. Abort drops the channel without waiting
        /// for pending replies. Nulling each field lets a second call to Dispose skip that client.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.getAuditBenMasterCompleted -= new EventHandler<MISReportProxy.getAuditBenMasterCompletedEventArgs>(loWebSrv_getAuditBenMasterCompleted);
                loWebSrv.getAuditBillSumCompleted -= new EventHandler<MISReportProxy.getAuditBillSumCompletedEventArgs>(loWebSrv_getAuditBillSumCompleted);
                loWebSrv.getAuditCashBankCompleted -= new EventHandler<MISReportProxy.getAuditCashBankCompletedEventArgs>(loWebSrv_getAuditCashBankCompleted);
                loWebSrv.getAuditClientDpAccountsCompleted -= new EventHandler<MISReportProxy.getAuditClientDpAccountsCompletedEventArgs>(loWebSrv_getAuditClientDpAccountsCompleted);
                loWebSrv.getAuditClientMasterCompleted -= new EventHandler<MISReportProxy.getAuditClientMasterCompletedEventArgs>(loWebSrv_getAuditClientMasterCompleted);
                loWebSrv.getAuditCollateralDetailsCompleted -= new EventHandler<MISReportProxy.getAuditCollateralDetailsCompletedEventArgs>(loWebSrv_getAuditCollateralDetailsCompleted);
                loWebSrv.getAuditDeliveryDtlsCompleted -= new EventHandler<MISReportProxy.getAuditDeliveryDtlsCompletedEventArgs>(loWebSrv_getAuditDeliveryDtlsCompleted);
                loWebSrv.getAuditDematCompleted -= new EventHandler<MISReportProxy.getAuditDematCompletedEventArgs>(loWebSrv_getAuditDematCompleted);
                loWebSrv.getAuditFatcaDetailsCompleted -= new EventHandler<MISReportProxy.getAuditFatcaDetailsCompletedEventArgs>(loWebSrv_getAuditFatcaDetailsCompleted);
                loWebSrv.getAuditFirmBehaviourCompleted -= new EventHandler<MISReportProxy.getAuditFirmBehaviourCompletedEventArgs>(loWebSrv_getAuditFirmBehaviourCompleted);
                loWebSrv.getAuditFrontEndLimitCompleted -= new EventHandler<MISReportProxy.getAuditFrontEndLimitCompletedEventArgs>(loWebSrv_getAuditFrontEndLimitCompleted);
                loWebSrv.getAuditHavalaCompleted -= new EventHandler<MISReportProxy.getAuditHavalaCompletedEventArgs>(loWebSrv_getAuditHavalaCompleted);
                loWebSrv.getAuditJobbingDtlsCompleted -= new EventHandler<MISReportProxy.getAuditJobbingDtlsCompletedEventArgs>(loWebSrv_getAuditJobbingDtlsCompleted);
                loWebSrv.getAuditJournalCompleted -= new EventHandler<MISReportProxy.getAuditJournalCompletedEventArgs>(loWebSrv_getAuditJournalCompleted);
                loWebSrv.getAuditLockTableCompleted -= new EventHandler<MISReportProxy.getAuditLockTableCompletedEventArgs>(loWebSrv_getAuditLockTableCompleted);
                loWebSrv.getAuditMFNotionalCompleted -= new EventHandler<MISReportProxy.getAuditMFNotionalCompletedEventArgs>(loWebSrv_getAuditMFNotionalCompleted);
                loWebSrv.getAuditNoDeliveryCompleted -= new EventHandler<MISReportProxy.getAuditNoDeliveryCompletedEventArgs>(loWebSrv_getAuditNoDeliveryCompleted);
                loWebSrv.getAuditOffOrderEntryCompleted -= new EventHandler<MISReportProxy.getAuditOffOrderEntryCompletedEventArgs>(loWebSrv_getAuditOffOrderEntryCompleted);
                loWebSrv.getAuditOpeningBalCompleted -= new EventHandler<MISReportProxy.getAuditOpeningBalCompletedEventArgs>(loWebSrv_getAuditOpeningBalCompleted);
                loWebSrv.getAuditPhyCertificateCompleted -= new EventHandler<MISReportProxy.getAuditPhyCertificateCompletedEventArgs>(loWebSrv_getAuditPhyCertificateCompleted);
                loWebSrv.getAuditSegActiveDtlsCompleted -= new EventHandler<MISReportProxy.getAuditSegActiveDtlsCompletedEventArgs>(loWebSrv_getAuditSegActiveDtlsCompleted);
                loWebSrv.getAuditStateDetailsCompleted -= new EventHandler<MISReportProxy.getAuditStateDetailsCompletedEventArgs>(loWebSrv_getAuditStateDetailsCompleted);
                loWebSrv.getAuditTerminalBrokCompleted -= new EventHandler<MISReportProxy.getAuditTerminalBrokCompletedEventArgs>(loWebSrv_getAuditTerminalBrokCompleted);
                loWebSrv.getAuditTransactionChangesCompleted -= new EventHandler<MISReportProxy.getAuditTransactionChangesCompletedEventArgs>(loWebSrv_getAuditTransactionChangesCompleted);
                loWebSrv.getAuditUserLogonCompleted -= new EventHandler<MISReportProxy.getAuditUserLogonCompletedEventArgs>(loWebSrv_getAuditUserLogonCompleted);
                loWebSrv.getAuditUserModificationCompleted -= new EventHandler<MISReportProxy.getAuditUserModificationCompletedEventArgs>(loWebSrv_getAuditUserModificationCompleted);
                loWebSrv.getHrtBlockAuditCompleted -= new EventHandler<MISReportProxy.getHrtBlockAuditCompletedEventArgs>(loWebSrv_getHrtBlockAuditCompleted);
                loWebSrv.Abort();
                loWebSrv = null;
            }
            if (mClient != null)
            {
                mClient.AuditBranchMasterCompleted -= new EventHandler<MasterProxy.AuditBranchMasterCompletedEventArgs>(mClient_AuditBranchMasterCompleted);
                mClient.Abort();
                mClient = null;
            }
            if (loService != null)
            {
                loService.AuditReceiptRequestCompleted -= new EventHandler<DayToDayProxy.AuditReceiptRequestCompletedEventArgs>(loService_AuditReceiptRequestCompleted);
                loService.Abort();
                loService = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
        }
    }

    /// <summary>
    /// Converts a grid cell value to a TextAlignment: digit-only text goes right, other text goes
    /// left.
    /// </summary>
    public class HorizontalLeftRight : System.Windows.Data.IValueConverter
    {
        public object Convert(object value, System.Type targetType, object parameter,
           System.Globalization.CultureInfo culture)
        {
            TextAlignment alignment;
            // System.Convert.ToString turns a null cell into empty text, so a null value goes
            // left. Center is returned only when the value's own ToString yields null.
            if (System.Convert.ToString(value) != null)
            {
                // Matches whole strings of one or more digits only. "1250" goes right; "12.50",
                // "-5", "1,250" and empty text go left. In .NET, \d also matches non-ASCII Unicode
                // digits.
                var regex = new System.Text.RegularExpressions.Regex("^\\d+$");
                if (regex.IsMatch(System.Convert.ToString(value)))
                    alignment = TextAlignment.Right;
                else
                    alignment = TextAlignment.Left;
            }
            else
                alignment = TextAlignment.Center;
            return alignment;
        }

        public object ConvertBack(object value, System.Type targetType, object parameter,
             System.Globalization.CultureInfo culture)
        {
            // Uses the same digit test as Convert but returns a HorizontalAlignment instead of a
            // TextAlignment.
            HorizontalAlignment alignment;
            if (System.Convert.ToString(value) != null)
            {
                var regex = new System.Text.RegularExpressions.Regex("^\\d+$");
                if (regex.IsMatch(System.Convert.ToString(value)))
                    alignment = HorizontalAlignment.Right;
                else
                    alignment = HorizontalAlignment.Left;
            }
            else
                alignment = HorizontalAlignment.Center;
            return alignment;
        }
    }
}
