/*
 * Declares one completion event per service operation for beneficiary, CTCL terminal, direct
 * client and commodity calls, each typed with that operation's completed event args. It also
 * provides a generic helper that adds or removes a handler on a delegate field atomically, so
 * concurrent subscribers cannot lose each other's changes.
 */
namespace FenraTo.MasterProxy {
    using System;

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {

        /// <summary>
        /// Adds value to the delegate in handler, or removes it when subscribe is false, without a
        /// lock. Delegates are immutable, so each attempt builds a new delegate and retries until
        /// no other thread changed the field in between.
        /// </summary>
        private static void UpdateHandler<T>(ref System.EventHandler<T> handler, System.EventHandler<T> value, bool subscribe) {
            System.EventHandler<T> current = handler;
            System.EventHandler<T> previous;
            do {
                previous = current;
                // Combine on a null previous yields value itself. Removing the last handler yields
                // null, leaving the field empty. Removing a handler that is absent returns
                // previous unchanged.
                System.EventHandler<T> updated = subscribe
                    ? (System.EventHandler<T>)System.Delegate.Combine(previous, value)
                    : (System.EventHandler<T>)System.Delegate.Remove(previous, value);
                // The write happens only if handler still holds previous, and the call returns
                // whatever it found. For example, if thread A reads X, thread B stores Y, and A
                // then tries to exchange, A gets Y back and loops to rebuild from Y.
                current = System.Threading.Interlocked.CompareExchange(ref handler, updated, previous);
            } while ((object)current != (object)previous);
        }

        public event System.EventHandler<GetBeneficiaryMasterCompletedEventArgs> GetBeneficiaryMasterCompleted;

        public event System.EventHandler<BeneficiaryMasterDetailsCompletedEventArgs> BeneficiaryMasterDetailsCompleted;

        public event System.EventHandler<GetBeneficiaryDetailsCompletedEventArgs> GetBeneficiaryDetailsCompleted;

        public event System.EventHandler<SearchBeneficiaryMasterCompletedEventArgs> SearchBeneficiaryMasterCompleted;

        public event System.EventHandler<getCTCLterminalDetailsCompletedEventArgs> getCTCLterminalDetailsCompleted;

        public event System.EventHandler<ExProcCTCLterminalCompletedEventArgs> ExProcCTCLterminalCompleted;

        public event System.EventHandler<GetDosCTCLTerminalCompletedEventArgs> GetDosCTCLTerminalCompleted;

        public event System.EventHandler<getDirectClientMasterDetailsCompletedEventArgs> getDirectClientMasterDetailsCompleted;

        public event System.EventHandler<GetDiectDPmasterCompletedEventArgs> GetDiectDPmasterCompleted;

        public event System.EventHandler<GetMainClientCompletedEventArgs> GetMainClientCompleted;

        public event System.EventHandler<GetInstitutionalClientCompletedEventArgs> GetInstitutionalClientCompleted;

        public event System.EventHandler<ExProcDirectClientMastCompletedEventArgs> ExProcDirectClientMastCompleted;

        public event System.EventHandler<GetDosDirectClientMasterCompletedEventArgs> GetDosDirectClientMasterCompleted;

        public event System.EventHandler<GetCommodityTurnOverViewCompletedEventArgs> GetCommodityTurnOverViewCompleted;

        public event System.EventHandler<GetCommodityTurnOverBrowseCompletedEventArgs> GetCommodityTurnOverBrowseCompleted;

        public event System.EventHandler<GetCommodityTurnOverExtraDetailCompletedEventArgs> GetCommodityTurnOverExtraDetailCompleted;

        public event System.EventHandler<GetCommodityTurnOverUpdateCompletedEventArgs> GetCommodityTurnOverUpdateCompleted;

        public event System.EventHandler<GetCommoditySpecificViewCompletedEventArgs> GetCommoditySpecificViewCompleted;

        public event System.EventHandler<GetCommoditySpecificBrowseCompletedEventArgs> GetCommoditySpecificBrowseCompleted;

        public event System.EventHandler<GetCommoditySpecificExtraDetailCompletedEventArgs> GetCommoditySpecificExtraDetailCompleted;

        public event System.EventHandler<GetCommoditySpecificUpdateCompletedEventArgs> GetCommoditySpecificUpdateCompleted;
    }
}
