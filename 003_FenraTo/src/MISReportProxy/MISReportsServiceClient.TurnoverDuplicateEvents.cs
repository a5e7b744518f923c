/*
 * Declares the completion events of the MIS reports service client, each typed with its own
 * EventArgs class that carries one remote operation's result. A screen attaches a handler to one
 * of these events and then starts the matching asynchronous call, as FillData does with
 * getAuditMasterDtlsCompleted and getAuditMasterDtlsAsync, so a handler is already in place when
 * the result comes back.
 */
namespace FenraTo.MISReportProxy {
    using System;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {

        public event System.EventHandler<getCrossMonthDosFileCompletedEventArgs> getCrossMonthDosFileCompleted;

        public event System.EventHandler<getAdvanceSelectionCompletedEventArgs> getAdvanceSelectionCompleted;

        /// <summary>
        /// This name starts with a capital G and writes Turnover as one word, unlike
        /// getTurnOverDosFileCompleted below; C# names are case-sensitive, so every subscription
        /// has to copy each event's exact spelling.
        /// </summary>
        public event System.EventHandler<GetTurnoverCompletedEventArgs> GetTurnoverCompleted;

        public event System.EventHandler<getTurnOverDosFileCompletedEventArgs> getTurnOverDosFileCompleted;

        public event System.EventHandler<DosDelBrokChkFileCreationCompletedEventArgs> DosDelBrokChkFileCreationCompleted;

        public event System.EventHandler<getDeliverybrokeragecheckCompletedEventArgs> getDeliverybrokeragecheckCompleted;

        public event System.EventHandler<getDupIDMasterCompletedEventArgs> getDupIDMasterCompleted;

        public event System.EventHandler<getDuplicateIDDosFileCompletedEventArgs> getDuplicateIDDosFileCompleted;

        public event System.EventHandler<getDuplicateIDCompletedEventArgs> getDuplicateIDCompleted;

        public event System.EventHandler<getusedunusedchequedetailsCompletedEventArgs> getusedunusedchequedetailsCompleted;

        public event System.EventHandler<getusedunusedDosFileCompletedEventArgs> getusedunusedDosFileCompleted;

        public event System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs> SpaninterestcalculationCSVCompleted;

        public event System.EventHandler<getMasterDetailsCompletedEventArgs> getMasterDetailsCompleted;

        public event System.EventHandler<getDebtCredtAnalysisCompletedEventArgs> getDebtCredtAnalysisCompleted;

        public event System.EventHandler<DebtCrdtSaveCompletedEventArgs> DebtCrdtSaveCompleted;

        public event System.EventHandler<DownloadPDFCompletedEventArgs> DownloadPDFCompleted;

        public event System.EventHandler<SoftwareTypeLoadCompletedEventArgs> SoftwareTypeLoadCompleted;

        public event System.EventHandler<MenuOperatorLoadedEventCompletedEventArgs> MenuOperatorLoadedEventCompleted;

        public event System.EventHandler<getDailyHitDataCompletedEventArgs> getDailyHitDataCompleted;

        public event System.EventHandler<getExchCompInitialDetailsCompletedEventArgs> getExchCompInitialDetailsCompleted;

        public event System.EventHandler<getExchourCompareCompletedEventArgs> getExchourCompareCompleted;

        /// <summary>
        /// A field-like event holds null until its first handler is attached, so the code that
        /// raises it has to check for null before invoking it.
        /// </summary>
        public event System.EventHandler<getActualProfitLossCompletedEventArgs> getActualProfitLossCompleted;
    }
}
