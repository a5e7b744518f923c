/*
 * Declares, for the report service client, private generic EventHandler fields and public
 * completion events, each typed with one operation's completed-event arguments. The public events
 * are field-like, so the compiler gives each its own storage, and += or -= on an event never
 * reaches the private fields ending in _1. Those fields change only where code assigns them
 * directly. Handlers receive whatever argument type the field's generic parameter names.
 */
namespace FenraTo.MainReportProxy {
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MainReportProxy.MainReportsService>, FenraTo.MainReportProxy.MainReportsService {
        
        /// <summary>
        /// Each backing field holds an immutable delegate chain that starts out null, so with no
        /// subscribers the field stays null. Any code that raises an event must copy the field to a
        /// local and test it for null before invoking it.
        /// </summary>
        private System.EventHandler<getFinancialStatementGridCompletedEventArgs> getFinancialStatementGridCompleted_1;
        
        /// <summary>
        /// Assigning a delegate reference is atomic, so a reader that copies this field sees either
        /// the whole old chain or the whole new one, never a mix of the two.
        /// </summary>
        private System.EventHandler<getClientSubInfoCompletedEventArgs> getClientSubInfoCompleted_1;
        
        /// <summary>
        /// Adding a handler with Delegate.Combine or += builds a new chain and stores it back, so a
        /// copy taken earlier keeps its old handler list.
        /// </summary>
        private System.EventHandler<getFirmNumbersAccCodeCompletedEventArgs> getFirmNumbersAccCodeCompleted_1;
        
        private System.EventHandler<getFinalSumAccCriteriaCompletedEventArgs> getFinalSumAccCriteriaCompleted_1;
        
        private System.EventHandler<getFirmWithoutCurrentCompletedEventArgs> getFirmWithoutCurrentCompleted_1;
        
        private System.EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompleted_1;
        
        private System.EventHandler<getClientListDOSCompletedEventArgs> getClientListDOSCompleted_1;
        
        private System.EventHandler<getDOSFinConfirmCompletedEventArgs> getDOSFinConfirmCompleted_1;
        
        /// <summary>
        /// Removing a handler that was never added leaves the chain unchanged, and removing the
        /// last remaining handler sets the field back to null.
        /// </summary>
        private System.EventHandler<getOpeningBalanceCompletedEventArgs> getOpeningBalanceCompleted_1;
        
        /// <summary>
        /// SendEmail returns no result, so its completion uses the plain AsyncCompletedEventArgs.
        /// Subscribers can inspect only Error, Cancelled and UserState.
        /// </summary>
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SendEmailCompleted_1;
        
        /// <summary>
        /// Shares its name with the public GetFinancialReportNameCompleted event but not its
        /// storage, so a handler added to that event is never called through this field.
        /// </summary>
        private System.EventHandler<GetFinancialReportNameCompletedEventArgs> GetFinancialReportNameCompleted_1;
        
        private System.EventHandler<getConfirmStatementDosFileCompletedEventArgs> getConfirmStatementDosFileCompleted_1;
        
        private System.EventHandler<GetConfirmReportNameCompletedEventArgs> GetConfirmReportNameCompleted_1;
        
        private System.EventHandler<getoleBilldisplayCompletedEventArgs> getoleBilldisplayCompleted_1;
        
        private System.EventHandler<ClientListDetCompletedEventArgs> ClientListDetCompleted_1;
        
        private System.EventHandler<DPIDMasterDetCompletedEventArgs> DPIDMasterDetCompleted_1;
        
        private System.EventHandler<BranchMasterCompletedEventArgs> BranchMasterCompleted_1;

        private System.EventHandler<StockRegLoadDataCompletedEventArgs> StockRegLoadDataCompleted_1;
        
        private System.EventHandler<SetPOATransitCompletedEventArgs> SetPOATransitCompleted_1;
        
        /// <summary>
        /// Adding the same handler twice puts it in the chain twice, so it runs twice on each
        /// invocation, and one removal takes out only its last occurrence.
        /// </summary>
        private System.EventHandler<BasketCompletedEventArgs> BasketCompleted_1;
        
        private System.EventHandler<getDosBasketCompletedEventArgs> getDosBasketCompleted_1;
        
        private System.EventHandler<getTransactionDetailsCompletedEventArgs> getTransactionDetailsCompleted_1;
        
        /// <summary>
        /// Invoking a chain calls the handlers in the order they were added. An exception thrown by
        /// one of them stops the handlers after it from running.
        /// </summary>
        private System.EventHandler<getSaudaregisterRefreshCompletedEventArgs> getSaudaregisterRefreshCompleted_1;
        
        /// <remarks/>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SendEmailCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetFinancialReportNameCompletedEventArgs> GetFinancialReportNameCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getConfirmStatementDosFileCompletedEventArgs> getConfirmStatementDosFileCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetConfirmReportNameCompletedEventArgs> GetConfirmReportNameCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getoleBilldisplayCompletedEventArgs> getoleBilldisplayCompleted;
        
        /// <remarks/>
        public event System.EventHandler<ClientListDetCompletedEventArgs> ClientListDetCompleted;
        
        /// <remarks/>
        public event System.EventHandler<DPIDMasterDetCompletedEventArgs> DPIDMasterDetCompleted;
        
        /// <remarks/>
        public event System.EventHandler<BranchMasterCompletedEventArgs> BranchMasterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<StockRegLoadDataCompletedEventArgs> StockRegLoadDataCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SetPOATransitCompletedEventArgs> SetPOATransitCompleted;
        
        /// <remarks/>
        public event System.EventHandler<BasketCompletedEventArgs> BasketCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getDosBasketCompletedEventArgs> getDosBasketCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getTransactionDetailsCompletedEventArgs> getTransactionDetailsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getSaudaregisterRefreshCompletedEventArgs> getSaudaregisterRefreshCompleted;
    }
}
