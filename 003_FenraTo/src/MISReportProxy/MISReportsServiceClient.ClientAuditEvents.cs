/*
 * Declares one public event per named completion on the partial MIS reports client, which derives
 * from ClientBase and implements the MISReportsService contract, covering everything from
 * branch-code lookups to the audit reports. Each event uses its own EventHandler argument type, so
 * a subscriber receives arguments in the shape that belongs to that call. The only state held here
 * is the delegate list behind each event.
 */
namespace FenraTo.MISReportProxy {
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MISReportProxy.MISReportsService>, FenraTo.MISReportProxy.MISReportsService {
        
        /// <summary>
        /// Callers attach handlers with += and remove them with -=. A field-like event such as this
        /// one stays null until a handler is added, so any code in the class that raises it has to
        /// check for null first.
        /// </summary>
        public event System.EventHandler<getBranchCodeDetailsCompletedEventArgs> getBranchCodeDetailsCompleted;
        
        public event System.EventHandler<GetNonTradeDaysCompletedEventArgs> GetNonTradeDaysCompleted;
        
        public event System.EventHandler<GetClientOpeningDateCompletedEventArgs> GetClientOpeningDateCompleted;
        
        public event System.EventHandler<GetFranchiseeTurnoverCompletedEventArgs> GetFranchiseeTurnoverCompleted;
        
        public event System.EventHandler<GetNavDetailsCompletedEventArgs> GetNavDetailsCompleted;
        
        public event System.EventHandler<InsertNavDetailsCompletedEventArgs> InsertNavDetailsCompleted;
        
        public event System.EventHandler<GetBusinessDetailsCompletedEventArgs> GetBusinessDetailsCompleted;
        
        public event System.EventHandler<GetPldgeUnPledgeDetailsCompletedEventArgs> GetPldgeUnPledgeDetailsCompleted;
        
        /// <summary>
        /// Because each argument type is distinct, a handler written for one event cannot be
        /// attached to another unless its parameter type matches.
        /// </summary>
        public event System.EventHandler<SaveDataCompletedEventArgs> SaveDataCompleted;
        
        public event System.EventHandler<getClientDetailsCompletedEventArgs> getClientDetailsCompleted;
        
        public event System.EventHandler<getAuditClBrokCompletedEventArgs> getAuditClBrokCompleted;
        
        public event System.EventHandler<getusernameCompletedEventArgs> getusernameCompleted;
        
        public event System.EventHandler<getTransBillDataCheckDetailsCompletedEventArgs> getTransBillDataCheckDetailsCompleted;
        
        public event System.EventHandler<getclientbrokslabdtlCompletedEventArgs> getclientbrokslabdtlCompleted;
        
        public event System.EventHandler<getAuditOffOrderEntryCompletedEventArgs> getAuditOffOrderEntryCompleted;

        public event System.EventHandler<getAuditClientMasterCompletedEventArgs> getAuditClientMasterCompleted;
        
        public event System.EventHandler<getAuditClientDtlsCompletedEventArgs> getAuditClientDtlsCompleted;
        
        public event System.EventHandler<getAuditSegActiveDtlsCompletedEventArgs> getAuditSegActiveDtlsCompleted;
        
        public event System.EventHandler<getAuditPhyCertificateCompletedEventArgs> getAuditPhyCertificateCompleted;
        
        public event System.EventHandler<getAuditFirmBehaviourCompletedEventArgs> getAuditFirmBehaviourCompleted;
        
        public event System.EventHandler<getAuditFrontEndLimitCompletedEventArgs> getAuditFrontEndLimitCompleted;
        
        /// <summary>
        /// A new event follows the same one-line pattern, with its own completed-args type.
        /// </summary>
        public event System.EventHandler<getAuditJournalCompletedEventArgs> getAuditJournalCompleted;
    }
}
