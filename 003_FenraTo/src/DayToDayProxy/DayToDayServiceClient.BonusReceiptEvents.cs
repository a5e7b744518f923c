/*
 * Declares, on a partial service client class, the events raised when asynchronous calls finish,
 * each typed with its own completed-event argument class, plus two generic helpers that add or
 * remove a handler on a delegate field without locking. The helpers take the field by reference so
 * one routine serves any handler type; each snapshots the field, builds a new delegate, and
 * publishes it only if no other thread changed the field meanwhile, retrying otherwise.
 */
namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient {
        
        /// <summary>
        /// Delegates are immutable, so Combine returns a new invocation list; CompareExchange
        /// stores it only if the field still equals the snapshot in original, and returns whatever
        /// it found. If another thread subscribed in between, current differs from original and the
        /// loop combines again against that fresh value, so neither subscription is lost. Combining
        /// onto a null field yields value itself.
        /// </summary>
        private static void AddCompletedHandler<TArgs>(ref System.EventHandler<TArgs> handlerField, System.EventHandler<TArgs> value) {
            System.EventHandler<TArgs> current = handlerField;
            System.EventHandler<TArgs> original;
            do {
                original = current;
                System.EventHandler<TArgs> combined = (System.EventHandler<TArgs>)System.Delegate.Combine(original, value);
                current = System.Threading.Interlocked.CompareExchange(ref handlerField, combined, original);
            } while (!object.ReferenceEquals(current, original));
        }
        
        /// <summary>
        /// Same retry loop using Delegate.Remove: removing a handler that is absent leaves the list
        /// unchanged, and removing the last one leaves the field null.
        /// </summary>
        private static void RemoveCompletedHandler<TArgs>(ref System.EventHandler<TArgs> handlerField, System.EventHandler<TArgs> value) {
            System.EventHandler<TArgs> current = handlerField;
            System.EventHandler<TArgs> original;
            do {
                original = current;
                System.EventHandler<TArgs> reduced = (System.EventHandler<TArgs>)System.Delegate.Remove(original, value);
                current = System.Threading.Interlocked.CompareExchange(ref handlerField, reduced, original);
            } while (!object.ReferenceEquals(current, original));
        }
        
        /// <summary>
        /// Each event here has no explicit accessors, so C# keeps its subscribers in a backing
        /// field of this class.
        /// </summary>
        public event System.EventHandler<getMasterDtlsCompletedEventArgs> getMasterDtlsCompleted;
        
        public event System.EventHandler<CompanyForExchange_BooktypeCompletedEventArgs> CompanyForExchange_BooktypeCompleted;
        
        public event System.EventHandler<ClientNetRateDtlsCompletedEventArgs> ClientNetRateDtlsCompleted;
        
        public event System.EventHandler<SaveManualTransEntryCompletedEventArgs> SaveManualTransEntryCompleted;
        
        public event System.EventHandler<getMTCClientListCompletedEventArgs> getMTCClientListCompleted;
        
        public event System.EventHandler<getCheckLockStatusCompletedEventArgs> getCheckLockStatusCompleted;
        
        public event System.EventHandler<AutoPayVoucherDetailsCompletedEventArgs> AutoPayVoucherDetailsCompleted;
        
        public event System.EventHandler<payautoCompletedEventArgs> payautoCompleted;
        
        public event System.EventHandler<payautoSaveCompletedEventArgs> payautoSaveCompleted;
        
        public event System.EventHandler<getExportBonusallocCompletedEventArgs> getExportBonusallocCompleted;
        
        public event System.EventHandler<getdetforBonusallocCompletedEventArgs> getdetforBonusallocCompleted;
        
        public event System.EventHandler<getLiquidbeesCompletedEventArgs> getLiquidbeesCompleted;
        
        public event System.EventHandler<saveliquidbeesallocCompletedEventArgs> saveliquidbeesallocCompleted;
        
        public event System.EventHandler<checkisinCompletedEventArgs> checkisinCompleted;
        
        public event System.EventHandler<getMasterdetforBonusallocCompletedEventArgs> getMasterdetforBonusallocCompleted;
        
        public event System.EventHandler<GetBankAccountCompletedEventArgs> GetBankAccountCompleted;
        
        public event System.EventHandler<GetReceiptRequestCompletedEventArgs> GetReceiptRequestCompleted;
        
        public event System.EventHandler<GetClientReceiptRequestDetailsCompletedEventArgs> GetClientReceiptRequestDetailsCompleted;
        
        public event System.EventHandler<GetReceiptRequestInitialDataCompletedEventArgs> GetReceiptRequestInitialDataCompleted;
        
        public event System.EventHandler<SetReceiptRequestCompletedEventArgs> SetReceiptRequestCompleted;
        
        /// <summary>
        /// BulkUpdate and BulkEditSave use plain AsyncCompletedEventArgs, which carries only error,
        /// cancellation and user state, so subscribers receive no result value.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> BulkUpdateCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> BulkEditSaveCompleted;
        
        public event System.EventHandler<getImageCompletedEventArgs> getImageCompleted;
    }
}
