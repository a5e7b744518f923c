/*
 * Declares events on a WCF client class for the DayToDayService contract; each event carries its
 * own argument type named after one service operation. Callers subscribe with += and unsubscribe
 * with -=. Each event is field-like and keeps its own handler list, so the events share no state
 * and need no call order.
 */
namespace FenraTo.DayToDayProxy {
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <summary>
        /// A field-like event is null until a handler subscribes. Outside code can only add or
        /// remove handlers, and only code inside this class can raise it.
        /// </summary>
        public event System.EventHandler<GetCalloutDetailsCompletedEventArgs> GetCalloutDetailsCompleted;
        
        public event System.EventHandler<getIntraDayFilePayOutCompletedEventArgs> getIntraDayFilePayOutCompleted;
        
        public event System.EventHandler<GetCustmrkupsumCompletedEventArgs> GetCustmrkupsumCompleted;
        
        public event System.EventHandler<UpdateCustmrkupCompletedEventArgs> UpdateCustmrkupCompleted;
        
        public event System.EventHandler<GetContractCancelledCompletedEventArgs> GetContractCancelledCompleted;
        
        public event System.EventHandler<GetfilepathnameCompletedEventArgs> GetfilepathnameCompleted;
        
        public event System.EventHandler<GetfirmBehaviourCompletedEventArgs> GetfirmBehaviourCompleted;
        
        public event System.EventHandler<GetBatchnoCompletedEventArgs> GetBatchnoCompleted;
        
        public event System.EventHandler<GetnetRateCompletedEventArgs> GetnetRateCompleted;
        
        /// <summary>
        /// Subscribing the same handler twice adds it twice, and it is then invoked twice for each
        /// raise.
        /// </summary>
        public event System.EventHandler<getClientlistCompletedEventArgs> getClientlistCompleted;
        
        public event System.EventHandler<getcheckedclientCompletedEventArgs> getcheckedclientCompleted;
        
        public event System.EventHandler<GetInstitutionalsummaryCompletedEventArgs> GetInstitutionalsummaryCompleted;
        
        public event System.EventHandler<getfamilyCompletedEventArgs> getfamilyCompleted;
        
        public event System.EventHandler<ExecuteInstupdateCompletedEventArgs> ExecuteInstupdateCompleted;
        
        public event System.EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs> ExecuteProcCashTurnbrokCompleted;
        
        public event System.EventHandler<ExecuteProcinstunmarkCompletedEventArgs> ExecuteProcinstunmarkCompleted;
        
        public event System.EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs> ExecuteProcCashRestoremarketCompleted;
        
        public event System.EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs> ExecuteProcFoRestoremarketCompleted;
        
        public event System.EventHandler<GetBSE6a7afileCompletedEventArgs> GetBSE6a7afileCompleted;
        
        public event System.EventHandler<GetOrddetwithTradeCompletedEventArgs> GetOrddetwithTradeCompleted;
        
        public event System.EventHandler<GetOrderwisedetailsCompletedEventArgs> GetOrderwisedetailsCompleted;
        
        /// <summary>
        /// As with every event here, a handler receives an object sender and the event's typed
        /// arguments, following the EventHandler&lt;T&gt; signature.
        /// </summary>
        public event System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> GetClientCumulativeorddetCompleted;
    }
}
