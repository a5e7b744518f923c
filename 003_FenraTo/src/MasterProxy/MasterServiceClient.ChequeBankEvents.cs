/*
 * Declares part of a WCF client for a service contract. It adds two lock-free helpers for updating
 * delegate fields and a set of completion events, each typed by its own event-args class. Both
 * helpers use one compare-and-swap retry loop: read the field, build a new delegate list from that
 * snapshot, and publish it only if no other thread changed the field in the meantime. The events
 * are field-like, so the compiler supplies their storage and accessors.
 */
namespace FenraTo.MasterProxy {
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// Adds value to the invocation list in field without a lock. The field is passed by
        /// reference so the swap targets the real storage, and Delegate.Combine returns value
        /// itself when the field is null.
        /// </summary>
        private static void CombineCompletedHandler<THandler>(ref THandler field, THandler value) where THandler : class {
            // This snapshot may already be stale when the swap runs; the loop below tolerates
            // that.
            THandler current = field;
            THandler previous;
            // Each pass starts from the latest value seen, so a concurrent change by another
            // thread is kept rather than overwritten.
            do {
                previous = current;
                // The casts go through object because a generic parameter constrained only to
                // class cannot be cast directly to or from Delegate.
                THandler combined = (THandler)(object)System.Delegate.Combine((System.Delegate)(object)previous, (System.Delegate)(object)value);
                // CompareExchange writes combined only if field still equals previous, and it
                // returns what was there. A different reference means another thread won, so the
                // loop repeats with that newer list.
                current = System.Threading.Interlocked.CompareExchange<THandler>(ref field, combined, previous);
            } while (!ReferenceEquals(current, previous));
        }
        
        /// <summary>
        /// Mirrors the combine helper but removes the last occurrence of value. It leaves field
        /// null when value was the only entry and unchanged when value is absent.
        /// </summary>
        private static void RemoveCompletedHandler<THandler>(ref THandler field, THandler value) where THandler : class {
            THandler current = field;
            THandler previous;
            do {
                previous = current;
                THandler reduced = (THandler)(object)System.Delegate.Remove((System.Delegate)(object)previous, (System.Delegate)(object)value);
                // Uses the same retry rule as the combine loop, so the reduced list is published
                // only against an unchanged snapshot.
                current = System.Threading.Interlocked.CompareExchange<THandler>(ref field, reduced, previous);
            } while (!ReferenceEquals(current, previous));
        }
        
        /// <summary>
        /// For each field-like event declared below, C# generates a backing delegate field and add
        /// and remove accessors.
        /// </summary>
        public event System.EventHandler<GetChqBookDetailsCompletedEventArgs> GetChqBookDetailsCompleted;
        
        public event System.EventHandler<getWholeChequeBookCompletedEventArgs> getWholeChequeBookCompleted;
        
        public event System.EventHandler<getBankListTableSearchCompletedEventArgs> getBankListTableSearchCompleted;
        
        public event System.EventHandler<getChequeDosFileCompletedEventArgs> getChequeDosFileCompleted;
        
        public event System.EventHandler<CheckSwBehaviourRoleCompletedEventArgs> CheckSwBehaviourRoleCompleted;
        
        public event System.EventHandler<GetSotwareBehaviourCompletedEventArgs> GetSotwareBehaviourCompleted;
        
        public event System.EventHandler<SetSoftwareBehaviourCompletedEventArgs> SetSoftwareBehaviourCompleted;
        
        public event System.EventHandler<getExchangeSecurityCodeCompletedEventArgs> getExchangeSecurityCodeCompleted;
        
        public event System.EventHandler<SetDerivativeMarketOprCompletedEventArgs> SetDerivativeMarketOprCompleted;
        
        public event System.EventHandler<SearchDerivativeMarketCompletedEventArgs> SearchDerivativeMarketCompleted;
        
        public event System.EventHandler<GetBrowseExchangeDetailsCompletedEventArgs> GetBrowseExchangeDetailsCompleted;
        
        public event System.EventHandler<getDerivativeDosFileCompletedEventArgs> getDerivativeDosFileCompleted;
        
        public event System.EventHandler<getDerivativeSearchCompletedEventArgs> getDerivativeSearchCompleted;
        
        public event System.EventHandler<getInstrumentCompletedEventArgs> getInstrumentCompleted;
        
        public event System.EventHandler<GetBankMasterLoadCompletedEventArgs> GetBankMasterLoadCompleted;
        
        public event System.EventHandler<SetBankMasterCompletedEventArgs> SetBankMasterCompleted;
        
        public event System.EventHandler<getBankSearchCompletedEventArgs> getBankSearchCompleted;
        
        public event System.EventHandler<GetRTGSBankMasterCompletedEventArgs> GetRTGSBankMasterCompleted;
        
        public event System.EventHandler<SetRTGSBankMasterCompletedEventArgs> SetRTGSBankMasterCompleted;
        
        public event System.EventHandler<getRTGSBankDosFileCompletedEventArgs> getRTGSBankDosFileCompleted;
        
        public event System.EventHandler<getRTGSBankSearchCompletedEventArgs> getRTGSBankSearchCompleted;
        
        public event System.EventHandler<GetPaymentDeterminationCompletedEventArgs> GetPaymentDeterminationCompleted;
    }
}
