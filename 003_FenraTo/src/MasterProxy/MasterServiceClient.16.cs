namespace FenraTo.MasterProxy {
    using System;

    /// <summary>
    /// ClientBase`1 için işlemeyi destekleyen İstemci sınıfı.
    /// </summary>
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {

        /// <summary>
        /// GetSetupAccountsMasterCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetSetupAccountsMasterCompletedEventArgs> GetSetupAccountsMasterCompleted {
            // Subscribing never takes a lock. The handler list is published by an atomic
            // compare-and-swap that is retried until no other thread has replaced the list in
            // between. Subscribers on any thread therefore never lose each other's handlers.
            add {
                // This is a plain read of the current list, which may be null when nobody is
                // subscribed. It is only the first guess; the compare-and-swap below decides
                // whether the guess was still current.
                System.EventHandler<GetSetupAccountsMasterCompletedEventArgs> inValue = this.achj;
                System.EventHandler<GetSetupAccountsMasterCompletedEventArgs> comparand = inValue;
                do {
                    // Each pass records which list the new value is built from. The swap may then
                    // succeed only if the field still holds exactly that instance.
                    comparand = inValue;
                    // Delegate.Combine builds a new delegate and leaves the old list untouched. A
                    // caller already invoking the old list sees a stable snapshot. CompareExchange
                    // returns whatever the field held before the call. If that equals comparand,
                    // the new list was stored and the loop ends. Otherwise another thread changed
                    // the field, and the loop rebuilds from the returned list. Combining with a
                    // null value leaves the list as it was. Adding the same handler twice means it
                    // runs twice.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achj, ((System.EventHandler<GetSetupAccountsMasterCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Unsubscribing uses the same retry loop as subscribing, so a concurrent add and
            // remove cannot overwrite one another.
            remove {
                System.EventHandler<GetSetupAccountsMasterCompletedEventArgs> inValue = this.achj;
                System.EventHandler<GetSetupAccountsMasterCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Delegate.Remove takes out the last occurrence of the handler. If the handler
                    // is not in the list, the list comes back unchanged and the swap still
                    // succeeds. Removing the only handler leaves null in the field, so raising
                    // code must check for null before invoking.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achj, ((System.EventHandler<GetSetupAccountsMasterCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetDosSetupAccountsMasterCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDosSetupAccountsMasterCompletedEventArgs> GetDosSetupAccountsMasterCompleted {
            // This uses the same lock-free pattern as GetSetupAccountsMasterCompleted. A swap that
            // another thread wins is retried on the list that thread stored.
            add {
                System.EventHandler<GetDosSetupAccountsMasterCompletedEventArgs> inValue = this.achk;
                System.EventHandler<GetDosSetupAccountsMasterCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The swap succeeds only while the field still holds comparand. The return
                    // value is the list actually present, and it feeds the next attempt.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achk, ((System.EventHandler<GetDosSetupAccountsMasterCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Removal is retried the same way. Removing a handler that was never added changes
            // nothing.
            remove {
                System.EventHandler<GetDosSetupAccountsMasterCompletedEventArgs> inValue = this.achk;
                System.EventHandler<GetDosSetupAccountsMasterCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // When the last handler is removed, null is stored here.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achk, ((System.EventHandler<GetDosSetupAccountsMasterCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetSetupAccountsDetailsCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetSetupAccountsDetailsCompletedEventArgs> GetSetupAccountsDetailsCompleted {
            // Subscriptions can arrive from any thread. The compare-and-swap loop below keeps
            // every concurrent addition.
            add {
                System.EventHandler<GetSetupAccountsDetailsCompletedEventArgs> inValue = this.achl;
                System.EventHandler<GetSetupAccountsDetailsCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Combine returns a new list instance, so a raise already in progress still
                    // runs the handlers it started with.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achl, ((System.EventHandler<GetSetupAccountsDetailsCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Unsubscribe is also lock-free. A concurrent change makes the loop start again from
            // the newer list.
            remove {
                System.EventHandler<GetSetupAccountsDetailsCompletedEventArgs> inValue = this.achl;
                System.EventHandler<GetSetupAccountsDetailsCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // If the handler was added more than once, only its last occurrence is removed
                    // per call.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achl, ((System.EventHandler<GetSetupAccountsDetailsCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// SearchSetupAccountMasterCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<SearchSetupAccountMasterCompletedEventArgs> SearchSetupAccountMasterCompleted {
            // This uses the same retry-until-unchanged subscription as the events above.
            add {
                System.EventHandler<SearchSetupAccountMasterCompletedEventArgs> inValue = this.achm;
                System.EventHandler<SearchSetupAccountMasterCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The loop ends only when the returned value is the same instance as
                    // comparand, which means this thread's list was stored.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achm, ((System.EventHandler<SearchSetupAccountMasterCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Removal uses the same retry pattern.
            remove {
                System.EventHandler<SearchSetupAccountMasterCompletedEventArgs> inValue = this.achm;
                System.EventHandler<SearchSetupAccountMasterCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The field becomes null once no handlers remain.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achm, ((System.EventHandler<SearchSetupAccountMasterCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetSetupAccountMasterUpdateCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetSetupAccountMasterUpdateCompletedEventArgs> GetSetupAccountMasterUpdateCompleted {
            // Add is atomic with respect to other adds and removes on this event.
            add {
                System.EventHandler<GetSetupAccountMasterUpdateCompletedEventArgs> inValue = this.achn;
                System.EventHandler<GetSetupAccountMasterUpdateCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // A lost race makes the loop repeat with the list the other thread stored. The
                    // loop never stores a list built from a stale read.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achn, ((System.EventHandler<GetSetupAccountMasterUpdateCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Remove is atomic with respect to other adds and removes on this event.
            remove {
                System.EventHandler<GetSetupAccountMasterUpdateCompletedEventArgs> inValue = this.achn;
                System.EventHandler<GetSetupAccountMasterUpdateCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Removing an absent handler stores the same instance back, and the loop exits
                    // after one pass.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achn, ((System.EventHandler<GetSetupAccountMasterUpdateCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetCashCompanyMasterViewCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetCashCompanyMasterViewCompletedEventArgs> GetCashCompanyMasterViewCompleted {
            // This uses the same lock-free subscription scheme as the other completion events.
            add {
                System.EventHandler<GetCashCompanyMasterViewCompletedEventArgs> inValue = this.acho;
                System.EventHandler<GetCashCompanyMasterViewCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The new list is stored only if nobody replaced the field since comparand was
                    // taken.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acho, ((System.EventHandler<GetCashCompanyMasterViewCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Unsubscribe is retried under contention in the same way.
            remove {
                System.EventHandler<GetCashCompanyMasterViewCompletedEventArgs> inValue = this.acho;
                System.EventHandler<GetCashCompanyMasterViewCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Removing the final handler leaves the field null.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acho, ((System.EventHandler<GetCashCompanyMasterViewCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetCashCompanyMasterDetailsCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs> GetCashCompanyMasterDetailsCompleted {
            // Concurrent subscribers are merged through the compare-and-swap loop, and none is
            // dropped.
            add {
                System.EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs> inValue = this.achp;
                System.EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Combine leaves comparand unchanged, so a failed attempt has no side effects
                    // and can safely be retried.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achp, ((System.EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Removal follows the same lock-free loop.
            remove {
                System.EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs> inValue = this.achp;
                System.EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Delegate.Remove removes the last matching entry only.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achp, ((System.EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetDosCashCompanyMasterCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDosCashCompanyMasterCompletedEventArgs> GetDosCashCompanyMasterCompleted {
            // This uses the same retry-based atomic subscription.
            add {
                System.EventHandler<GetDosCashCompanyMasterCompletedEventArgs> inValue = this.achq;
                System.EventHandler<GetDosCashCompanyMasterCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The value returned by the swap is the previous field value. A mismatch with
                    // comparand triggers another pass.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achq, ((System.EventHandler<GetDosCashCompanyMasterCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Unsubscribe is retried in the same way.
            remove {
                System.EventHandler<GetDosCashCompanyMasterCompletedEventArgs> inValue = this.achq;
                System.EventHandler<GetDosCashCompanyMasterCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // A null result here means there are no remaining handlers.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achq, ((System.EventHandler<GetDosCashCompanyMasterCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// SearchCashCompanyMasterCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<SearchCashCompanyMasterCompletedEventArgs> SearchCashCompanyMasterCompleted {
            // This follows the same pattern: the handler list is replaced as a whole, never
            // modified in place.
            add {
                System.EventHandler<SearchCashCompanyMasterCompletedEventArgs> inValue = this.achr;
                System.EventHandler<SearchCashCompanyMasterCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The loop ends once the field held comparand at the moment of the swap.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achr, ((System.EventHandler<SearchCashCompanyMasterCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Removal uses the same compare-and-swap loop.
            remove {
                System.EventHandler<SearchCashCompanyMasterCompletedEventArgs> inValue = this.achr;
                System.EventHandler<SearchCashCompanyMasterCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // An unknown handler leaves the list unchanged.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achr, ((System.EventHandler<SearchCashCompanyMasterCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetCashCompanyMasterUpdateCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs> GetCashCompanyMasterUpdateCompleted {
            // Adding is lock-free and safe from any thread in the same way as the other events.
            add {
                System.EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs> inValue = this.achs;
                System.EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // A failed swap restarts from the list another thread stored, so that thread's
                    // change is kept.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achs, ((System.EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Removal is retried under contention in the same way.
            remove {
                System.EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs> inValue = this.achs;
                System.EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The field becomes null after the last handler is removed.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achs, ((System.EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetNormalBrokerageViewCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetNormalBrokerageViewCompletedEventArgs> GetNormalBrokerageViewCompleted {
            // This uses the same atomic subscription loop as the rest of this client.
            add {
                System.EventHandler<GetNormalBrokerageViewCompletedEventArgs> inValue = this.acht;
                System.EventHandler<GetNormalBrokerageViewCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Combine makes a new delegate, so a raise running on another thread is not
                    // affected.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acht, ((System.EventHandler<GetNormalBrokerageViewCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Unsubscribe follows the same loop.
            remove {
                System.EventHandler<GetNormalBrokerageViewCompletedEventArgs> inValue = this.acht;
                System.EventHandler<GetNormalBrokerageViewCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // A handler added twice needs two removals before it stops running.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acht, ((System.EventHandler<GetNormalBrokerageViewCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetNormalBrokerageUpdateCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetNormalBrokerageUpdateCompletedEventArgs> GetNormalBrokerageUpdateCompleted {
            // This is another instance of the retry-until-unchanged subscription.
            add {
                System.EventHandler<GetNormalBrokerageUpdateCompletedEventArgs> inValue = this.achu;
                System.EventHandler<GetNormalBrokerageUpdateCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The swap stores the combined list only if the field still matches comparand.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achu, ((System.EventHandler<GetNormalBrokerageUpdateCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Removal uses the same lock-free loop.
            remove {
                System.EventHandler<GetNormalBrokerageUpdateCompletedEventArgs> inValue = this.achu;
                System.EventHandler<GetNormalBrokerageUpdateCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Removing the only handler stores null.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achu, ((System.EventHandler<GetNormalBrokerageUpdateCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetNormalBrokerageBrowseCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetNormalBrokerageBrowseCompletedEventArgs> GetNormalBrokerageBrowseCompleted {
            // Subscriptions from several threads are merged without a lock.
            add {
                System.EventHandler<GetNormalBrokerageBrowseCompletedEventArgs> inValue = this.achv;
                System.EventHandler<GetNormalBrokerageBrowseCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // A mismatch between the returned value and comparand means another thread won
                    // the race, so this pass is repeated.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achv, ((System.EventHandler<GetNormalBrokerageBrowseCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Unsubscribe is retried in the same way.
            remove {
                System.EventHandler<GetNormalBrokerageBrowseCompletedEventArgs> inValue = this.achv;
                System.EventHandler<GetNormalBrokerageBrowseCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // If the handler is not found, the same list is stored back unchanged.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achv, ((System.EventHandler<GetNormalBrokerageBrowseCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetDosNormalBrokerageCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDosNormalBrokerageCompletedEventArgs> GetDosNormalBrokerageCompleted {
            // This uses the same compare-and-swap subscription pattern.
            add {
                System.EventHandler<GetDosNormalBrokerageCompletedEventArgs> inValue = this.achw;
                System.EventHandler<GetDosNormalBrokerageCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The loop ends only after this thread's combined list is the one stored.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achw, ((System.EventHandler<GetDosNormalBrokerageCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Removal is atomic with respect to concurrent adds.
            remove {
                System.EventHandler<GetDosNormalBrokerageCompletedEventArgs> inValue = this.achw;
                System.EventHandler<GetDosNormalBrokerageCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // When no handlers remain, the field becomes null.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achw, ((System.EventHandler<GetDosNormalBrokerageCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetDeliveryBrokerageViewCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDeliveryBrokerageViewCompletedEventArgs> GetDeliveryBrokerageViewCompleted {
            // This uses the same lock-free add.
            add {
                System.EventHandler<GetDeliveryBrokerageViewCompletedEventArgs> inValue = this.achx;
                System.EventHandler<GetDeliveryBrokerageViewCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The previous list stays intact for any caller already invoking it.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achx, ((System.EventHandler<GetDeliveryBrokerageViewCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // The same lock-free remove is used here.
            remove {
                System.EventHandler<GetDeliveryBrokerageViewCompletedEventArgs> inValue = this.achx;
                System.EventHandler<GetDeliveryBrokerageViewCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Only the last occurrence of a duplicated handler is taken out.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achx, ((System.EventHandler<GetDeliveryBrokerageViewCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetDeliveryBrokerageBrowseCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDeliveryBrokerageBrowseCompletedEventArgs> GetDeliveryBrokerageBrowseCompleted {
            // This follows the retry-based subscription used for every event in this class.
            add {
                System.EventHandler<GetDeliveryBrokerageBrowseCompletedEventArgs> inValue = this.achy;
                System.EventHandler<GetDeliveryBrokerageBrowseCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The swap succeeds only while the field still equals comparand.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achy, ((System.EventHandler<GetDeliveryBrokerageBrowseCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Removal uses the same loop.
            remove {
                System.EventHandler<GetDeliveryBrokerageBrowseCompletedEventArgs> inValue = this.achy;
                System.EventHandler<GetDeliveryBrokerageBrowseCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The result may be null when the final handler is removed.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achy, ((System.EventHandler<GetDeliveryBrokerageBrowseCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetDeliveryBrokerageUpdateCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs> GetDeliveryBrokerageUpdateCompleted {
            // Concurrent adds cannot overwrite one another, because each one is retried on the
            // latest list.
            add {
                System.EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs> inValue = this.achz;
                System.EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Combining with null leaves the stored list as it was.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achz, ((System.EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Unsubscribe uses the same atomic loop.
            remove {
                System.EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs> inValue = this.achz;
                System.EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // An absent handler leaves the list unchanged.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.achz, ((System.EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetDosDeliveryBrokerageCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDosDeliveryBrokerageCompletedEventArgs> GetDosDeliveryBrokerageCompleted {
            // This uses the same compare-and-swap subscription.
            add {
                System.EventHandler<GetDosDeliveryBrokerageCompletedEventArgs> inValue = this.acia;
                System.EventHandler<GetDosDeliveryBrokerageCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // A lost race is detected by reference comparison and retried.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acia, ((System.EventHandler<GetDosDeliveryBrokerageCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Removal is retried in the same way.
            remove {
                System.EventHandler<GetDosDeliveryBrokerageCompletedEventArgs> inValue = this.acia;
                System.EventHandler<GetDosDeliveryBrokerageCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The field is null once the list is empty.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acia, ((System.EventHandler<GetDosDeliveryBrokerageCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetTerminalBrokerageViewCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetTerminalBrokerageViewCompletedEventArgs> GetTerminalBrokerageViewCompleted {
            // This uses the same lock-free add.
            add {
                System.EventHandler<GetTerminalBrokerageViewCompletedEventArgs> inValue = this.acib;
                System.EventHandler<GetTerminalBrokerageViewCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The new list is published only if no other thread replaced the field first.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acib, ((System.EventHandler<GetTerminalBrokerageViewCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // The same lock-free remove is used here.
            remove {
                System.EventHandler<GetTerminalBrokerageViewCompletedEventArgs> inValue = this.acib;
                System.EventHandler<GetTerminalBrokerageViewCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Only the last matching entry is removed per call.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acib, ((System.EventHandler<GetTerminalBrokerageViewCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetTerminalBrokerageBrowseCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetTerminalBrokerageBrowseCompletedEventArgs> GetTerminalBrokerageBrowseCompleted {
            // This uses the same retry-until-unchanged pattern.
            add {
                System.EventHandler<GetTerminalBrokerageBrowseCompletedEventArgs> inValue = this.acic;
                System.EventHandler<GetTerminalBrokerageBrowseCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // The loop ends when the returned previous value equals comparand.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acic, ((System.EventHandler<GetTerminalBrokerageBrowseCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Unsubscribe follows the same loop.
            remove {
                System.EventHandler<GetTerminalBrokerageBrowseCompletedEventArgs> inValue = this.acic;
                System.EventHandler<GetTerminalBrokerageBrowseCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Removing the only handler leaves null.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acic, ((System.EventHandler<GetTerminalBrokerageBrowseCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }

        /// <summary>
        /// GetTerminalBrokerageUpdateCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs> GetTerminalBrokerageUpdateCompleted {
            // This uses the same atomic subscription as every other completion event here.
            add {
                System.EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs> inValue = this.acid;
                System.EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // Combine never alters comparand, so a retry after a lost race simply starts
                    // over.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acid, ((System.EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs>)(System.Delegate.Combine(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
            // Removal uses the same lock-free loop.
            remove {
                System.EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs> inValue = this.acid;
                System.EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs> comparand = inValue;
                do {
                    comparand = inValue;
                    // An absent handler leaves the list as it was, and a removed last handler
                    // leaves null.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.acid, ((System.EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs>)(System.Delegate.Remove(comparand, value))), comparand);
                }
                while ((object.ReferenceEquals(inValue, comparand) == false));
            }
        }
    }
}
