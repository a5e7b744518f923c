namespace FenraTo.AddonProxy {

    public partial class AddonServiceClient {

        /// <summary>
        /// Lock-free add for the event accessors below: builds a new immutable delegate from the
        /// current one and swaps it in atomically, so concurrent subscribers from different threads
        /// never lose each other's handlers.
        /// </summary>
        private static void AddHandler<T>(ref System.EventHandler<T> slot, System.EventHandler<T> value) {
            // Reads the slot once up front; each later pass reuses the value CompareExchange
            // reported instead of rereading the field.
            System.EventHandler<T> current = slot;
            System.EventHandler<T> previous;
            do {
                previous = current;
                // Combine never mutates previous; it returns a new invocation list, which is why a
                // failed swap can simply be recomputed. A null value leaves the list unchanged.
                System.EventHandler<T> combined = (System.EventHandler<T>)System.Delegate.Combine(previous, value);
                // Publish only if the slot still holds the delegate the combine was based on;
                // otherwise another thread changed it, so retry with the value CompareExchange
                // returned.
                current = System.Threading.Interlocked.CompareExchange(ref slot, combined, previous);
            } while (current != previous);
        }

        /// <summary>
        /// Lock-free counterpart of AddHandler with the same retry rule; a handler that was never
        /// added leaves the slot unchanged and still exits after one successful swap.
        /// </summary>
        private static void RemoveHandler<T>(ref System.EventHandler<T> slot, System.EventHandler<T> value) {
            System.EventHandler<T> current = slot;
            System.EventHandler<T> previous;
            do {
                previous = current;
                // Remove takes out only the last occurrence of value, so a handler added twice
                // must be removed twice; removing the last handler yields null.
                System.EventHandler<T> reduced = (System.EventHandler<T>)System.Delegate.Remove(previous, value);
                current = System.Threading.Interlocked.CompareExchange(ref slot, reduced, previous);
            } while (current != previous);
        }

        /// <summary>
        /// Every event below follows this pattern: each has its own backing field and shares the
        /// atomic add and remove helpers, so subscribing or unsubscribing is safe from any thread.
        /// </summary>
        public event System.EventHandler<GetCTCLTemplateMasterGridCompletedEventArgs> GetCTCLTemplateMasterGridCompleted {
            add { AddHandler(ref this.aazk, value); }
            remove { RemoveHandler(ref this.aazk, value); }
        }

        public event System.EventHandler<getCTCLTemplateInstrumentDetailCompletedEventArgs> getCTCLTemplateInstrumentDetailCompleted {
            add { AddHandler(ref this.aazl, value); }
            remove { RemoveHandler(ref this.aazl, value); }
        }

        public event System.EventHandler<getCTCLTemplateMasterSaveCompletedEventArgs> getCTCLTemplateMasterSaveCompleted {
            add { AddHandler(ref this.aazm, value); }
            remove { RemoveHandler(ref this.aazm, value); }
        }

        public event System.EventHandler<LoadEquateDataCompletedEventArgs> LoadEquateDataCompleted {
            add { AddHandler(ref this.aazn, value); }
            remove { RemoveHandler(ref this.aazn, value); }
        }

        public event System.EventHandler<LoadExpiryDateCompletedEventArgs> LoadExpiryDateCompleted {
            add { AddHandler(ref this.aazo, value); }
            remove { RemoveHandler(ref this.aazo, value); }
        }

        public event System.EventHandler<fillBuySellCompletedEventArgs> fillBuySellCompleted {
            add { AddHandler(ref this.aazp, value); }
            remove { RemoveHandler(ref this.aazp, value); }
        }

        public event System.EventHandler<UpdateInstruTempDetailsCompletedEventArgs> UpdateInstruTempDetailsCompleted {
            add { AddHandler(ref this.aazq, value); }
            remove { RemoveHandler(ref this.aazq, value); }
        }

        public event System.EventHandler<GetDataValidationCompletedEventArgs> GetDataValidationCompleted {
            add { AddHandler(ref this.aazr, value); }
            remove { RemoveHandler(ref this.aazr, value); }
        }

        public event System.EventHandler<GetGlobalOffsetMasterCompletedEventArgs> GetGlobalOffsetMasterCompleted {
            add { AddHandler(ref this.aazs, value); }
            remove { RemoveHandler(ref this.aazs, value); }
        }

        public event System.EventHandler<UpdateGlobalOffsetMasterCompletedEventArgs> UpdateGlobalOffsetMasterCompleted {
            add { AddHandler(ref this.aazt, value); }
            remove { RemoveHandler(ref this.aazt, value); }
        }

        public event System.EventHandler<getGlobalOffsetAccCriteriaCompletedEventArgs> getGlobalOffsetAccCriteriaCompleted {
            add { AddHandler(ref this.aazu, value); }
            remove { RemoveHandler(ref this.aazu, value); }
        }

        public event System.EventHandler<getOffSetAccDetailsCompletedEventArgs> getOffSetAccDetailsCompleted {
            add { AddHandler(ref this.aazv, value); }
            remove { RemoveHandler(ref this.aazv, value); }
        }

        public event System.EventHandler<GetOffSetDrCrDetailsCompletedEventArgs> GetOffSetDrCrDetailsCompleted {
            add { AddHandler(ref this.aazw, value); }
            remove { RemoveHandler(ref this.aazw, value); }
        }

        public event System.EventHandler<SendSMSCompletedEventArgs> SendSMSCompleted {
            add { AddHandler(ref this.aazx, value); }
            remove { RemoveHandler(ref this.aazx, value); }
        }

        public event System.EventHandler<getWritoffBalCompletedEventArgs> getWritoffBalCompleted {
            add { AddHandler(ref this.aazy, value); }
            remove { RemoveHandler(ref this.aazy, value); }
        }

        public event System.EventHandler<ExProcWriteOffCompletedEventArgs> ExProcWriteOffCompleted {
            add { AddHandler(ref this.aazz, value); }
            remove { RemoveHandler(ref this.aazz, value); }
        }

        public event System.EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompleted {
            add { AddHandler(ref this.abaa, value); }
            remove { RemoveHandler(ref this.abaa, value); }
        }

        public event System.EventHandler<GetOffSetDetailsCompletedEventArgs> GetOffSetDetailsCompleted {
            add { AddHandler(ref this.abab, value); }
            remove { RemoveHandler(ref this.abab, value); }
        }

        public event System.EventHandler<ClientDatatableCompletedEventArgs> ClientDatatableCompleted {
            add { AddHandler(ref this.abac, value); }
            remove { RemoveHandler(ref this.abac, value); }
        }

        public event System.EventHandler<OffsetdrcrexeprCompletedEventArgs> OffsetdrcrexeprCompleted {
            add { AddHandler(ref this.abad, value); }
            remove { RemoveHandler(ref this.abad, value); }
        }

        /// <summary>
        /// This completion reports only success, error or cancellation through the base
        /// AsyncCompletedEventArgs, with no result payload.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UserConfigCompleted {
            add { AddHandler(ref this.abae, value); }
            remove { RemoveHandler(ref this.abae, value); }
        }

        public event System.EventHandler<getUserConfigDetailsCompletedEventArgs> getUserConfigDetailsCompleted {
            add { AddHandler(ref this.abaf, value); }
            remove { RemoveHandler(ref this.abaf, value); }
        }
    }
}
