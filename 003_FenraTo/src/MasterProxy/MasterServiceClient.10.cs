namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        /// <remarks/>
        public event System.EventHandler<SetPaymentDeterminationCompletedEventArgs> SetPaymentDeterminationCompleted {
            add {
                System.EventHandler<SetPaymentDeterminationCompletedEventArgs> SetPaymentDeterminationCompleted2;
                // Subscribing uses a lock-free compare-and-swap loop instead of a lock. The field
                // starts out null when nobody is subscribed, and Combine treats null as an empty
                // list, so the first subscriber needs no special case.
                System.EventHandler<SetPaymentDeterminationCompletedEventArgs> SetPaymentDeterminationCompleted3 = this.acch;
                do {
                    // The snapshot is refreshed from the value CompareExchange returned, not by
                    // reading the field again. This keeps each retry comparing against a value the
                    // field really held.
                    SetPaymentDeterminationCompleted2 = SetPaymentDeterminationCompleted3;
                    // Delegate lists are immutable, so Combine builds a new invocation list with
                    // the handler appended at the end and leaves the snapshot untouched. That is
                    // why a failed exchange can be retried safely: nothing shared was modified. A
                    // null handler gives back the snapshot itself, so the exchange stores the same
                    // list and the loop ends after one pass.
                    System.EventHandler<SetPaymentDeterminationCompletedEventArgs> SetPaymentDeterminationCompleted4 = ((System.EventHandler<SetPaymentDeterminationCompletedEventArgs>)(System.Delegate.Combine(SetPaymentDeterminationCompleted2, value)));
                    // CompareExchange stores the new list only if the field still holds the
                    // snapshot taken for this pass, and it returns whatever the field held at that
                    // moment. If another thread subscribed or unsubscribed in between, the
                    // returned value differs from the snapshot and the loop retries with that
                    // fresher list, so no concurrent change is lost.
                    SetPaymentDeterminationCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetPaymentDeterminationCompletedEventArgs>>(ref this.acch, SetPaymentDeterminationCompleted4, SetPaymentDeterminationCompleted2);
                }
                    while (((object)SetPaymentDeterminationCompleted3 != (object)SetPaymentDeterminationCompleted2));
            }
            remove {
                System.EventHandler<SetPaymentDeterminationCompletedEventArgs> SetPaymentDeterminationCompleted2;
                // Unsubscribing mirrors the add loop. When the last handler is removed, the field
                // goes back to null, so raising code must check for null before invoking.
                System.EventHandler<SetPaymentDeterminationCompletedEventArgs> SetPaymentDeterminationCompleted3 = this.acch;
                do {
                    // The snapshot is refreshed from the value CompareExchange returned, so each
                    // retry works on a list the field actually held.
                    SetPaymentDeterminationCompleted2 = SetPaymentDeterminationCompleted3;
                    // Remove takes out the last occurrence of the handler in the invocation list.
                    // If the same handler was added twice, one unsubscribe leaves one copy behind.
                    // A handler that is not in the list, or is null, gives back the snapshot
                    // unchanged, so unsubscribing something never added costs one pass and throws
                    // nothing.
                    System.EventHandler<SetPaymentDeterminationCompletedEventArgs> SetPaymentDeterminationCompleted4 = ((System.EventHandler<SetPaymentDeterminationCompletedEventArgs>)(System.Delegate.Remove(SetPaymentDeterminationCompleted2, value)));
                    // The exchange only succeeds against the exact snapshot this pass started
                    // from. A lost race is retried against the current list, so a concurrent
                    // subscribe is kept and the removal is applied on top of it.
                    SetPaymentDeterminationCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetPaymentDeterminationCompletedEventArgs>>(ref this.acch, SetPaymentDeterminationCompleted4, SetPaymentDeterminationCompleted2);
                }
                    while (((object)SetPaymentDeterminationCompleted3 != (object)SetPaymentDeterminationCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getPaymentDosFileCompletedEventArgs> getPaymentDosFileCompleted {
            add {
                System.EventHandler<getPaymentDosFileCompletedEventArgs> getPaymentDosFileCompleted2;
                // Same lock-free subscribe loop as above. The field stays null until the first
                // handler is added, and a null handler leaves the list unchanged.
                System.EventHandler<getPaymentDosFileCompletedEventArgs> getPaymentDosFileCompleted3 = this.acci;
                do {
                    getPaymentDosFileCompleted2 = getPaymentDosFileCompleted3;
                    System.EventHandler<getPaymentDosFileCompletedEventArgs> getPaymentDosFileCompleted4 = ((System.EventHandler<getPaymentDosFileCompletedEventArgs>)(System.Delegate.Combine(getPaymentDosFileCompleted2, value)));
                    // The new list is stored only if no other thread changed the field since the
                    // snapshot. Otherwise the loop retries with the returned value.
                    getPaymentDosFileCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getPaymentDosFileCompletedEventArgs>>(ref this.acci, getPaymentDosFileCompleted4, getPaymentDosFileCompleted2);
                }
                    while (((object)getPaymentDosFileCompleted3 != (object)getPaymentDosFileCompleted2));
            }
            remove {
                System.EventHandler<getPaymentDosFileCompletedEventArgs> getPaymentDosFileCompleted2;
                // Only the last matching handler is removed. Removing an absent handler is a
                // no-op, and removing the only handler resets the field to null.
                System.EventHandler<getPaymentDosFileCompletedEventArgs> getPaymentDosFileCompleted3 = this.acci;
                do {
                    getPaymentDosFileCompleted2 = getPaymentDosFileCompleted3;
                    System.EventHandler<getPaymentDosFileCompletedEventArgs> getPaymentDosFileCompleted4 = ((System.EventHandler<getPaymentDosFileCompletedEventArgs>)(System.Delegate.Remove(getPaymentDosFileCompleted2, value)));
                    // A lost race means another subscribe or unsubscribe landed first, so the
                    // removal is recomputed from the current list.
                    getPaymentDosFileCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getPaymentDosFileCompletedEventArgs>>(ref this.acci, getPaymentDosFileCompleted4, getPaymentDosFileCompleted2);
                }
                    while (((object)getPaymentDosFileCompleted3 != (object)getPaymentDosFileCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getPaymentSearchCompletedEventArgs> getPaymentSearchCompleted {
            add {
                System.EventHandler<getPaymentSearchCompletedEventArgs> getPaymentSearchCompleted2;
                // Lock-free subscribe. Handlers fire in the order they were added because Combine
                // always appends.
                System.EventHandler<getPaymentSearchCompletedEventArgs> getPaymentSearchCompleted3 = this.accj;
                do {
                    getPaymentSearchCompleted2 = getPaymentSearchCompleted3;
                    System.EventHandler<getPaymentSearchCompletedEventArgs> getPaymentSearchCompleted4 = ((System.EventHandler<getPaymentSearchCompletedEventArgs>)(System.Delegate.Combine(getPaymentSearchCompleted2, value)));
                    // The exchange fails and the loop repeats whenever the field no longer holds
                    // the snapshot, so concurrent subscribers are never dropped.
                    getPaymentSearchCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getPaymentSearchCompletedEventArgs>>(ref this.accj, getPaymentSearchCompleted4, getPaymentSearchCompleted2);
                }
                    while (((object)getPaymentSearchCompleted3 != (object)getPaymentSearchCompleted2));
            }
            remove {
                System.EventHandler<getPaymentSearchCompletedEventArgs> getPaymentSearchCompleted2;
                // Unsubscribing drops the last matching handler, so duplicates must be removed
                // once per add.
                System.EventHandler<getPaymentSearchCompletedEventArgs> getPaymentSearchCompleted3 = this.accj;
                do {
                    getPaymentSearchCompleted2 = getPaymentSearchCompleted3;
                    System.EventHandler<getPaymentSearchCompletedEventArgs> getPaymentSearchCompleted4 = ((System.EventHandler<getPaymentSearchCompletedEventArgs>)(System.Delegate.Remove(getPaymentSearchCompleted2, value)));
                    // The loop ends only when the removal was applied to the list actually held at
                    // the moment of the swap.
                    getPaymentSearchCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getPaymentSearchCompletedEventArgs>>(ref this.accj, getPaymentSearchCompleted4, getPaymentSearchCompleted2);
                }
                    while (((object)getPaymentSearchCompleted3 != (object)getPaymentSearchCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetInvestorGroupCompletedEventArgs> GetInvestorGroupCompleted {
            add {
                System.EventHandler<GetInvestorGroupCompletedEventArgs> GetInvestorGroupCompleted2;
                // Same compare-and-swap subscribe as the other events. A null field means no
                // subscribers.
                System.EventHandler<GetInvestorGroupCompletedEventArgs> GetInvestorGroupCompleted3 = this.acck;
                do {
                    GetInvestorGroupCompleted2 = GetInvestorGroupCompleted3;
                    System.EventHandler<GetInvestorGroupCompletedEventArgs> GetInvestorGroupCompleted4 = ((System.EventHandler<GetInvestorGroupCompletedEventArgs>)(System.Delegate.Combine(GetInvestorGroupCompleted2, value)));
                    // The swap succeeds only against an unchanged field. A concurrent change
                    // triggers another pass with the new list.
                    GetInvestorGroupCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetInvestorGroupCompletedEventArgs>>(ref this.acck, GetInvestorGroupCompleted4, GetInvestorGroupCompleted2);
                }
                    while (((object)GetInvestorGroupCompleted3 != (object)GetInvestorGroupCompleted2));
            }
            remove {
                System.EventHandler<GetInvestorGroupCompletedEventArgs> GetInvestorGroupCompleted2;
                // Removal leaves any other copies of a duplicated handler in place, and an unknown
                // handler changes nothing.
                System.EventHandler<GetInvestorGroupCompletedEventArgs> GetInvestorGroupCompleted3 = this.acck;
                do {
                    GetInvestorGroupCompleted2 = GetInvestorGroupCompleted3;
                    System.EventHandler<GetInvestorGroupCompletedEventArgs> GetInvestorGroupCompleted4 = ((System.EventHandler<GetInvestorGroupCompletedEventArgs>)(System.Delegate.Remove(GetInvestorGroupCompleted2, value)));
                    // The retry keeps handlers that other threads added while this removal was
                    // being computed.
                    GetInvestorGroupCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetInvestorGroupCompletedEventArgs>>(ref this.acck, GetInvestorGroupCompleted4, GetInvestorGroupCompleted2);
                }
                    while (((object)GetInvestorGroupCompleted3 != (object)GetInvestorGroupCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompleted {
            add {
                System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompleted2;
                // Lock-free subscribe. Adding null does not change the stored list.
                System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompleted3 = this.accl;
                do {
                    getInvestorDosFileCompleted2 = getInvestorDosFileCompleted3;
                    System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompleted4 = ((System.EventHandler<getInvestorDosFileCompletedEventArgs>)(System.Delegate.Combine(getInvestorDosFileCompleted2, value)));
                    // The loop repeats until the combined list was built from the value that was
                    // really replaced.
                    getInvestorDosFileCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getInvestorDosFileCompletedEventArgs>>(ref this.accl, getInvestorDosFileCompleted4, getInvestorDosFileCompleted2);
                }
                    while (((object)getInvestorDosFileCompleted3 != (object)getInvestorDosFileCompleted2));
            }
            remove {
                System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompleted2;
                // Removing the sole handler sets the field back to null.
                System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompleted3 = this.accl;
                do {
                    getInvestorDosFileCompleted2 = getInvestorDosFileCompleted3;
                    System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompleted4 = ((System.EventHandler<getInvestorDosFileCompletedEventArgs>)(System.Delegate.Remove(getInvestorDosFileCompleted2, value)));
                    // The list is recomputed from the current field whenever another thread got
                    // there first.
                    getInvestorDosFileCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getInvestorDosFileCompletedEventArgs>>(ref this.accl, getInvestorDosFileCompleted4, getInvestorDosFileCompleted2);
                }
                    while (((object)getInvestorDosFileCompleted3 != (object)getInvestorDosFileCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<SetInvestorGroupCompletedEventArgs> SetInvestorGroupCompleted {
            add {
                System.EventHandler<SetInvestorGroupCompletedEventArgs> SetInvestorGroupCompleted2;
                // Same subscribe loop. The field is null with no subscribers, and Combine accepts
                // that as empty.
                System.EventHandler<SetInvestorGroupCompletedEventArgs> SetInvestorGroupCompleted3 = this.accm;
                do {
                    SetInvestorGroupCompleted2 = SetInvestorGroupCompleted3;
                    System.EventHandler<SetInvestorGroupCompletedEventArgs> SetInvestorGroupCompleted4 = ((System.EventHandler<SetInvestorGroupCompletedEventArgs>)(System.Delegate.Combine(SetInvestorGroupCompleted2, value)));
                    // The swap is applied only if the field still matches the snapshot. Otherwise
                    // the returned value becomes the next snapshot.
                    SetInvestorGroupCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetInvestorGroupCompletedEventArgs>>(ref this.accm, SetInvestorGroupCompleted4, SetInvestorGroupCompleted2);
                }
                    while (((object)SetInvestorGroupCompleted3 != (object)SetInvestorGroupCompleted2));
            }
            remove {
                System.EventHandler<SetInvestorGroupCompletedEventArgs> SetInvestorGroupCompleted2;
                // Only the last occurrence of the handler is removed. Absent or null handlers
                // leave the list as it was.
                System.EventHandler<SetInvestorGroupCompletedEventArgs> SetInvestorGroupCompleted3 = this.accm;
                do {
                    SetInvestorGroupCompleted2 = SetInvestorGroupCompleted3;
                    System.EventHandler<SetInvestorGroupCompletedEventArgs> SetInvestorGroupCompleted4 = ((System.EventHandler<SetInvestorGroupCompletedEventArgs>)(System.Delegate.Remove(SetInvestorGroupCompleted2, value)));
                    // A lost race repeats the removal against the newer list, so concurrent adds
                    // survive.
                    SetInvestorGroupCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetInvestorGroupCompletedEventArgs>>(ref this.accm, SetInvestorGroupCompleted4, SetInvestorGroupCompleted2);
                }
                    while (((object)SetInvestorGroupCompleted3 != (object)SetInvestorGroupCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetExcWiseSetupParamCompletedEventArgs> GetExcWiseSetupParamCompleted {
            add {
                System.EventHandler<GetExcWiseSetupParamCompletedEventArgs> GetExcWiseSetupParamCompleted2;
                // Lock-free subscribe. Each add appends, so a handler added twice runs twice.
                System.EventHandler<GetExcWiseSetupParamCompletedEventArgs> GetExcWiseSetupParamCompleted3 = this.accn;
                do {
                    GetExcWiseSetupParamCompleted2 = GetExcWiseSetupParamCompleted3;
                    System.EventHandler<GetExcWiseSetupParamCompletedEventArgs> GetExcWiseSetupParamCompleted4 = ((System.EventHandler<GetExcWiseSetupParamCompletedEventArgs>)(System.Delegate.Combine(GetExcWiseSetupParamCompleted2, value)));
                    // The swap fails and retries if any other subscribe or unsubscribe intervened.
                    GetExcWiseSetupParamCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetExcWiseSetupParamCompletedEventArgs>>(ref this.accn, GetExcWiseSetupParamCompleted4, GetExcWiseSetupParamCompleted2);
                }
                    while (((object)GetExcWiseSetupParamCompleted3 != (object)GetExcWiseSetupParamCompleted2));
            }
            remove {
                System.EventHandler<GetExcWiseSetupParamCompletedEventArgs> GetExcWiseSetupParamCompleted2;
                // Unsubscribing drops one occurrence at a time, and the field returns to null when
                // the list empties.
                System.EventHandler<GetExcWiseSetupParamCompletedEventArgs> GetExcWiseSetupParamCompleted3 = this.accn;
                do {
                    GetExcWiseSetupParamCompleted2 = GetExcWiseSetupParamCompleted3;
                    System.EventHandler<GetExcWiseSetupParamCompletedEventArgs> GetExcWiseSetupParamCompleted4 = ((System.EventHandler<GetExcWiseSetupParamCompletedEventArgs>)(System.Delegate.Remove(GetExcWiseSetupParamCompleted2, value)));
                    // The loop ends only when the removal was based on the value the swap
                    // replaced.
                    GetExcWiseSetupParamCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetExcWiseSetupParamCompletedEventArgs>>(ref this.accn, GetExcWiseSetupParamCompleted4, GetExcWiseSetupParamCompleted2);
                }
                    while (((object)GetExcWiseSetupParamCompleted3 != (object)GetExcWiseSetupParamCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<SetExcWiseSetupParamCompletedEventArgs> SetExcWiseSetupParamCompleted {
            add {
                System.EventHandler<SetExcWiseSetupParamCompletedEventArgs> SetExcWiseSetupParamCompleted2;
                // Same compare-and-swap subscribe. No lock is held, so a handler may be added from
                // any thread.
                System.EventHandler<SetExcWiseSetupParamCompletedEventArgs> SetExcWiseSetupParamCompleted3 = this.acco;
                do {
                    SetExcWiseSetupParamCompleted2 = SetExcWiseSetupParamCompleted3;
                    System.EventHandler<SetExcWiseSetupParamCompletedEventArgs> SetExcWiseSetupParamCompleted4 = ((System.EventHandler<SetExcWiseSetupParamCompletedEventArgs>)(System.Delegate.Combine(SetExcWiseSetupParamCompleted2, value)));
                    // The exchange succeeds only when the field is unchanged since the snapshot,
                    // and it retries otherwise.
                    SetExcWiseSetupParamCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetExcWiseSetupParamCompletedEventArgs>>(ref this.acco, SetExcWiseSetupParamCompleted4, SetExcWiseSetupParamCompleted2);
                }
                    while (((object)SetExcWiseSetupParamCompleted3 != (object)SetExcWiseSetupParamCompleted2));
            }
            remove {
                System.EventHandler<SetExcWiseSetupParamCompletedEventArgs> SetExcWiseSetupParamCompleted2;
                // Removal of a handler that was never added changes nothing and does not throw.
                System.EventHandler<SetExcWiseSetupParamCompletedEventArgs> SetExcWiseSetupParamCompleted3 = this.acco;
                do {
                    SetExcWiseSetupParamCompleted2 = SetExcWiseSetupParamCompleted3;
                    System.EventHandler<SetExcWiseSetupParamCompletedEventArgs> SetExcWiseSetupParamCompleted4 = ((System.EventHandler<SetExcWiseSetupParamCompletedEventArgs>)(System.Delegate.Remove(SetExcWiseSetupParamCompleted2, value)));
                    // Concurrent changes force a retry, so no other thread's add or remove is
                    // overwritten.
                    SetExcWiseSetupParamCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetExcWiseSetupParamCompletedEventArgs>>(ref this.acco, SetExcWiseSetupParamCompleted4, SetExcWiseSetupParamCompleted2);
                }
                    while (((object)SetExcWiseSetupParamCompleted3 != (object)SetExcWiseSetupParamCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetDistinctValuationCompletedEventArgs> GetDistinctValuationCompleted {
            add {
                System.EventHandler<GetDistinctValuationCompletedEventArgs> GetDistinctValuationCompleted2;
                // Lock-free subscribe. A null field counts as an empty list.
                System.EventHandler<GetDistinctValuationCompletedEventArgs> GetDistinctValuationCompleted3 = this.accp;
                do {
                    GetDistinctValuationCompleted2 = GetDistinctValuationCompleted3;
                    System.EventHandler<GetDistinctValuationCompletedEventArgs> GetDistinctValuationCompleted4 = ((System.EventHandler<GetDistinctValuationCompletedEventArgs>)(System.Delegate.Combine(GetDistinctValuationCompleted2, value)));
                    // The combined list is stored only if the field still holds the snapshot.
                    GetDistinctValuationCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetDistinctValuationCompletedEventArgs>>(ref this.accp, GetDistinctValuationCompleted4, GetDistinctValuationCompleted2);
                }
                    while (((object)GetDistinctValuationCompleted3 != (object)GetDistinctValuationCompleted2));
            }
            remove {
                System.EventHandler<GetDistinctValuationCompletedEventArgs> GetDistinctValuationCompleted2;
                // Only the last matching handler is removed, and duplicates need one remove each.
                System.EventHandler<GetDistinctValuationCompletedEventArgs> GetDistinctValuationCompleted3 = this.accp;
                do {
                    GetDistinctValuationCompleted2 = GetDistinctValuationCompleted3;
                    System.EventHandler<GetDistinctValuationCompletedEventArgs> GetDistinctValuationCompleted4 = ((System.EventHandler<GetDistinctValuationCompletedEventArgs>)(System.Delegate.Remove(GetDistinctValuationCompleted2, value)));
                    // The retry applies the removal to whatever list the field held when the swap
                    // failed.
                    GetDistinctValuationCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetDistinctValuationCompletedEventArgs>>(ref this.accp, GetDistinctValuationCompleted4, GetDistinctValuationCompleted2);
                }
                    while (((object)GetDistinctValuationCompleted3 != (object)GetDistinctValuationCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<UpDelDistinctValuationCompletedEventArgs> UpDelDistinctValuationCompleted {
            add {
                System.EventHandler<UpDelDistinctValuationCompletedEventArgs> UpDelDistinctValuationCompleted2;
                // Same subscribe loop. Handlers are kept in the order they were added.
                System.EventHandler<UpDelDistinctValuationCompletedEventArgs> UpDelDistinctValuationCompleted3 = this.accq;
                do {
                    UpDelDistinctValuationCompleted2 = UpDelDistinctValuationCompleted3;
                    System.EventHandler<UpDelDistinctValuationCompletedEventArgs> UpDelDistinctValuationCompleted4 = ((System.EventHandler<UpDelDistinctValuationCompletedEventArgs>)(System.Delegate.Combine(UpDelDistinctValuationCompleted2, value)));
                    // A failed swap means another thread changed the list, so the loop combines
                    // again with the newer value.
                    UpDelDistinctValuationCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<UpDelDistinctValuationCompletedEventArgs>>(ref this.accq, UpDelDistinctValuationCompleted4, UpDelDistinctValuationCompleted2);
                }
                    while (((object)UpDelDistinctValuationCompleted3 != (object)UpDelDistinctValuationCompleted2));
            }
            remove {
                System.EventHandler<UpDelDistinctValuationCompletedEventArgs> UpDelDistinctValuationCompleted2;
                // Removing the only handler leaves the field null.
                System.EventHandler<UpDelDistinctValuationCompletedEventArgs> UpDelDistinctValuationCompleted3 = this.accq;
                do {
                    UpDelDistinctValuationCompleted2 = UpDelDistinctValuationCompleted3;
                    System.EventHandler<UpDelDistinctValuationCompletedEventArgs> UpDelDistinctValuationCompleted4 = ((System.EventHandler<UpDelDistinctValuationCompletedEventArgs>)(System.Delegate.Remove(UpDelDistinctValuationCompleted2, value)));
                    // The removal is retried against the current list until the swap succeeds.
                    UpDelDistinctValuationCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<UpDelDistinctValuationCompletedEventArgs>>(ref this.accq, UpDelDistinctValuationCompleted4, UpDelDistinctValuationCompleted2);
                }
                    while (((object)UpDelDistinctValuationCompleted3 != (object)UpDelDistinctValuationCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs> GetExceptionalDealerBranchCompleted {
            add {
                System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs> GetExceptionalDealerBranchCompleted2;
                // Lock-free subscribe. Adding a null handler stores the same list and ends after
                // one pass.
                System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs> GetExceptionalDealerBranchCompleted3 = this.accr;
                do {
                    GetExceptionalDealerBranchCompleted2 = GetExceptionalDealerBranchCompleted3;
                    System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs> GetExceptionalDealerBranchCompleted4 = ((System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs>)(System.Delegate.Combine(GetExceptionalDealerBranchCompleted2, value)));
                    // The swap is conditional on the field being unchanged, so concurrent
                    // subscribers are all kept.
                    GetExceptionalDealerBranchCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs>>(ref this.accr, GetExceptionalDealerBranchCompleted4, GetExceptionalDealerBranchCompleted2);
                }
                    while (((object)GetExceptionalDealerBranchCompleted3 != (object)GetExceptionalDealerBranchCompleted2));
            }
            remove {
                System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs> GetExceptionalDealerBranchCompleted2;
                // An unknown handler leaves the list untouched, and a duplicated handler loses
                // only its last copy.
                System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs> GetExceptionalDealerBranchCompleted3 = this.accr;
                do {
                    GetExceptionalDealerBranchCompleted2 = GetExceptionalDealerBranchCompleted3;
                    System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs> GetExceptionalDealerBranchCompleted4 = ((System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs>)(System.Delegate.Remove(GetExceptionalDealerBranchCompleted2, value)));
                    // The loop repeats until the removal was applied to the value actually
                    // replaced.
                    GetExceptionalDealerBranchCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs>>(ref this.accr, GetExceptionalDealerBranchCompleted4, GetExceptionalDealerBranchCompleted2);
                }
                    while (((object)GetExceptionalDealerBranchCompleted3 != (object)GetExceptionalDealerBranchCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getBranchCodesCompletedEventArgs> getBranchCodesCompleted {
            add {
                System.EventHandler<getBranchCodesCompletedEventArgs> getBranchCodesCompleted2;
                // Same compare-and-swap subscribe. The field is null until the first add.
                System.EventHandler<getBranchCodesCompletedEventArgs> getBranchCodesCompleted3 = this.accs;
                do {
                    getBranchCodesCompleted2 = getBranchCodesCompleted3;
                    System.EventHandler<getBranchCodesCompletedEventArgs> getBranchCodesCompleted4 = ((System.EventHandler<getBranchCodesCompletedEventArgs>)(System.Delegate.Combine(getBranchCodesCompleted2, value)));
                    // The exchange fails and retries if the field changed after the snapshot.
                    getBranchCodesCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getBranchCodesCompletedEventArgs>>(ref this.accs, getBranchCodesCompleted4, getBranchCodesCompleted2);
                }
                    while (((object)getBranchCodesCompleted3 != (object)getBranchCodesCompleted2));
            }
            remove {
                System.EventHandler<getBranchCodesCompletedEventArgs> getBranchCodesCompleted2;
                // Removal drops the last occurrence and resets the field to null when nothing is
                // left.
                System.EventHandler<getBranchCodesCompletedEventArgs> getBranchCodesCompleted3 = this.accs;
                do {
                    getBranchCodesCompleted2 = getBranchCodesCompleted3;
                    System.EventHandler<getBranchCodesCompletedEventArgs> getBranchCodesCompleted4 = ((System.EventHandler<getBranchCodesCompletedEventArgs>)(System.Delegate.Remove(getBranchCodesCompleted2, value)));
                    // A retry keeps other threads' concurrent changes.
                    getBranchCodesCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getBranchCodesCompletedEventArgs>>(ref this.accs, getBranchCodesCompleted4, getBranchCodesCompleted2);
                }
                    while (((object)getBranchCodesCompleted3 != (object)getBranchCodesCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs> SetExceptionalDealerBranchCompleted {
            add {
                System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs> SetExceptionalDealerBranchCompleted2;
                // Lock-free subscribe. Combine appends, so a repeated add makes the handler run
                // once per add.
                System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs> SetExceptionalDealerBranchCompleted3 = this.acct;
                do {
                    SetExceptionalDealerBranchCompleted2 = SetExceptionalDealerBranchCompleted3;
                    System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs> SetExceptionalDealerBranchCompleted4 = ((System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs>)(System.Delegate.Combine(SetExceptionalDealerBranchCompleted2, value)));
                    // The new list replaces the field only if no other change landed in between.
                    SetExceptionalDealerBranchCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs>>(ref this.acct, SetExceptionalDealerBranchCompleted4, SetExceptionalDealerBranchCompleted2);
                }
                    while (((object)SetExceptionalDealerBranchCompleted3 != (object)SetExceptionalDealerBranchCompleted2));
            }
            remove {
                System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs> SetExceptionalDealerBranchCompleted2;
                // Unsubscribing an absent or null handler is a no-op.
                System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs> SetExceptionalDealerBranchCompleted3 = this.acct;
                do {
                    SetExceptionalDealerBranchCompleted2 = SetExceptionalDealerBranchCompleted3;
                    System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs> SetExceptionalDealerBranchCompleted4 = ((System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs>)(System.Delegate.Remove(SetExceptionalDealerBranchCompleted2, value)));
                    // The removal is recomputed from the current list whenever the swap loses a
                    // race.
                    SetExceptionalDealerBranchCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs>>(ref this.acct, SetExceptionalDealerBranchCompleted4, SetExceptionalDealerBranchCompleted2);
                }
                    while (((object)SetExceptionalDealerBranchCompleted3 != (object)SetExceptionalDealerBranchCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs> GetCorporateCTCLDealerCompleted {
            add {
                System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs> GetCorporateCTCLDealerCompleted2;
                // Same subscribe loop. No lock is taken, and a null field means no subscribers.
                System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs> GetCorporateCTCLDealerCompleted3 = this.accu;
                do {
                    GetCorporateCTCLDealerCompleted2 = GetCorporateCTCLDealerCompleted3;
                    System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs> GetCorporateCTCLDealerCompleted4 = ((System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs>)(System.Delegate.Combine(GetCorporateCTCLDealerCompleted2, value)));
                    // The swap succeeds only against the exact snapshot and retries otherwise.
                    GetCorporateCTCLDealerCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs>>(ref this.accu, GetCorporateCTCLDealerCompleted4, GetCorporateCTCLDealerCompleted2);
                }
                    while (((object)GetCorporateCTCLDealerCompleted3 != (object)GetCorporateCTCLDealerCompleted2));
            }
            remove {
                System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs> GetCorporateCTCLDealerCompleted2;
                // Only one copy of a duplicated handler is removed per call.
                System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs> GetCorporateCTCLDealerCompleted3 = this.accu;
                do {
                    GetCorporateCTCLDealerCompleted2 = GetCorporateCTCLDealerCompleted3;
                    System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs> GetCorporateCTCLDealerCompleted4 = ((System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs>)(System.Delegate.Remove(GetCorporateCTCLDealerCompleted2, value)));
                    // Concurrent adds survive because the removal is reapplied to the newer list.
                    GetCorporateCTCLDealerCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs>>(ref this.accu, GetCorporateCTCLDealerCompleted4, GetCorporateCTCLDealerCompleted2);
                }
                    while (((object)GetCorporateCTCLDealerCompleted3 != (object)GetCorporateCTCLDealerCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getBranchDealerCodeCompletedEventArgs> getBranchDealerCodeCompleted {
            add {
                System.EventHandler<getBranchDealerCodeCompletedEventArgs> getBranchDealerCodeCompleted2;
                // Lock-free subscribe. Adding null leaves the list unchanged.
                System.EventHandler<getBranchDealerCodeCompletedEventArgs> getBranchDealerCodeCompleted3 = this.accv;
                do {
                    getBranchDealerCodeCompleted2 = getBranchDealerCodeCompleted3;
                    System.EventHandler<getBranchDealerCodeCompletedEventArgs> getBranchDealerCodeCompleted4 = ((System.EventHandler<getBranchDealerCodeCompletedEventArgs>)(System.Delegate.Combine(getBranchDealerCodeCompleted2, value)));
                    // The loop repeats until the combined list was built from the value that was
                    // replaced.
                    getBranchDealerCodeCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getBranchDealerCodeCompletedEventArgs>>(ref this.accv, getBranchDealerCodeCompleted4, getBranchDealerCodeCompleted2);
                }
                    while (((object)getBranchDealerCodeCompleted3 != (object)getBranchDealerCodeCompleted2));
            }
            remove {
                System.EventHandler<getBranchDealerCodeCompletedEventArgs> getBranchDealerCodeCompleted2;
                // The field returns to null when the last handler is removed.
                System.EventHandler<getBranchDealerCodeCompletedEventArgs> getBranchDealerCodeCompleted3 = this.accv;
                do {
                    getBranchDealerCodeCompleted2 = getBranchDealerCodeCompleted3;
                    System.EventHandler<getBranchDealerCodeCompletedEventArgs> getBranchDealerCodeCompleted4 = ((System.EventHandler<getBranchDealerCodeCompletedEventArgs>)(System.Delegate.Remove(getBranchDealerCodeCompleted2, value)));
                    // A lost race triggers another pass against the current list.
                    getBranchDealerCodeCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getBranchDealerCodeCompletedEventArgs>>(ref this.accv, getBranchDealerCodeCompleted4, getBranchDealerCodeCompleted2);
                }
                    while (((object)getBranchDealerCodeCompleted3 != (object)getBranchDealerCodeCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs> SetCorporateCTCLDealerCompleted {
            add {
                System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs> SetCorporateCTCLDealerCompleted2;
                // Same compare-and-swap subscribe. Handlers run in the order they were added.
                System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs> SetCorporateCTCLDealerCompleted3 = this.accw;
                do {
                    SetCorporateCTCLDealerCompleted2 = SetCorporateCTCLDealerCompleted3;
                    System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs> SetCorporateCTCLDealerCompleted4 = ((System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs>)(System.Delegate.Combine(SetCorporateCTCLDealerCompleted2, value)));
                    // A changed field makes the exchange fail, and the loop retries with the
                    // returned list.
                    SetCorporateCTCLDealerCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs>>(ref this.accw, SetCorporateCTCLDealerCompleted4, SetCorporateCTCLDealerCompleted2);
                }
                    while (((object)SetCorporateCTCLDealerCompleted3 != (object)SetCorporateCTCLDealerCompleted2));
            }
            remove {
                System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs> SetCorporateCTCLDealerCompleted2;
                // Removal takes the last matching handler, and an unknown handler changes nothing.
                System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs> SetCorporateCTCLDealerCompleted3 = this.accw;
                do {
                    SetCorporateCTCLDealerCompleted2 = SetCorporateCTCLDealerCompleted3;
                    System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs> SetCorporateCTCLDealerCompleted4 = ((System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs>)(System.Delegate.Remove(SetCorporateCTCLDealerCompleted2, value)));
                    // The loop ends only when the removal was applied to the list actually held at
                    // the swap.
                    SetCorporateCTCLDealerCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs>>(ref this.accw, SetCorporateCTCLDealerCompleted4, SetCorporateCTCLDealerCompleted2);
                }
                    while (((object)SetCorporateCTCLDealerCompleted3 != (object)SetCorporateCTCLDealerCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs> GetFTPrefrenceRiskTempMasterCompleted {
            add {
                System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs> GetFTPrefrenceRiskTempMasterCompleted2;
                // Lock-free subscribe. The field starts null, which Combine treats as empty.
                System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs> GetFTPrefrenceRiskTempMasterCompleted3 = this.accx;
                do {
                    GetFTPrefrenceRiskTempMasterCompleted2 = GetFTPrefrenceRiskTempMasterCompleted3;
                    System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs> GetFTPrefrenceRiskTempMasterCompleted4 = ((System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs>)(System.Delegate.Combine(GetFTPrefrenceRiskTempMasterCompleted2, value)));
                    // The swap is conditional on an unchanged field, so concurrent subscribers are
                    // not lost.
                    GetFTPrefrenceRiskTempMasterCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs>>(ref this.accx, GetFTPrefrenceRiskTempMasterCompleted4, GetFTPrefrenceRiskTempMasterCompleted2);
                }
                    while (((object)GetFTPrefrenceRiskTempMasterCompleted3 != (object)GetFTPrefrenceRiskTempMasterCompleted2));
            }
            remove {
                System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs> GetFTPrefrenceRiskTempMasterCompleted2;
                // Removing the only handler sets the field to null, and duplicates need one remove
                // each.
                System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs> GetFTPrefrenceRiskTempMasterCompleted3 = this.accx;
                do {
                    GetFTPrefrenceRiskTempMasterCompleted2 = GetFTPrefrenceRiskTempMasterCompleted3;
                    System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs> GetFTPrefrenceRiskTempMasterCompleted4 = ((System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs>)(System.Delegate.Remove(GetFTPrefrenceRiskTempMasterCompleted2, value)));
                    // The removal is retried against newer lists until the exchange succeeds.
                    GetFTPrefrenceRiskTempMasterCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs>>(ref this.accx, GetFTPrefrenceRiskTempMasterCompleted4, GetFTPrefrenceRiskTempMasterCompleted2);
                }
                    while (((object)GetFTPrefrenceRiskTempMasterCompleted3 != (object)GetFTPrefrenceRiskTempMasterCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs> SetFTPrefrenceRiskTempMasterCompleted {
            add {
                System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs> SetFTPrefrenceRiskTempMasterCompleted2;
                // Same subscribe loop. A null handler stores the same list and ends after one
                // pass.
                System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs> SetFTPrefrenceRiskTempMasterCompleted3 = this.accy;
                do {
                    SetFTPrefrenceRiskTempMasterCompleted2 = SetFTPrefrenceRiskTempMasterCompleted3;
                    System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs> SetFTPrefrenceRiskTempMasterCompleted4 = ((System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs>)(System.Delegate.Combine(SetFTPrefrenceRiskTempMasterCompleted2, value)));
                    // The new list replaces the field only if it still holds the snapshot.
                    SetFTPrefrenceRiskTempMasterCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs>>(ref this.accy, SetFTPrefrenceRiskTempMasterCompleted4, SetFTPrefrenceRiskTempMasterCompleted2);
                }
                    while (((object)SetFTPrefrenceRiskTempMasterCompleted3 != (object)SetFTPrefrenceRiskTempMasterCompleted2));
            }
            remove {
                System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs> SetFTPrefrenceRiskTempMasterCompleted2;
                // Unsubscribing something never added leaves the list as it was.
                System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs> SetFTPrefrenceRiskTempMasterCompleted3 = this.accy;
                do {
                    SetFTPrefrenceRiskTempMasterCompleted2 = SetFTPrefrenceRiskTempMasterCompleted3;
                    System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs> SetFTPrefrenceRiskTempMasterCompleted4 = ((System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs>)(System.Delegate.Remove(SetFTPrefrenceRiskTempMasterCompleted2, value)));
                    // A retry keeps changes other threads made during this removal.
                    SetFTPrefrenceRiskTempMasterCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs>>(ref this.accy, SetFTPrefrenceRiskTempMasterCompleted4, SetFTPrefrenceRiskTempMasterCompleted2);
                }
                    while (((object)SetFTPrefrenceRiskTempMasterCompleted3 != (object)SetFTPrefrenceRiskTempMasterCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<CheckConcateStringCompletedEventArgs> CheckConcateStringCompleted {
            add {
                System.EventHandler<CheckConcateStringCompletedEventArgs> CheckConcateStringCompleted2;
                // Lock-free subscribe. Each add appends, so the same handler may appear more than
                // once.
                System.EventHandler<CheckConcateStringCompletedEventArgs> CheckConcateStringCompleted3 = this.accz;
                do {
                    CheckConcateStringCompleted2 = CheckConcateStringCompleted3;
                    System.EventHandler<CheckConcateStringCompletedEventArgs> CheckConcateStringCompleted4 = ((System.EventHandler<CheckConcateStringCompletedEventArgs>)(System.Delegate.Combine(CheckConcateStringCompleted2, value)));
                    // The exchange fails and repeats whenever another thread changed the field
                    // first.
                    CheckConcateStringCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<CheckConcateStringCompletedEventArgs>>(ref this.accz, CheckConcateStringCompleted4, CheckConcateStringCompleted2);
                }
                    while (((object)CheckConcateStringCompleted3 != (object)CheckConcateStringCompleted2));
            }
            remove {
                System.EventHandler<CheckConcateStringCompletedEventArgs> CheckConcateStringCompleted2;
                // Only the last occurrence is removed, and the field goes null when the list
                // empties.
                System.EventHandler<CheckConcateStringCompletedEventArgs> CheckConcateStringCompleted3 = this.accz;
                do {
                    CheckConcateStringCompleted2 = CheckConcateStringCompleted3;
                    System.EventHandler<CheckConcateStringCompletedEventArgs> CheckConcateStringCompleted4 = ((System.EventHandler<CheckConcateStringCompletedEventArgs>)(System.Delegate.Remove(CheckConcateStringCompleted2, value)));
                    // The removal is reapplied to the current list after a lost race.
                    CheckConcateStringCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<CheckConcateStringCompletedEventArgs>>(ref this.accz, CheckConcateStringCompleted4, CheckConcateStringCompleted2);
                }
                    while (((object)CheckConcateStringCompleted3 != (object)CheckConcateStringCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getDocumentCompletedEventArgs> getDocumentCompleted {
            add {
                System.EventHandler<getDocumentCompletedEventArgs> getDocumentCompleted2;
                // Same compare-and-swap subscribe. A null field means no subscribers.
                System.EventHandler<getDocumentCompletedEventArgs> getDocumentCompleted3 = this.acda;
                do {
                    getDocumentCompleted2 = getDocumentCompleted3;
                    System.EventHandler<getDocumentCompletedEventArgs> getDocumentCompleted4 = ((System.EventHandler<getDocumentCompletedEventArgs>)(System.Delegate.Combine(getDocumentCompleted2, value)));
                    // The combined list is stored only if no concurrent change intervened.
                    getDocumentCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getDocumentCompletedEventArgs>>(ref this.acda, getDocumentCompleted4, getDocumentCompleted2);
                }
                    while (((object)getDocumentCompleted3 != (object)getDocumentCompleted2));
            }
            remove {
                System.EventHandler<getDocumentCompletedEventArgs> getDocumentCompleted2;
                // Removing an absent or null handler does nothing.
                System.EventHandler<getDocumentCompletedEventArgs> getDocumentCompleted3 = this.acda;
                do {
                    getDocumentCompleted2 = getDocumentCompleted3;
                    System.EventHandler<getDocumentCompletedEventArgs> getDocumentCompleted4 = ((System.EventHandler<getDocumentCompletedEventArgs>)(System.Delegate.Remove(getDocumentCompleted2, value)));
                    // The loop ends once the removal was applied to the value the swap replaced.
                    getDocumentCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<getDocumentCompletedEventArgs>>(ref this.acda, getDocumentCompleted4, getDocumentCompleted2);
                }
                    while (((object)getDocumentCompleted3 != (object)getDocumentCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetClientListTableAccountCompletedEventArgs> GetClientListTableAccountCompleted {
            add {
                System.EventHandler<GetClientListTableAccountCompletedEventArgs> GetClientListTableAccountCompleted2;
                // Lock-free subscribe. Handlers fire in the order they were added.
                System.EventHandler<GetClientListTableAccountCompletedEventArgs> GetClientListTableAccountCompleted3 = this.acdb;
                do {
                    GetClientListTableAccountCompleted2 = GetClientListTableAccountCompleted3;
                    System.EventHandler<GetClientListTableAccountCompletedEventArgs> GetClientListTableAccountCompleted4 = ((System.EventHandler<GetClientListTableAccountCompletedEventArgs>)(System.Delegate.Combine(GetClientListTableAccountCompleted2, value)));
                    // A failed swap retries with the newer list, so every concurrent add is kept.
                    GetClientListTableAccountCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetClientListTableAccountCompletedEventArgs>>(ref this.acdb, GetClientListTableAccountCompleted4, GetClientListTableAccountCompleted2);
                }
                    while (((object)GetClientListTableAccountCompleted3 != (object)GetClientListTableAccountCompleted2));
            }
            remove {
                System.EventHandler<GetClientListTableAccountCompletedEventArgs> GetClientListTableAccountCompleted2;
                // One remove drops one copy of a duplicated handler, the last one added.
                System.EventHandler<GetClientListTableAccountCompletedEventArgs> GetClientListTableAccountCompleted3 = this.acdb;
                do {
                    GetClientListTableAccountCompleted2 = GetClientListTableAccountCompleted3;
                    System.EventHandler<GetClientListTableAccountCompletedEventArgs> GetClientListTableAccountCompleted4 = ((System.EventHandler<GetClientListTableAccountCompletedEventArgs>)(System.Delegate.Remove(GetClientListTableAccountCompleted2, value)));
                    // Other threads' changes made during this removal are kept by the retry.
                    GetClientListTableAccountCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetClientListTableAccountCompletedEventArgs>>(ref this.acdb, GetClientListTableAccountCompleted4, GetClientListTableAccountCompleted2);
                }
                    while (((object)GetClientListTableAccountCompleted3 != (object)GetClientListTableAccountCompleted2));
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetDebarredEntityCompletedEventArgs> GetDebarredEntityCompleted {
            add {
                System.EventHandler<GetDebarredEntityCompletedEventArgs> GetDebarredEntityCompleted2;
                // Same subscribe loop. The field is null until the first handler is added.
                System.EventHandler<GetDebarredEntityCompletedEventArgs> GetDebarredEntityCompleted3 = this.acdc;
                do {
                    GetDebarredEntityCompleted2 = GetDebarredEntityCompleted3;
                    System.EventHandler<GetDebarredEntityCompletedEventArgs> GetDebarredEntityCompleted4 = ((System.EventHandler<GetDebarredEntityCompletedEventArgs>)(System.Delegate.Combine(GetDebarredEntityCompleted2, value)));
                    // The swap succeeds only against an unchanged field, and the loop retries
                    // otherwise.
                    GetDebarredEntityCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetDebarredEntityCompletedEventArgs>>(ref this.acdc, GetDebarredEntityCompleted4, GetDebarredEntityCompleted2);
                }
                    while (((object)GetDebarredEntityCompleted3 != (object)GetDebarredEntityCompleted2));
            }
            remove {
                System.EventHandler<GetDebarredEntityCompletedEventArgs> GetDebarredEntityCompleted2;
                // Removing the last handler resets the field to null, and an unknown handler
                // changes nothing.
                System.EventHandler<GetDebarredEntityCompletedEventArgs> GetDebarredEntityCompleted3 = this.acdc;
                do {
                    GetDebarredEntityCompleted2 = GetDebarredEntityCompleted3;
                    System.EventHandler<GetDebarredEntityCompletedEventArgs> GetDebarredEntityCompleted4 = ((System.EventHandler<GetDebarredEntityCompletedEventArgs>)(System.Delegate.Remove(GetDebarredEntityCompleted2, value)));
                    // The removal is recomputed from the current list whenever another thread
                    // changed it first.
                    GetDebarredEntityCompleted3 = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetDebarredEntityCompletedEventArgs>>(ref this.acdc, GetDebarredEntityCompleted4, GetDebarredEntityCompleted2);
                }
                    while (((object)GetDebarredEntityCompleted3 != (object)GetDebarredEntityCompleted2));
            }
        }
    }
}
