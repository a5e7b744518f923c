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
        public event System.EventHandler<SetExcWiseSetupParamCompletedEventArgs> SetExcWiseSetupParamCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetDistinctValuationCompletedEventArgs> GetDistinctValuationCompleted;
        
        /// <remarks/>
        public event System.EventHandler<UpDelDistinctValuationCompletedEventArgs> UpDelDistinctValuationCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs> GetExceptionalDealerBranchCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getBranchCodesCompletedEventArgs> getBranchCodesCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs> SetExceptionalDealerBranchCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs> GetCorporateCTCLDealerCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getBranchDealerCodeCompletedEventArgs> getBranchDealerCodeCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs> SetCorporateCTCLDealerCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs> GetFTPrefrenceRiskTempMasterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs> SetFTPrefrenceRiskTempMasterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<CheckConcateStringCompletedEventArgs> CheckConcateStringCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getDocumentCompletedEventArgs> getDocumentCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetClientListTableAccountCompletedEventArgs> GetClientListTableAccountCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetDebarredEntityCompletedEventArgs> GetDebarredEntityCompleted;
    }
}
