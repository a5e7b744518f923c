/*
 * Declares 23 private delegate fields and 23 public events for a partial WCF client class built on
 * ClientBase<QuanevoDataService>, which also implements the QuanevoDataService contract. Each
 * field and event is an EventHandler typed by its own EventArgs class, and each field has an event
 * with the same name minus the Event suffix. This part holds only delegate storage and
 * subscription points, with no methods. Each field and its matching event are separate members
 * with separate storage, so assigning to one does not affect the other.
 */
namespace FenraTo.QueryDataProxy {
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<FenraTo.QueryDataProxy.QuanevoDataService>, FenraTo.QueryDataProxy.QuanevoDataService {
        /// <summary>
        /// Each private field is a multicast delegate that stays null until a handler is assigned
        /// or combined into it. Invoking one directly while it is null throws
        /// NullReferenceException, so any code inside the class that calls it needs a null check or
        /// the ?. operator. Combining the same handler twice makes it run twice.
        /// </summary>
        private System.EventHandler<getPoolDetailsCompletedEventArgs> getPoolDetailsCompletedEvent;

        private System.EventHandler<DOSPoolDetailsCompletedEventArgs> DOSPoolDetailsCompletedEvent;

        private System.EventHandler<getCashBankRefreshCompletedEventArgs> getCashBankRefreshCompletedEvent;

        private System.EventHandler<getCBankSummaryDosCompletedEventArgs> getCBankSummaryDosCompletedEvent;

        private System.EventHandler<getCashBankSummarySCCompletedEventArgs> getCashBankSummarySCCompletedEvent;

        private System.EventHandler<getNotionalTransferCompletedEventArgs> getNotionalTransferCompletedEvent;

        private System.EventHandler<getNotionalTransferDosFileCompletedEventArgs> getNotionalTransferDosFileCompletedEvent;

        private System.EventHandler<ExportNotionalTransferCompletedEventArgs> ExportNotionalTransferCompletedEvent;

        private System.EventHandler<getPOAtoNBFCExportCompletedEventArgs> getPOAtoNBFCExportCompletedEvent;

        private System.EventHandler<ExportDeliveryPositionCompletedEventArgs> ExportDeliveryPositionCompletedEvent;

        private System.EventHandler<GetDpNameCompletedEventArgs> GetDpNameCompletedEvent;

        private System.EventHandler<RoleCheckforDelPosCompletedEventArgs> RoleCheckforDelPosCompletedEvent;

        /// <summary>
        /// The EventArgs type fixes what a handler can read. Assigning a handler built for a
        /// different EventArgs type fails to compile, so each field accepts only handlers for its
        /// own operation.
        /// </summary>
        private System.EventHandler<GetPledgeDetailsCompletedEventArgs> GetPledgeDetailsCompletedEvent;

        private System.EventHandler<ExportEarlyPayinCompletedEventArgs> ExportEarlyPayinCompletedEvent;

        private System.EventHandler<GetNotionalfileCompletedEventArgs> GetNotionalfileCompletedEvent;

        private System.EventHandler<getCollateralStatementCompletedEventArgs> getCollateralStatementCompletedEvent;

        private System.EventHandler<getDerBillBreakupCompletedEventArgs> getDerBillBreakupCompletedEvent;

        private System.EventHandler<getJournalacctbifurCompletedEventArgs> getJournalacctbifurCompletedEvent;

        private System.EventHandler<getAccountaddressCompletedEventArgs> getAccountaddressCompletedEvent;

        private System.EventHandler<getSEBIMTFClientlistCompletedEventArgs> getSEBIMTFClientlistCompletedEvent;

        private System.EventHandler<SebimtfclientreportCompletedEventArgs> SebimtfclientreportCompletedEvent;

        private System.EventHandler<SebimtfSaudatransferCompletedEventArgs> SebimtfSaudatransferCompletedEvent;

        private System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs> SebimtfSaudaothtransferCompletedEvent;

        /// <summary>
        /// These are field-like events, so the compiler gives each one its own hidden backing
        /// delegate, apart from the private fields above. Code outside the class can only add or
        /// remove handlers with += and -=. Only code inside the class can raise the event or
        /// replace its handler list.
        /// </summary>
        public event System.EventHandler<getPoolDetailsCompletedEventArgs> getPoolDetailsCompleted;

        public event System.EventHandler<DOSPoolDetailsCompletedEventArgs> DOSPoolDetailsCompleted;

        public event System.EventHandler<getCashBankRefreshCompletedEventArgs> getCashBankRefreshCompleted;

        public event System.EventHandler<getCBankSummaryDosCompletedEventArgs> getCBankSummaryDosCompleted;

        public event System.EventHandler<getCashBankSummarySCCompletedEventArgs> getCashBankSummarySCCompleted;

        public event System.EventHandler<getNotionalTransferCompletedEventArgs> getNotionalTransferCompleted;

        public event System.EventHandler<getNotionalTransferDosFileCompletedEventArgs> getNotionalTransferDosFileCompleted;

        public event System.EventHandler<ExportNotionalTransferCompletedEventArgs> ExportNotionalTransferCompleted;

        public event System.EventHandler<getPOAtoNBFCExportCompletedEventArgs> getPOAtoNBFCExportCompleted;

        public event System.EventHandler<ExportDeliveryPositionCompletedEventArgs> ExportDeliveryPositionCompleted;

        public event System.EventHandler<GetDpNameCompletedEventArgs> GetDpNameCompleted;

        /// <summary>
        /// Handlers attached to one event run in the order they were added when the event is
        /// raised. If one handler throws, the handlers after it do not run.
        /// </summary>
        public event System.EventHandler<RoleCheckforDelPosCompletedEventArgs> RoleCheckforDelPosCompleted;

        public event System.EventHandler<GetPledgeDetailsCompletedEventArgs> GetPledgeDetailsCompleted;

        public event System.EventHandler<ExportEarlyPayinCompletedEventArgs> ExportEarlyPayinCompleted;

        public event System.EventHandler<GetNotionalfileCompletedEventArgs> GetNotionalfileCompleted;

        public event System.EventHandler<getCollateralStatementCompletedEventArgs> getCollateralStatementCompleted;

        public event System.EventHandler<getDerBillBreakupCompletedEventArgs> getDerBillBreakupCompleted;

        public event System.EventHandler<getJournalacctbifurCompletedEventArgs> getJournalacctbifurCompleted;

        public event System.EventHandler<getAccountaddressCompletedEventArgs> getAccountaddressCompleted;

        public event System.EventHandler<getSEBIMTFClientlistCompletedEventArgs> getSEBIMTFClientlistCompleted;

        public event System.EventHandler<SebimtfclientreportCompletedEventArgs> SebimtfclientreportCompleted;

        public event System.EventHandler<SebimtfSaudatransferCompletedEventArgs> SebimtfSaudatransferCompleted;

        /// <summary>
        /// Removing a handler with -= that was never added leaves the event unchanged and throws
        /// nothing. A handler that is never removed is kept reachable for as long as this client
        /// instance is.
        /// </summary>
        public event System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs> SebimtfSaudaothtransferCompleted;
    }
}
