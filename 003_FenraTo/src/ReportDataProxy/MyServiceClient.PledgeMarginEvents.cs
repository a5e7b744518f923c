/*
 * Declares a set of public completion events on the WCF client class MyServiceClient, one per
 * report or export operation, each typed with its own EventArgs class so subscribers get strongly
 * typed results. The events hold no shared state with one another. Callers subscribe with +=
 * before the matching operation runs, because raising a field-like event with no subscribers does
 * nothing to reach them.
 */
namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// A field-like event's delegate stays null until a handler is added, so code raising it
        /// must check for null or use ?.Invoke.
        /// </summary>
        public event System.EventHandler<getDosBasketCompletedEventArgs> getDosBasketCompleted;
        
        public event System.EventHandler<getDailyTransactionDosCompletedEventArgs> getDailyTransactionDosCompleted;
        
        public event System.EventHandler<getDosMarginCompletedEventArgs> getDosMarginCompleted;
        
        public event System.EventHandler<GetChequeDishonourDetCompletedEventArgs> GetChequeDishonourDetCompleted;
        
        public event System.EventHandler<getChequeDishonourDosFileCompletedEventArgs> getChequeDishonourDosFileCompleted;
        
        public event System.EventHandler<GetVarMarginDetailsCompletedEventArgs> GetVarMarginDetailsCompleted;
        
        public event System.EventHandler<getClientPledgeReportCompletedEventArgs> getClientPledgeReportCompleted;
        
        public event System.EventHandler<getClientPledgeDosFileCompletedEventArgs> getClientPledgeDosFileCompleted;
        
        public event System.EventHandler<getDospoatomarketinstructionCompletedEventArgs> getDospoatomarketinstructionCompleted;
        
        public event System.EventHandler<getDospoatobeninstructionCompletedEventArgs> getDospoatobeninstructionCompleted;
        
        public event System.EventHandler<SMSDetailsReportCompletedEventArgs> SMSDetailsReportCompleted;
        
        public event System.EventHandler<getclientbrokslabdtlCompletedEventArgs> getclientbrokslabdtlCompleted;
        
        public event System.EventHandler<GetDelSharesDematNameCompletedEventArgs> GetDelSharesDematNameCompleted;
        
        public event System.EventHandler<ExportDelSharesRptCompletedEventArgs> ExportDelSharesRptCompleted;
        
        public event System.EventHandler<getDosClientTurnplusbrokCompletedEventArgs> getDosClientTurnplusbrokCompleted;
        
        public event System.EventHandler<getdosbrokdatecompareCompletedEventArgs> getdosbrokdatecompareCompleted;
        
        public event System.EventHandler<GetRunningBalanceNameCompletedEventArgs> GetRunningBalanceNameCompleted;
        
        public event System.EventHandler<ExportRunningBalanceCompletedEventArgs> ExportRunningBalanceCompleted;
        
        /// <summary>
        /// DownloadFileCompleted and DownloadFileWebCompleted are separate events with different
        /// argument types, so a handler on one never hears the other.
        /// </summary>
        public event System.EventHandler<DownloadFileCompletedEventArgs> DownloadFileCompleted;
        
        public event System.EventHandler<DownloadFileWebCompletedEventArgs> DownloadFileWebCompleted;
        
        public event System.EventHandler<GlobalArbitrageCompletedEventArgs> GlobalArbitrageCompleted;
        
        public event System.EventHandler<GlobalArbitrageDosCompletedEventArgs> GlobalArbitrageDosCompleted;
    }
}
