/*
 * Declares the completion events of a WCF client proxy that derives from ClientBase<MyService> and
 * implements MyService. Each operation gets one event typed with its own completed-args class, so
 * a subscriber receives arguments specific to that call. The events only keep lists of subscribers
 * and hold no other state.
 */
namespace FenraTo.ReportDataProxy {
    using System;
    using System.ServiceModel;

    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {

        /// <summary>
        /// This is a field-like event, so the compiler backs it with a private delegate field. That
        /// field stays null until a handler is added with +=, and the generated add and remove
        /// accessors update it atomically.
        /// </summary>
        public event System.EventHandler<GetDosCTCLTerminalCompletedEventArgs> GetDosCTCLTerminalCompleted;

        public event System.EventHandler<getDosInstMastCompletedEventArgs> getDosInstMastCompleted;

        public event System.EventHandler<getBranchwiseExpenseCompletedEventArgs> getBranchwiseExpenseCompleted;

        public event System.EventHandler<GetDosSlipMasterCompletedEventArgs> GetDosSlipMasterCompleted;

        public event System.EventHandler<getEmailFaxAutomateGridCompletedEventArgs> getEmailFaxAutomateGridCompleted;

        public event System.EventHandler<getDosBankrecoCompletedEventArgs> getDosBankrecoCompleted;
        
        public event System.EventHandler<getDosBankrecoSummaryCompletedEventArgs> getDosBankrecoSummaryCompleted;
        
        public event System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs> getDosCashbankcheckermakerCompleted;
        
        public event System.EventHandler<getCashBankLOGReportCompletedEventArgs> getCashBankLOGReportCompleted;
        
        public event System.EventHandler<getDosCBankStatementCompletedEventArgs> getDosCBankStatementCompleted;
        
        public event System.EventHandler<getDosReportJournalvoucherCompletedEventArgs> getDosReportJournalvoucherCompleted;
        
        public event System.EventHandler<GetDosISINMasterCompletedEventArgs> GetDosISINMasterCompleted;
        
        public event System.EventHandler<getDerivativeDosFileCompletedEventArgs> getDerivativeDosFileCompleted;
        
        public event System.EventHandler<GetDerivativeMarketLoadCompletedEventArgs> GetDerivativeMarketLoadCompleted;
        
        public event System.EventHandler<GetSpanMarginReportNameCompletedEventArgs> GetSpanMarginReportNameCompleted;
        
        public event System.EventHandler<ExportSpanMarginRptCompletedEventArgs> ExportSpanMarginRptCompleted;
        
        public event System.EventHandler<getDosSaudaregisterCompletedEventArgs> getDosSaudaregisterCompleted;
        
        public event System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs> getDosReportSettelmentMasterCompleted;
        
        public event System.EventHandler<getDuplicateIDCompletedEventArgs> getDuplicateIDCompleted;
        
        public event System.EventHandler<getStockLimitViolationCompletedEventArgs> getStockLimitViolationCompleted;
        
        public event System.EventHandler<DownloadPDFCompletedEventArgs> DownloadPDFCompleted;
        
        /// <summary>
        /// Like every event here, it uses EventHandler&lt;T&gt;, so a handler takes the sender
        /// object plus the typed completion args. A handler added with += stays attached until it
        /// is removed with -=.
        /// </summary>
        public event System.EventHandler<getBulkdealdetailsCompletedEventArgs> getBulkdealdetailsCompleted;
    }
}
