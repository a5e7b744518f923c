namespace FenraTo.DayToDayProxy {
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <summary>
        /// Each completion event below stores its handlers in its own delegate field and never
        /// takes a lock. Adds and removes from different threads are kept consistent by a
        /// compare-and-swap retry loop, so no change to the handler list is silently lost.
        /// </summary>
        public event System.EventHandler<GetCalloutDetailsCompletedEventArgs> GetCalloutDetailsCompleted;
        
        /// <summary>
        /// Same lock-free add and remove as the callout event, over this event's own field. A
        /// handler added here is never called for other operations' completions.
        /// </summary>
        public event System.EventHandler<getIntraDayFilePayOutCompletedEventArgs> getIntraDayFilePayOutCompleted;
        
        /// <summary>
        /// Same pattern. This accessor pair reads and writes only its own field, so subscribing
        /// here has no effect on the other events.
        /// </summary>
        public event System.EventHandler<GetCustmrkupsumCompletedEventArgs> GetCustmrkupsumCompleted {
            add {
                System.EventHandler<GetCustmrkupsumCompletedEventArgs> inValue = this.abgh;
                System.EventHandler<GetCustmrkupsumCompletedEventArgs> comparand;
                // Combine keeps the order handlers were added in. When the event is raised,
                // handlers run in that order.
                do {
                    comparand = inValue;
                    System.EventHandler<GetCustmrkupsumCompletedEventArgs> found = ((System.EventHandler<GetCustmrkupsumCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgh, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetCustmrkupsumCompletedEventArgs> inValue = this.abgh;
                System.EventHandler<GetCustmrkupsumCompletedEventArgs> comparand;
                // When two threads remove handlers at once, both removals take effect, whichever
                // one wins the first swap.
                do {
                    comparand = inValue;
                    System.EventHandler<GetCustmrkupsumCompletedEventArgs> found = ((System.EventHandler<GetCustmrkupsumCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgh, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern as above. Handlers for the update completion go into a separate field from
        /// the markup summary handlers, even though the names are alike.
        /// </summary>
        public event System.EventHandler<UpdateCustmrkupCompletedEventArgs> UpdateCustmrkupCompleted;
        
        /// <summary>
        /// Same lock-free pattern for the cancelled-contract completion. Its field is kept apart
        /// from every other event's field.
        /// </summary>
        public event System.EventHandler<GetContractCancelledCompletedEventArgs> GetContractCancelledCompleted;
        
        /// <summary>
        /// Same pattern for the file path name completion.
        /// </summary>
        public event System.EventHandler<GetfilepathnameCompletedEventArgs> GetfilepathnameCompleted;
        
        /// <summary>
        /// Same pattern for the firm behaviour completion.
        /// </summary>
        public event System.EventHandler<GetfirmBehaviourCompletedEventArgs> GetfirmBehaviourCompleted;
        
        /// <summary>
        /// Same pattern for the batch number completion.
        /// </summary>
        public event System.EventHandler<GetBatchnoCompletedEventArgs> GetBatchnoCompleted;
        
        /// <summary>
        /// Same pattern for the net rate completion.
        /// </summary>
        public event System.EventHandler<GetnetRateCompletedEventArgs> GetnetRateCompleted;
        
        /// <summary>
        /// Same pattern for the client list completion. It is kept separate from the checked-client
        /// event that follows.
        /// </summary>
        public event System.EventHandler<getClientlistCompletedEventArgs> getClientlistCompleted;
        
        /// <summary>
        /// Same pattern for the checked-client completion, over its own field.
        /// </summary>
        public event System.EventHandler<getcheckedclientCompletedEventArgs> getcheckedclientCompleted;
        
        /// <summary>
        /// Same pattern for the institutional summary completion.
        /// </summary>
        public event System.EventHandler<GetInstitutionalsummaryCompletedEventArgs> GetInstitutionalsummaryCompleted;
        
        /// <summary>
        /// Same pattern for the family completion.
        /// </summary>
        public event System.EventHandler<getfamilyCompletedEventArgs> getfamilyCompleted;
        
        /// <summary>
        /// Same pattern for the institutional update completion.
        /// </summary>
        public event System.EventHandler<ExecuteInstupdateCompletedEventArgs> ExecuteInstupdateCompleted;
        
        /// <summary>
        /// Same pattern for the cash turnover procedure completion.
        /// </summary>
        public event System.EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs> ExecuteProcCashTurnbrokCompleted;
        
        /// <summary>
        /// Same pattern for the unmark procedure completion.
        /// </summary>
        public event System.EventHandler<ExecuteProcinstunmarkCompletedEventArgs> ExecuteProcinstunmarkCompleted;
        
        /// <summary>
        /// Same pattern for the cash market restore completion. It is kept separate from the
        /// restore event that follows.
        /// </summary>
        public event System.EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs> ExecuteProcCashRestoremarketCompleted;
        
        /// <summary>
        /// Same pattern for the other market restore completion, over its own field.
        /// </summary>
        public event System.EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs> ExecuteProcFoRestoremarketCompleted;
        
        /// <summary>
        /// Same pattern for the file completion named in this event.
        /// </summary>
        public event System.EventHandler<GetBSE6a7afileCompletedEventArgs> GetBSE6a7afileCompleted;
        
        /// <summary>
        /// Same pattern for the order details with trade completion.
        /// </summary>
        public event System.EventHandler<GetOrddetwithTradeCompletedEventArgs> GetOrddetwithTradeCompleted;
        
        /// <summary>
        /// Same pattern for the order-wise details completion.
        /// </summary>
        public event System.EventHandler<GetOrderwisedetailsCompletedEventArgs> GetOrderwisedetailsCompleted;
        
        /// <summary>
        /// Same pattern for the client cumulative order details completion, the last event in this
        /// class.
        /// </summary>
        public event System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> GetClientCumulativeorddetCompleted {
            add {
                System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> inValue = this.abha;
                System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> comparand;
                // The first pass succeeds when there is no contention.
                do {
                    comparand = inValue;
                    System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> found = ((System.EventHandler<GetClientCumulativeorddetCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abha, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> inValue = this.abha;
                System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> comparand;
                // When this loop ends, exactly one matching entry is gone, or the list is
                // unchanged if there was no match.
                do {
                    comparand = inValue;
                    System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> found = ((System.EventHandler<GetClientCumulativeorddetCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abha, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
    }
}
