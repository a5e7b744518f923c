/*
 * Declares the typed completion events that this partial client exposes, one per report request.
 * Each event is field-like, so it stays null until a handler subscribes, and code in the class can
 * test it against null before raising it.
 */
namespace FenraTo.MISReportProxy {
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MISReportProxy.MISReportsService>, FenraTo.MISReportProxy.MISReportsService {
        
        /// <summary>
        /// Handlers receive the client as sender and a request-specific args type. Each args type
        /// is distinct, so a handler for one report cannot be attached to another report's event.
        /// </summary>
        public event System.EventHandler<getDosActualProfitLossCompletedEventArgs> getDosActualProfitLossCompleted;
        
        public event System.EventHandler<getAuditAcGeneralDtlsCompletedEventArgs> getAuditAcGeneralDtlsCompleted;
        
        public event System.EventHandler<getAuditMasterDtlsCompletedEventArgs> getAuditMasterDtlsCompleted;
        
        public event System.EventHandler<getBuySellCompletedEventArgs> getBuySellCompleted;
        
        public event System.EventHandler<getNetIncomeDetailsCompletedEventArgs> getNetIncomeDetailsCompleted;
        
        public event System.EventHandler<getBranchIncomeCompletedEventArgs> getBranchIncomeCompleted;
        
        public event System.EventHandler<getAuditBranchCompletedEventArgs> getAuditBranchCompleted;
        
        /// <summary>
        /// This name starts with an upper-case letter, unlike most of its neighbours. Any code that
        /// raises or subscribes must use this exact spelling.
        /// </summary>
        public event System.EventHandler<SaveAuditBranchCompletedEventArgs> SaveAuditBranchCompleted;
        
        public event System.EventHandler<getLienFundTrCompletedEventArgs> getLienFundTrCompleted;
        
        public event System.EventHandler<getPercOfExchTurnCompletedEventArgs> getPercOfExchTurnCompleted;
        
        public event System.EventHandler<getExchangeOfDateCompletedEventArgs> getExchangeOfDateCompleted;
        
        public event System.EventHandler<getBulkdealdetailsCompletedEventArgs> getBulkdealdetailsCompleted;
        
        /// <summary>
        /// BulkExportCompleted and CreateBulkZipCompleted are separate events. A subscriber that
        /// wants both completions must attach to each one.
        /// </summary>
        public event System.EventHandler<BulkExportCompletedEventArgs> BulkExportCompleted;
        
        public event System.EventHandler<CreateBulkZipCompletedEventArgs> CreateBulkZipCompleted;
        
        public event System.EventHandler<getThirdPartychequedetailsCompletedEventArgs> getThirdPartychequedetailsCompleted;
        
        public event System.EventHandler<getDormantaccountdetailsCompletedEventArgs> getDormantaccountdetailsCompleted;
        
        public event System.EventHandler<getCriteriaDetailsCompletedEventArgs> getCriteriaDetailsCompleted;
        
        public event System.EventHandler<getClientLevelnonusageCompletedEventArgs> getClientLevelnonusageCompleted;
        
        public event System.EventHandler<ClientpiecomparisionCompletedEventArgs> ClientpiecomparisionCompleted;
        
        public event System.EventHandler<getAllCriDetailsCompletedEventArgs> getAllCriDetailsCompleted;
        
        public event System.EventHandler<getProdForBookTypeCompletedEventArgs> getProdForBookTypeCompleted;
        
        public event System.EventHandler<getExchForBooktypeCompletedEventArgs> getExchForBooktypeCompleted;
        
        public event System.EventHandler<getBooktypeTurnCompletedEventArgs> getBooktypeTurnCompleted;
    }
}
