/*
 * Declares the completion events that subscribers attach to for each master-data operation of the
 * service client, each typed with its own completed-args class. Two generic helpers add or remove
 * a handler on a delegate field without a lock: they retry a compare-and-swap until no other
 * thread has changed the field in between.
 */
namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// Snapshots the field, builds the combined list, and stores it only if the field still
        /// holds the snapshot. If another thread added handler B in the meantime, the swap fails,
        /// returns the list containing B, and the loop combines onto that list instead, so B is
        /// kept.
        /// </summary>
        private static void CombineCompletedHandler<TArgs>(ref System.EventHandler<TArgs> handler, System.EventHandler<TArgs> value) {
            System.EventHandler<TArgs> current = handler;
            System.EventHandler<TArgs> previous;
            do {
                previous = current;
                // Combining with a null snapshot yields just value, so the first subscriber needs
                // no special case.
                System.EventHandler<TArgs> combined = (System.EventHandler<TArgs>)System.Delegate.Combine(previous, value);
                // CompareExchange returns the field's prior content, and equality with previous is
                // the only sign that the write happened.
                current = System.Threading.Interlocked.CompareExchange(ref handler, combined, previous);
            } while (!object.ReferenceEquals(current, previous));
        }

        /// <summary>
        /// Mirrors the add loop so a concurrent add or remove is not overwritten by a stale list.
        /// </summary>
        private static void RemoveCompletedHandler<TArgs>(ref System.EventHandler<TArgs> handler, System.EventHandler<TArgs> value) {
            System.EventHandler<TArgs> current = handler;
            System.EventHandler<TArgs> previous;
            do {
                previous = current;
                // Remove drops the last occurrence of value. If value is absent, previous comes
                // back unchanged; if nothing is left, the result is null.
                System.EventHandler<TArgs> remaining = (System.EventHandler<TArgs>)System.Delegate.Remove(previous, value);
                current = System.Threading.Interlocked.CompareExchange(ref handler, remaining, previous);
            } while (!object.ReferenceEquals(current, previous));
        }

        /// <summary>
        /// Each event's args type carries that operation's typed result to the handler.
        /// </summary>
        public event System.EventHandler<SetCourierMasterCompletedEventArgs> SetCourierMasterCompleted;

        public event System.EventHandler<GetSubfamilyCompletedEventArgs> GetSubfamilyCompleted;

        public event System.EventHandler<GetSubGroupMasterCompletedEventArgs> GetSubGroupMasterCompleted;

        public event System.EventHandler<SetSubGroupMasterCompletedEventArgs> SetSubGroupMasterCompleted;

        public event System.EventHandler<getSubGroupMasterSearchCompletedEventArgs> getSubGroupMasterSearchCompleted;

        public event System.EventHandler<GetAnalystMasterCompletedEventArgs> GetAnalystMasterCompleted;

        public event System.EventHandler<SetAnalystMasterCompletedEventArgs> SetAnalystMasterCompleted;

        public event System.EventHandler<GetScripAnalystMasterCompletedEventArgs> GetScripAnalystMasterCompleted;

        public event System.EventHandler<SetScripAnalystCompletedEventArgs> SetScripAnalystCompleted;

        public event System.EventHandler<GetQueryFIICheckGet_DetailsCompletedEventArgs> GetQueryFIICheckGet_DetailsCompleted;

        public event System.EventHandler<GetQueryFIIConfMasterViewCompletedEventArgs> GetQueryFIIConfMasterViewCompleted;

        public event System.EventHandler<GetQueryFIIConfMasterUpdateCompletedEventArgs> GetQueryFIIConfMasterUpdateCompleted;

        public event System.EventHandler<SearchQueryFIIConfMasterCompletedEventArgs> SearchQueryFIIConfMasterCompleted;

        public event System.EventHandler<GetZoneDetailsCompletedEventArgs> GetZoneDetailsCompleted;

        public event System.EventHandler<GetZonalCompletedEventArgs> GetZonalCompleted;

        public event System.EventHandler<GetIntroducerMasterCompletedEventArgs> GetIntroducerMasterCompleted;

        public event System.EventHandler<SetIntroducerMasterCompletedEventArgs> SetIntroducerMasterCompleted;

        public event System.EventHandler<GetTeamLeaderMasterCompletedEventArgs> GetTeamLeaderMasterCompleted;

        public event System.EventHandler<SetTeamLeaderMasterCompletedEventArgs> SetTeamLeaderMasterCompleted;

        public event System.EventHandler<GetReferenceMasterCompletedEventArgs> GetReferenceMasterCompleted;

        public event System.EventHandler<GenerateRefStateListCompletedEventArgs> GenerateRefStateListCompleted;

        /// <summary>
        /// The reference events above cover the read, list-generation and write steps.
        /// </summary>
        public event System.EventHandler<SetReferenceMasterCompletedEventArgs> SetReferenceMasterCompleted;
    }
}
