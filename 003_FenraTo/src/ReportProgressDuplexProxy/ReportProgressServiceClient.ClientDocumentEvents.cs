/*
 * Declares the completion events of a duplex WCF client for the report progress service, where
 * code can subscribe handlers to learn the outcome of asynchronous calls. Each event is a
 * field-like event that stays null until a handler is attached, so whatever raises it has to check
 * for null first. Events typed with a specific CompletedEventArgs class carry a result payload,
 * while those typed with the base AsyncCompletedEventArgs report only the error, cancellation and
 * user state.
 */
namespace FenraTo.ReportProgressDuplexProxy
{
    public partial class ReportProgressServiceClient : System.ServiceModel.DuplexClientBase<IReportProgressService>, IReportProgressService
    {
        
        /// <summary>
        /// Subscribing the same handler twice adds it twice, and every entry in the invocation list
        /// runs, in subscription order, when the event is raised.
        /// </summary>
        public event System.EventHandler<DashboardReportsCompletedEventArgs> DashboardReportsCompleted;
        
        public event System.EventHandler<GenerateClientBillPDFCompletedEventArgs> GenerateClientBillPDFCompleted;
        
        public event System.EventHandler<getDocumentCompletedEventArgs> getDocumentCompleted;
        
        public event System.EventHandler<getSuperSaverLetterCompletedEventArgs> getSuperSaverLetterCompleted;
        
        public event System.EventHandler<getSubBrokerageCompletedEventArgs> getSubBrokerageCompleted;
        
        public event System.EventHandler<getDocumentForAccClosingCompletedEventArgs> getDocumentForAccClosingCompleted;
        
        public event System.EventHandler<GenerateClientStockRegisterCompletedEventArgs> GenerateClientStockRegisterCompleted;
        
        public event System.EventHandler<getWinInitialmarginCompletedEventArgs> getWinInitialmarginCompleted;
        
        /// <summary>
        /// The base AsyncCompletedEventArgs gives handlers Error, Cancelled and UserState but no
        /// result value, so Error is the only sign that the call failed.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getLedgerPdfCompleted;
        
        public event System.EventHandler<getWindowRptdemattransCompletedEventArgs> getWindowRptdemattransCompleted;
        
        public event System.EventHandler<getClientPledgePDFCompletedEventArgs> getClientPledgePDFCompleted;
        
        public event System.EventHandler<getDrCrDupCompletedEventArgs> getDrCrDupCompleted;
        
        public event System.EventHandler<getClientATGSCompletedEventArgs> getClientATGSCompleted;
        
        public event System.EventHandler<getSebiMtfCompletedEventArgs> getSebiMtfCompleted;
        
        /// <summary>
        /// This also carries no result, so a handler can tell success from failure only by Error
        /// being null.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CheckDuplexServiceCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> PoaBenimpoCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> MyportfoliotransferCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> GetMasterFileTransmissionUpdateCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getNBFCLedgerStockPDFCompleted;
        
        public event System.EventHandler<getNotinalPLEmailCompletedEventArgs> getNotinalPLEmailCompleted;
        
        public event System.EventHandler<GetTxnClientEmailCompletedEventArgs> GetTxnClientEmailCompleted;
        
        /// <summary>
        /// A handler that throws stops any later handlers in the same invocation list from running
        /// for that raise.
        /// </summary>
        public event System.EventHandler<BEFS_LinkDataUploadCompletedEventArgs> BEFS_LinkDataUploadCompleted;
    }
}
