/*
 * Declares, inside one part of a partial WCF client class built on ClientBase<MyService>,
 * twenty-three completion events, one per named operation, each typed with its own event-args
 * class. Nothing else is stored here. As field-like events, each starts null and holds only its
 * subscriber list, so any code that raises one must handle the case where no handler is attached.
 */
namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// Event names keep mixed casing and spellings such as getBulkdealdetailsDosFileCompleted
        /// or WinUserAuditRepDeatailsCompleted. Subscribers bind with += by the exact name, so
        /// renaming an event breaks every one of those sites.
        /// </summary>
        public event System.EventHandler<getBulkdealdetailsDosFileCompletedEventArgs> getBulkdealdetailsDosFileCompleted;
        
        public event System.EventHandler<MergedContractCompletedEventArgs> MergedContractCompleted;
        
        public event System.EventHandler<GenerateEntirePdfCompletedEventArgs> GenerateEntirePdfCompleted;
        
        public event System.EventHandler<MarginDeclEntirePDFCompletedEventArgs> MarginDeclEntirePDFCompleted;
        
        public event System.EventHandler<getWeeklyLedgerEntirePDFCompletedEventArgs> getWeeklyLedgerEntirePDFCompleted;
        
        public event System.EventHandler<CreateZipCompletedEventArgs> CreateZipCompleted;
        
        public event System.EventHandler<StockRegisterDataCompletedEventArgs> StockRegisterDataCompleted;
        
        public event System.EventHandler<DosStockRegisterCompletedEventArgs> DosStockRegisterCompleted;
        
        public event System.EventHandler<GenerateClientStockRegisterCompletedEventArgs> GenerateClientStockRegisterCompleted;
        
        public event System.EventHandler<GetDosDirectClientMasterCompletedEventArgs> GetDosDirectClientMasterCompleted;
        
        /// <summary>
        /// Each event's args type is distinct, so a handler written for one will not attach to
        /// another. The exception is method-group conversion, when the handler's second parameter
        /// is declared as a shared base such as AsyncCompletedEventArgs.
        /// </summary>
        public event System.EventHandler<WinReportUserCompletedEventArgs> WinReportUserCompleted;
        
        public event System.EventHandler<WinReportGroupAuditCompletedEventArgs> WinReportGroupAuditCompleted;
        
        public event System.EventHandler<WinReportProfileAuditCompletedEventArgs> WinReportProfileAuditCompleted;
        
        public event System.EventHandler<WinRepoProfileDetailsCompletedEventArgs> WinRepoProfileDetailsCompleted;
        
        public event System.EventHandler<WinUserAuditRepDeatailsCompletedEventArgs> WinUserAuditRepDeatailsCompleted;
        
        public event System.EventHandler<GroupAuditWinReportCompletedEventArgs> GroupAuditWinReportCompleted;
        
        public event System.EventHandler<WinRepUserLoginCompletedEventArgs> WinRepUserLoginCompleted;
        
        public event System.EventHandler<billplusfinanceCompletedEventArgs> billplusfinanceCompleted;
        
        public event System.EventHandler<getBillFinancialFileCompletedEventArgs> getBillFinancialFileCompleted;
        
        public event System.EventHandler<StampChargesCompletedEventArgs> StampChargesCompleted;
        
        public event System.EventHandler<statestampchargesjvCompletedEventArgs> statestampchargesjvCompleted;
        
        public event System.EventHandler<getCashSegmentFileCompletedEventArgs> getCashSegmentFileCompleted;
        
        public event System.EventHandler<getExciseTaxPayableCompletedEventArgs> getExciseTaxPayableCompleted;
    }
}
