/*
 * Declares twenty-three public events that callers subscribe to, each a generic EventHandler with
 * its own event-args type, so a handler receives the sender and a typed argument object. The class
 * is partial, so these events join every other part of the same class as one type, sharing each
 * event's compiler-generated backing delegate.
 */
namespace FenraTo.QueryDataProxy {
    

    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        
        /// <summary>
        /// As a field-like event it stays null until a handler is added, and it returns to null
        /// when the last handler is removed, so code invoking it must check for null.
        /// </summary>
        public event System.EventHandler<SaveAutobooktypetransferCompletedEventArgs> SaveAutobooktypetransferCompleted;
        
        public event System.EventHandler<getExchObligationDataCompletedEventArgs> getExchObligationDataCompleted;
        
        public event System.EventHandler<getExchObligationDetailsCompletedEventArgs> getExchObligationDetailsCompleted;
        
        public event System.EventHandler<getBranchDetailsCompletedEventArgs> getBranchDetailsCompleted;
        
        public event System.EventHandler<getBrokTallyCompletedEventArgs> getBrokTallyCompleted;
        
        public event System.EventHandler<getBrokTallyDosFileCompletedEventArgs> getBrokTallyDosFileCompleted;
        
        public event System.EventHandler<GetBrokTallyReportNameCompletedEventArgs> GetBrokTallyReportNameCompleted;
        
        public event System.EventHandler<getGeneralUltimateStatusDetailsCompletedEventArgs> getGeneralUltimateStatusDetailsCompleted;
        
        public event System.EventHandler<getNetFinalDeliveryCompletedEventArgs> getNetFinalDeliveryCompleted;
        
        public event System.EventHandler<getNetFinalClientListCompletedEventArgs> getNetFinalClientListCompleted;
        
        public event System.EventHandler<getUltimateDosFileCompletedEventArgs> getUltimateDosFileCompleted;
        
        /// <summary>
        /// Adding the same handler twice makes it run twice per invocation, and removing it drops
        /// only one occurrence.
        /// </summary>
        public event System.EventHandler<getClientSpanMarginCompletedEventArgs> getClientSpanMarginCompleted;
        
        public event System.EventHandler<getClientSpanClientListCompletedEventArgs> getClientSpanClientListCompleted;
        
        public event System.EventHandler<getSpanMarginDosFileCompletedEventArgs> getSpanMarginDosFileCompleted;
        
        public event System.EventHandler<getSettleDtlsCompletedEventArgs> getSettleDtlsCompleted;
        
        public event System.EventHandler<getDateCriteriaCompletedEventArgs> getDateCriteriaCompleted;
        
        public event System.EventHandler<getExchBookDetailsCompletedEventArgs> getExchBookDetailsCompleted;
        
        public event System.EventHandler<getSubBrokerageCompletedEventArgs> getSubBrokerageCompleted;
        
        public event System.EventHandler<UpdateSubBrokPostingCompletedEventArgs> UpdateSubBrokPostingCompleted;
        
        public event System.EventHandler<getClientValidateCompletedEventArgs> getClientValidateCompleted;
        
        public event System.EventHandler<getClientListDetailsCompletedEventArgs> getClientListDetailsCompleted;
        
        public event System.EventHandler<getInterestCalculationCompletedEventArgs> getInterestCalculationCompleted;
        
        /// <summary>
        /// When the delegate is invoked, handlers run in subscription order, and an exception from
        /// one stops the handlers after it.
        /// </summary>
        public event System.EventHandler<getRunningBalanceDosFileCompletedEventArgs> getRunningBalanceDosFileCompleted;
    }
}
