namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// Lock-free subscribe shared by every completion event below, applying the same
        /// compare-and-swap pattern as a compiler-generated field-like event.
        /// </summary>
        private static void CombineCompletedHandler<TArgs>(ref System.EventHandler<TArgs> handler, System.EventHandler<TArgs> value) {
            System.EventHandler<TArgs> current = handler;
            System.EventHandler<TArgs> previous;
            do {
                previous = current;
                // Delegate.Combine never mutates its inputs; it returns a new invocation list, so
                // publishing that list only via CompareExchange keeps concurrent adders from
                // losing each other's subscriptions.
                System.EventHandler<TArgs> combined = (System.EventHandler<TArgs>)System.Delegate.Combine(previous, value);
                // The swap succeeds only if the field still holds the delegate this pass combined
                // from; otherwise another thread changed it, and the loop retries with the value
                // CompareExchange returned.
                current = System.Threading.Interlocked.CompareExchange(ref handler, combined, previous);
            } while (current != previous);
        }

        /// <summary>
        /// Lock-free unsubscribe; when a handler was added more than once, each call takes off only
        /// its last occurrence.
        /// </summary>
        private static void RemoveCompletedHandler<TArgs>(ref System.EventHandler<TArgs> handler, System.EventHandler<TArgs> value) {
            System.EventHandler<TArgs> current = handler;
            System.EventHandler<TArgs> previous;
            do {
                previous = current;
                // Removing a handler that was never added, or passing null, leaves the list
                // unchanged; removing the last one yields null, and raisers have to test for that.
                System.EventHandler<TArgs> remaining = (System.EventHandler<TArgs>)System.Delegate.Remove(previous, value);
                // Same retry rule as the add path: a concurrent add or remove between the read and
                // the swap forces another pass, so neither change is lost.
                current = System.Threading.Interlocked.CompareExchange(ref handler, remaining, previous);
            } while (current != previous);
        }

        /// <summary>
        /// Each event keeps its own private backing field, so subscribers to one operation are
        /// never called when another operation finishes.
        /// </summary>
        public event System.EventHandler<SetCourierMasterCompletedEventArgs> SetCourierMasterCompleted {
            // Adding the same handler twice makes it run twice per completion.
            add { CombineCompletedHandler(ref acjt, value); }
            remove { RemoveCompletedHandler(ref acjt, value); }
        }

        public event System.EventHandler<GetSubfamilyCompletedEventArgs> GetSubfamilyCompleted {
            add { CombineCompletedHandler(ref acju, value); }
            remove { RemoveCompletedHandler(ref acju, value); }
        }

        public event System.EventHandler<GetSubGroupMasterCompletedEventArgs> GetSubGroupMasterCompleted {
            add { CombineCompletedHandler(ref acjv, value); }
            remove { RemoveCompletedHandler(ref acjv, value); }
        }

        public event System.EventHandler<SetSubGroupMasterCompletedEventArgs> SetSubGroupMasterCompleted {
            add { CombineCompletedHandler(ref acjw, value); }
            remove { RemoveCompletedHandler(ref acjw, value); }
        }

        /// <summary>
        /// The lower-case event name is kept as it stands; renaming it would break every screen
        /// that subscribes by this name.
        /// </summary>
        public event System.EventHandler<getSubGroupMasterSearchCompletedEventArgs> getSubGroupMasterSearchCompleted {
            add { CombineCompletedHandler(ref acjx, value); }
            remove { RemoveCompletedHandler(ref acjx, value); }
        }

        public event System.EventHandler<GetAnalystMasterCompletedEventArgs> GetAnalystMasterCompleted {
            add { CombineCompletedHandler(ref acjy, value); }
            remove { RemoveCompletedHandler(ref acjy, value); }
        }

        public event System.EventHandler<SetAnalystMasterCompletedEventArgs> SetAnalystMasterCompleted {
            add { CombineCompletedHandler(ref acjz, value); }
            remove { RemoveCompletedHandler(ref acjz, value); }
        }

        public event System.EventHandler<GetScripAnalystMasterCompletedEventArgs> GetScripAnalystMasterCompleted {
            add { CombineCompletedHandler(ref acka, value); }
            remove { RemoveCompletedHandler(ref acka, value); }
        }

        public event System.EventHandler<SetScripAnalystCompletedEventArgs> SetScripAnalystCompleted {
            add { CombineCompletedHandler(ref ackb, value); }
            remove { RemoveCompletedHandler(ref ackb, value); }
        }

        /// <summary>
        /// The three query events below each keep a separate field, so a screen waiting on details
        /// is not told when a view or update call completes.
        /// </summary>
        public event System.EventHandler<GetQueryFIICheckGet_DetailsCompletedEventArgs> GetQueryFIICheckGet_DetailsCompleted {
            add { CombineCompletedHandler(ref ackc, value); }
            remove { RemoveCompletedHandler(ref ackc, value); }
        }

        public event System.EventHandler<GetQueryFIIConfMasterViewCompletedEventArgs> GetQueryFIIConfMasterViewCompleted {
            add { CombineCompletedHandler(ref ackd, value); }
            remove { RemoveCompletedHandler(ref ackd, value); }
        }

        public event System.EventHandler<GetQueryFIIConfMasterUpdateCompletedEventArgs> GetQueryFIIConfMasterUpdateCompleted {
            add { CombineCompletedHandler(ref acke, value); }
            remove { RemoveCompletedHandler(ref acke, value); }
        }

        public event System.EventHandler<SearchQueryFIIConfMasterCompletedEventArgs> SearchQueryFIIConfMasterCompleted {
            add { CombineCompletedHandler(ref ackf, value); }
            remove { RemoveCompletedHandler(ref ackf, value); }
        }

        public event System.EventHandler<GetZoneDetailsCompletedEventArgs> GetZoneDetailsCompleted {
            add { CombineCompletedHandler(ref ackg, value); }
            remove { RemoveCompletedHandler(ref ackg, value); }
        }

        public event System.EventHandler<GetZonalCompletedEventArgs> GetZonalCompleted {
            add { CombineCompletedHandler(ref ackh, value); }
            remove { RemoveCompletedHandler(ref ackh, value); }
        }

        public event System.EventHandler<GetIntroducerMasterCompletedEventArgs> GetIntroducerMasterCompleted {
            add { CombineCompletedHandler(ref acki, value); }
            remove { RemoveCompletedHandler(ref acki, value); }
        }

        public event System.EventHandler<SetIntroducerMasterCompletedEventArgs> SetIntroducerMasterCompleted {
            add { CombineCompletedHandler(ref ackj, value); }
            remove { RemoveCompletedHandler(ref ackj, value); }
        }

        public event System.EventHandler<GetTeamLeaderMasterCompletedEventArgs> GetTeamLeaderMasterCompleted {
            add { CombineCompletedHandler(ref ackk, value); }
            remove { RemoveCompletedHandler(ref ackk, value); }
        }

        public event System.EventHandler<SetTeamLeaderMasterCompletedEventArgs> SetTeamLeaderMasterCompleted {
            add { CombineCompletedHandler(ref ackl, value); }
            remove { RemoveCompletedHandler(ref ackl, value); }
        }

        public event System.EventHandler<GetReferenceMasterCompletedEventArgs> GetReferenceMasterCompleted {
            add { CombineCompletedHandler(ref ackm, value); }
            remove { RemoveCompletedHandler(ref ackm, value); }
        }

        public event System.EventHandler<GenerateRefStateListCompletedEventArgs> GenerateRefStateListCompleted {
            add { CombineCompletedHandler(ref ackn, value); }
            remove { RemoveCompletedHandler(ref ackn, value); }
        }

        public event System.EventHandler<SetReferenceMasterCompletedEventArgs> SetReferenceMasterCompleted {
            add { CombineCompletedHandler(ref acko, value); }
            remove { RemoveCompletedHandler(ref acko, value); }
        }
    }
}
