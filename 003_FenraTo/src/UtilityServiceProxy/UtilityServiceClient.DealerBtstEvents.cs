/*
 * Declares the completion events that callers subscribe to for results of the client's
 * asynchronous service operations, each with its own event-args type. It also supplies two generic
 * helpers that add or remove a handler on a delegate field without locking. Each helper reads the
 * field, builds a new delegate, and publishes it with Interlocked.CompareExchange only if the
 * field still holds the value it read; otherwise it retries with the newer value. Warning 1591,
 * for public members without XML doc comments, is turned off for the file and restored after it.
 */
#pragma warning disable 1591

namespace FenraTo.UtilityServiceProxy {
    
    public partial class UtilityServiceClient {
        
        /// <summary>
        /// Delegates are immutable, so adding a handler builds a new delegate. The compare-and-swap
        /// loop stops two concurrent subscribers from overwriting each other's additions. When
        /// handlers is null, Delegate.Combine returns value itself.
        /// </summary>
        private static void AddCompletedHandler<TArgs>(ref System.EventHandler<TArgs> handlers, System.EventHandler<TArgs> value) {
            System.EventHandler<TArgs> current = handlers;
            System.EventHandler<TArgs> expected;
            do {
                expected = current;
                System.EventHandler<TArgs> combined = (System.EventHandler<TArgs>)System.Delegate.Combine(expected, value);
                // CompareExchange returns the field's previous value. If that matches expected,
                // the swap took effect; if not, another thread changed the field, and current
                // carries its value into the next attempt.
                current = System.Threading.Interlocked.CompareExchange(ref handlers, combined, expected);
            } while (!object.ReferenceEquals(current, expected));
        }

        private static void RemoveCompletedHandler<TArgs>(ref System.EventHandler<TArgs> handlers, System.EventHandler<TArgs> value) {
            System.EventHandler<TArgs> current = handlers;
            System.EventHandler<TArgs> expected;
            do {
                expected = current;
                // Delegate.Remove drops the last occurrence of value's invocation list. If value
                // is absent, the result is expected itself, so the swap stores the same delegate.
                // Removing the only handler leaves null.
                System.EventHandler<TArgs> remaining = (System.EventHandler<TArgs>)System.Delegate.Remove(expected, value);
                current = System.Threading.Interlocked.CompareExchange(ref handlers, remaining, expected);
            } while (!object.ReferenceEquals(current, expected));
        }
        
        /// <summary>
        /// These are field-like events, so while nothing is subscribed their backing field is null.
        /// </summary>
        public event System.EventHandler<BseAuctionFileTransferCompletedEventArgs> BseAuctionFileTransferCompleted;

        public event System.EventHandler<getReversepaymentdetCompletedEventArgs> getReversepaymentdetCompleted;

        public event System.EventHandler<ExportReversepaymentCompletedEventArgs> ExportReversepaymentCompleted;

        public event System.EventHandler<GetMasterdetCompletedEventArgs> GetMasterdetCompleted;

        public event System.EventHandler<UpdatereversalpayreqCompletedEventArgs> UpdatereversalpayreqCompleted;

        public event System.EventHandler<GetDealerclmappingCompletedEventArgs> GetDealerclmappingCompleted;
        public event System.EventHandler<InvclientParticipantcodeCompletedEventArgs> InvclientParticipantcodeCompleted;
        public event System.EventHandler<InvautoSqroffenabledCompletedEventArgs> InvautoSqroffenabledCompleted;
        public event System.EventHandler<InvclientsegmentenabledCompletedEventArgs> InvclientsegmentenabledCompleted;
        public event System.EventHandler<btstinfoCompletedEventArgs> btstinfoCompleted;
        public event System.EventHandler<NowinactiveclientCompletedEventArgs> NowinactiveclientCompleted;
        public event System.EventHandler<NowclearassignCompletedEventArgs> NowclearassignCompleted;
        public event System.EventHandler<getDelBillCompletedEventArgs> getDelBillCompleted;
        public event System.EventHandler<ExpDelDetailsCompletedEventArgs> ExpDelDetailsCompleted;
        public event System.EventHandler<ExportClientAsianFilesCompletedEventArgs> ExportClientAsianFilesCompleted;
        public event System.EventHandler<getBTSTDetailsCompletedEventArgs> getBTSTDetailsCompleted;
        public event System.EventHandler<GetFTDealerMastersCompletedEventArgs> GetFTDealerMastersCompleted;
        public event System.EventHandler<GetCreditDetailsMasterCompletedEventArgs> GetCreditDetailsMasterCompleted;
        public event System.EventHandler<ExportCreditDetailsCompletedEventArgs> ExportCreditDetailsCompleted;
        public event System.EventHandler<getMarketRateCompletedEventArgs> getMarketRateCompleted;
        public event System.EventHandler<UpdateCheckSQLCompletedEventArgs> UpdateCheckSQLCompleted;
        public event System.EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompleted;
        public event System.EventHandler<getUnregisteredSubBrokDetailsCompletedEventArgs> getUnregisteredSubBrokDetailsCompleted;
    }
}
#pragma warning restore 1591
