/*
 * Declares completion events for asynchronous service operations on the partial client class, one
 * event per operation, each typed to that operation's completed-event arguments. It also provides
 * two generic helpers that add or remove a handler on a delegate field without locking, by
 * retrying compare-and-swap until no other thread has changed the field in between.
 */
namespace FenraTo.AddonProxy {

    public partial class AddonServiceClient {

        /// <summary>
        /// Each pass combines a snapshot of slot with value and stores the result only if slot
        /// still holds that snapshot. CompareExchange returns what slot held, so a mismatch means
        /// another thread changed it, and the loop retries from that fresher value. Combining with
        /// a null snapshot yields value itself.
        /// </summary>
        private static void AddHandler<T>(ref System.EventHandler<T> slot, System.EventHandler<T> value) {
            System.EventHandler<T> current = slot;
            System.EventHandler<T> previous;
            do {
                previous = current;
                // Combine builds a new invocation list and leaves previous untouched, so a failed
                // swap has nothing to undo.
                System.EventHandler<T> combined = (System.EventHandler<T>)System.Delegate.Combine(previous, value);
                // For example, slot holds A, but another thread sets it to A+B before this swap.
                // CompareExchange then returns A+B rather than A, and the next pass combines A+B
                // with value.
                current = System.Threading.Interlocked.CompareExchange(ref slot, combined, previous);
            } while (!object.ReferenceEquals(current, previous));
        }

        /// <summary>
        /// Mirrors AddHandler using Delegate.Remove, which drops the last occurrence of value's
        /// invocation list. If value is absent, reduced equals previous and is stored back
        /// unchanged. Removing the only handler leaves slot null.
        /// </summary>
        private static void RemoveHandler<T>(ref System.EventHandler<T> slot, System.EventHandler<T> value) {
            System.EventHandler<T> current = slot;
            System.EventHandler<T> previous;
            do {
                previous = current;
                System.EventHandler<T> reduced = (System.EventHandler<T>)System.Delegate.Remove(previous, value);
                current = System.Threading.Interlocked.CompareExchange(ref slot, reduced, previous);
            } while (!object.ReferenceEquals(current, previous));
        }
        
        public event System.EventHandler<GetCTCLTemplateMasterGridCompletedEventArgs> GetCTCLTemplateMasterGridCompleted;
        
        public event System.EventHandler<getCTCLTemplateInstrumentDetailCompletedEventArgs> getCTCLTemplateInstrumentDetailCompleted;
        
        public event System.EventHandler<getCTCLTemplateMasterSaveCompletedEventArgs> getCTCLTemplateMasterSaveCompleted;
        
        public event System.EventHandler<LoadEquateDataCompletedEventArgs> LoadEquateDataCompleted;
        
        public event System.EventHandler<LoadExpiryDateCompletedEventArgs> LoadExpiryDateCompleted;
        
        public event System.EventHandler<fillBuySellCompletedEventArgs> fillBuySellCompleted;
        
        public event System.EventHandler<UpdateInstruTempDetailsCompletedEventArgs> UpdateInstruTempDetailsCompleted;
        
        public event System.EventHandler<GetDataValidationCompletedEventArgs> GetDataValidationCompleted;
        
        public event System.EventHandler<GetGlobalOffsetMasterCompletedEventArgs> GetGlobalOffsetMasterCompleted;
        
        public event System.EventHandler<UpdateGlobalOffsetMasterCompletedEventArgs> UpdateGlobalOffsetMasterCompleted;
        
        public event System.EventHandler<getGlobalOffsetAccCriteriaCompletedEventArgs> getGlobalOffsetAccCriteriaCompleted;
        
        public event System.EventHandler<getOffSetAccDetailsCompletedEventArgs> getOffSetAccDetailsCompleted;
        
        public event System.EventHandler<GetOffSetDrCrDetailsCompletedEventArgs> GetOffSetDrCrDetailsCompleted;
        
        public event System.EventHandler<SendSMSCompletedEventArgs> SendSMSCompleted;
        
        public event System.EventHandler<getWritoffBalCompletedEventArgs> getWritoffBalCompleted;
        
        public event System.EventHandler<ExProcWriteOffCompletedEventArgs> ExProcWriteOffCompleted;
        
        public event System.EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompleted;
        
        public event System.EventHandler<GetOffSetDetailsCompletedEventArgs> GetOffSetDetailsCompleted;
        
        public event System.EventHandler<ClientDatatableCompletedEventArgs> ClientDatatableCompleted;
        
        public event System.EventHandler<OffsetdrcrexeprCompletedEventArgs> OffsetdrcrexeprCompleted;
        
        /// <summary>
        /// Uses the base AsyncCompletedEventArgs, so handlers receive only the error, cancellation
        /// flag and user state, with no result value.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UserConfigCompleted;
        
        public event System.EventHandler<getUserConfigDetailsCompletedEventArgs> getUserConfigDetailsCompleted;
    }
}
