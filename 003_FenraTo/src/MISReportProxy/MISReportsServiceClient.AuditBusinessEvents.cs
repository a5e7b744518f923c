/*
 * Declares twenty-two public completion events on the report service client, each an EventHandler
 * with its own event-args type, so a subscriber gets arguments typed for one operation. Callers
 * attach handlers here with += and detach them with -=.
 */
namespace FenraTo.MISReportProxy {
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        /// <summary>
        /// Each field-like event stays null until a handler is attached, so any code raising it
        /// must check for null first; several handlers run in the order they were added.
        /// </summary>
        public event System.EventHandler<getAuditClientDpAccountsCompletedEventArgs> getAuditClientDpAccountsCompleted;
        
        public event System.EventHandler<getAuditCashBankCompletedEventArgs> getAuditCashBankCompleted;
        
        public event System.EventHandler<getAntiMoneyLaunderingCompletedEventArgs> getAntiMoneyLaunderingCompleted;
        
        public event System.EventHandler<getAuditUserModificationCompletedEventArgs> getAuditUserModificationCompleted;
        
        public event System.EventHandler<getAuditUserLogonCompletedEventArgs> getAuditUserLogonCompleted;
        
        public event System.EventHandler<getAuditDematCompletedEventArgs> getAuditDematCompleted;
        
        public event System.EventHandler<getInstitutionalMarketDifferenceCompletedEventArgs> getInstitutionalMarketDifferenceCompleted;
        
        public event System.EventHandler<BusinessVolumeCompletedEventArgs> BusinessVolumeCompleted;
        
        /// <summary>
        /// This is separate from BusinessVolumeCompleted, so a handler on one never receives the
        /// other's results.
        /// </summary>
        public event System.EventHandler<DosBusinessVolumeCompletedEventArgs> DosBusinessVolumeCompleted;
        
        public event System.EventHandler<getAuditCollateralDetailsCompletedEventArgs> getAuditCollateralDetailsCompleted;
        
        public event System.EventHandler<getAuditTransactionChangesCompletedEventArgs> getAuditTransactionChangesCompleted;
        
        public event System.EventHandler<getAuditFatcaDetailsCompletedEventArgs> getAuditFatcaDetailsCompleted;
        
        public event System.EventHandler<getAuditJobbingDtlsCompletedEventArgs> getAuditJobbingDtlsCompleted;
        
        public event System.EventHandler<getAuditDeliveryDtlsCompletedEventArgs> getAuditDeliveryDtlsCompleted;
        
        public event System.EventHandler<getFirmTurnplusbrokCompletedEventArgs> getFirmTurnplusbrokCompleted;
        
        public event System.EventHandler<GetChartDataCompletedEventArgs> GetChartDataCompleted;
        
        public event System.EventHandler<getBrOprProfileBasicDtlsCompletedEventArgs> getBrOprProfileBasicDtlsCompleted;
        
        public event System.EventHandler<getBranchOptProfileCompletedEventArgs> getBranchOptProfileCompleted;
        
        public event System.EventHandler<BranchOptProfileUpdateCompletedEventArgs> BranchOptProfileUpdateCompleted;
        
        public event System.EventHandler<getITTurnoverReportCompletedEventArgs> getITTurnoverReportCompleted;
        
        public event System.EventHandler<DosITTurnoverCompletedEventArgs> DosITTurnoverCompleted;
        
        /// <summary>
        /// Handlers left attached keep their targets reachable for as long as this client lives.
        /// </summary>
        public event System.EventHandler<getChangePymtReqStatusCompletedEventArgs> getChangePymtReqStatusCompleted;
    }
}
