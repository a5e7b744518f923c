namespace FenraTo.ReportDataProxy {
    using System;
    using System.CodeDom.Compiler;
    using System.Collections.Generic;
    using System.Data.SqlTypes;
    using System.ServiceModel;
    using System.Xml.Serialization;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<FenraTo.ReportDataProxy.MyService>, FenraTo.ReportDataProxy.MyService {
        
        /// <summary>
        /// Occurs when the asynchronous operation getActualDematDataDosFile completes.
        /// </summary>
        public event System.EventHandler<getActualDematDataDosFileCompletedEventArgs> getActualDematDataDosFileCompleted {
            // Subscribing never takes a lock. The new handler list is built off to the side and
            // published with one atomic compare-and-swap, so concurrent subscribers on other
            // threads cannot lose each other's handlers.
            add {
                // Snapshot of the current invocation list. It may be null when nobody has
                // subscribed yet, and Delegate.Combine treats null as an empty list.
                System.EventHandler<getActualDematDataDosFileCompletedEventArgs> subscriptionHandler = this.adlz;
                System.EventHandler<getActualDematDataDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    // Remember exactly which list the combined delegate was built from. The swap
                    // below only succeeds if the field still holds this same instance.
                    subscriptionHandlerCopy = subscriptionHandler;
                    // Delegate.Combine returns a new immutable delegate and leaves the snapshot
                    // untouched. Readers that already copied the field keep a consistent list. If
                    // value is null, the result is the snapshot itself and the swap stores the
                    // same reference.
                    System.EventHandler<getActualDematDataDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getActualDematDataDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    // CompareExchange writes the combined list only if the field still equals the
                    // snapshot. It returns whatever the field held at that moment, and the loop
                    // condition uses that value to detect a lost race.
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.adlz, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Unsubscribing uses the same compare-and-swap loop as add. A plain read-modify-write
            // here could silently undo a subscription made at the same moment on another thread.
            remove {
                // The field may be null when there are no subscribers. Removing from null yields
                // null, so unsubscribing with nothing subscribed is a harmless no-op.
                System.EventHandler<getActualDematDataDosFileCompletedEventArgs> subscriptionHandler = this.adlz;
                System.EventHandler<getActualDematDataDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    // Delegate.Remove drops only the last occurrence of value. A handler added
                    // twice must be removed twice, and removing a handler that was never added
                    // returns the snapshot unchanged.
                    System.EventHandler<getActualDematDataDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getActualDematDataDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    // When another thread changed the field after the snapshot, this swap fails
                    // and the loop retries with the returned value. Without the retry, that
                    // thread's change would be overwritten.
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.adlz, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation GetInterSettlementTransfer completes.
        /// </summary>
        public event System.EventHandler<GetInterSettlementTransferCompletedEventArgs> GetInterSettlementTransferCompleted {
            // Same lock-free subscription pattern as the other completion events. Each event has
            // its own backing field, so adding here never contends with subscribers of other
            // operations.
            add {
                // Start from the live list. The loop below tolerates this read being stale by the
                // time the swap happens.
                System.EventHandler<GetInterSettlementTransferCompletedEventArgs> subscriptionHandler = this.adma;
                System.EventHandler<GetInterSettlementTransferCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    // Handlers run in subscription order, because Combine appends value after the
                    // existing entries. Adding the same handler twice makes it run twice per
                    // completion.
                    System.EventHandler<GetInterSettlementTransferCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<GetInterSettlementTransferCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    // The equality test after this call compares references, not contents. Two
                    // lists holding the same handlers but built separately still count as
                    // different, which forces a retry.
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.adma, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Removal mirrors add. Each pass rebuilds the list from the latest snapshot, so it
            // converges even under heavy concurrent subscription churn.
            remove {
                System.EventHandler<GetInterSettlementTransferCompletedEventArgs> subscriptionHandler = this.adma;
                System.EventHandler<GetInterSettlementTransferCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    // Matching is by target and method. A lambda written again elsewhere is a
                    // different delegate and will not remove the first one, so keep the original
                    // instance to unsubscribe.
                    System.EventHandler<GetInterSettlementTransferCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<GetInterSettlementTransferCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    // When the last handler is removed, Remove returns null and the field returns
                    // to its unsubscribed state.
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.adma, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getInterSettlementDosFile completes.
        /// </summary>
        public event System.EventHandler<getInterSettlementDosFileCompletedEventArgs> getInterSettlementDosFileCompleted {
            // Lock-free add. Ordering the combine before the swap is what makes the update atomic;
            // assigning the field directly would race with other subscribers.
            add {
                System.EventHandler<getInterSettlementDosFileCompletedEventArgs> subscriptionHandler = this.admb;
                System.EventHandler<getInterSettlementDosFileCompletedEventArgs> subscriptionHandlerCopy;
                // Each iteration is bounded work: one combine and one atomic swap. Retries only
                // happen while other threads are modifying this same field.
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getInterSettlementDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getInterSettlementDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    // Success is recognised by the returned value equalling the snapshot. Any
                    // other value means another writer won, and that value becomes the next
                    // snapshot.
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admb, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Lock-free remove for this operation's completion event.
            remove {
                System.EventHandler<getInterSettlementDosFileCompletedEventArgs> subscriptionHandler = this.admb;
                System.EventHandler<getInterSettlementDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    // An absent handler leaves the list unchanged. The swap then stores the same
                    // reference, and the loop exits after one pass.
                    System.EventHandler<getInterSettlementDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getInterSettlementDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admb, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getAMLDosFile completes.
        /// </summary>
        public event System.EventHandler<getAMLDosFileCompletedEventArgs> getAMLDosFileCompleted {
            // Add uses compare-and-swap rather than a lock, so subscribing never blocks.
            add {
                System.EventHandler<getAMLDosFileCompletedEventArgs> subscriptionHandler = this.admc;
                System.EventHandler<getAMLDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    // Combine allocates a new delegate on every attempt. A failed attempt's
                    // allocation is simply discarded, and nothing shared is mutated before the
                    // swap.
                    System.EventHandler<getAMLDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getAMLDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    // Publish the new list only if no other thread replaced the field in between.
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admc, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Remove follows the same retry rules as add.
            remove {
                System.EventHandler<getAMLDosFileCompletedEventArgs> subscriptionHandler = this.admc;
                System.EventHandler<getAMLDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    // Only the last matching entry is dropped, so duplicate subscriptions shrink
                    // by one per call.
                    System.EventHandler<getAMLDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getAMLDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admc, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getChequeDosFile completes.
        /// </summary>
        public event System.EventHandler<getChequeDosFileCompletedEventArgs> getChequeDosFileCompleted {
            // Lock-free add. Concurrent adds from several threads all end up in the list, in the
            // order their swaps succeeded.
            add {
                System.EventHandler<getChequeDosFileCompletedEventArgs> subscriptionHandler = this.admd;
                System.EventHandler<getChequeDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    // The snapshot is combined, not the field itself. Re-reading the field here
                    // would break the check that detects a concurrent change.
                    System.EventHandler<getChequeDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getChequeDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admd, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Lock-free remove, safe to call even when the handler was never subscribed.
            remove {
                System.EventHandler<getChequeDosFileCompletedEventArgs> subscriptionHandler = this.admd;
                System.EventHandler<getChequeDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    // When value is null, Remove returns the snapshot unchanged and the call does
                    // nothing.
                    System.EventHandler<getChequeDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getChequeDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admd, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getCTCLDosFile completes.
        /// </summary>
        public event System.EventHandler<getCTCLDosFileCompletedEventArgs> getCTCLDosFileCompleted {
            // Subscriptions are published atomically. A handler is either fully in the list or not
            // in it, and is never half-applied.
            add {
                System.EventHandler<getCTCLDosFileCompletedEventArgs> subscriptionHandler = this.adme;
                System.EventHandler<getCTCLDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getCTCLDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getCTCLDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    // Loops until the swap lands on an unchanged field.
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.adme, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Unsubscribe with the same instance that was subscribed; anything else is a no-op.
            remove {
                System.EventHandler<getCTCLDosFileCompletedEventArgs> subscriptionHandler = this.adme;
                System.EventHandler<getCTCLDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    // The result may be null once the final handler goes, and that is the normal
                    // empty state.
                    System.EventHandler<getCTCLDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getCTCLDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.adme, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getMVMDosFile completes.
        /// </summary>
        public event System.EventHandler<getMVMDosFileCompletedEventArgs> getMVMDosFileCompleted {
            // Same compare-and-swap add as the other completion events.
            add {
                System.EventHandler<getMVMDosFileCompletedEventArgs> subscriptionHandler = this.admf;
                System.EventHandler<getMVMDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    // Appends value to the end of the snapshot, so it runs after the handlers
                    // already present.
                    System.EventHandler<getMVMDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getMVMDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admf, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Same compare-and-swap remove. A losing race simply retries from the fresh value.
            remove {
                System.EventHandler<getMVMDosFileCompletedEventArgs> subscriptionHandler = this.admf;
                System.EventHandler<getMVMDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getMVMDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getMVMDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admf, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getHolidayDosFile completes.
        /// </summary>
        public event System.EventHandler<getHolidayDosFileCompletedEventArgs> getHolidayDosFileCompleted {
            // Lock-free add. No ordering is guaranteed between subscribers racing from different
            // threads beyond the order their swaps succeed.
            add {
                System.EventHandler<getHolidayDosFileCompletedEventArgs> subscriptionHandler = this.admg;
                System.EventHandler<getHolidayDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getHolidayDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getHolidayDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    // A returned value different from the snapshot means a concurrent edit
                    // happened. The loop rebuilds from it instead of overwriting that edit.
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admg, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Lock-free remove. The list is never edited in place, so removing during an ongoing
            // raise does not affect that raise.
            remove {
                System.EventHandler<getHolidayDosFileCompletedEventArgs> subscriptionHandler = this.admg;
                System.EventHandler<getHolidayDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getHolidayDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getHolidayDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admg, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getInvestorDosFile completes.
        /// </summary>
        public event System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompleted {
            // Atomic subscribe, repeated until uncontended.
            add {
                System.EventHandler<getInvestorDosFileCompletedEventArgs> subscriptionHandler = this.admh;
                System.EventHandler<getInvestorDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    // Combining with a null snapshot yields value alone, which covers the first
                    // subscriber.
                    System.EventHandler<getInvestorDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getInvestorDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admh, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Atomic unsubscribe. Calling it twice after a single subscribe leaves the list
            // unchanged the second time.
            remove {
                System.EventHandler<getInvestorDosFileCompletedEventArgs> subscriptionHandler = this.admh;
                System.EventHandler<getInvestorDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getInvestorDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getInvestorDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admh, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getNotesDosFile completes.
        /// </summary>
        public event System.EventHandler<getNotesDosFileCompletedEventArgs> getNotesDosFileCompleted {
            // Same lock-free add pattern, with its own backing field.
            add {
                System.EventHandler<getNotesDosFileCompletedEventArgs> subscriptionHandler = this.admi;
                System.EventHandler<getNotesDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getNotesDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getNotesDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    // The field only changes here and in remove, and always by whole-list
                    // replacement.
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admi, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Same lock-free remove pattern.
            remove {
                System.EventHandler<getNotesDosFileCompletedEventArgs> subscriptionHandler = this.admi;
                System.EventHandler<getNotesDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getNotesDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getNotesDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admi, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getPledgeeDosFile completes.
        /// </summary>
        public event System.EventHandler<getPledgeeDosFileCompletedEventArgs> getPledgeeDosFileCompleted {
            // Lock-free add. Multiple identical subscriptions are kept, not deduplicated.
            add {
                System.EventHandler<getPledgeeDosFileCompletedEventArgs> subscriptionHandler = this.admj;
                System.EventHandler<getPledgeeDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getPledgeeDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getPledgeeDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admj, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Lock-free remove. Each call removes at most one occurrence.
            remove {
                System.EventHandler<getPledgeeDosFileCompletedEventArgs> subscriptionHandler = this.admj;
                System.EventHandler<getPledgeeDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getPledgeeDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getPledgeeDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admj, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getPledgeeMaster completes.
        /// </summary>
        public event System.EventHandler<getPledgeeMasterCompletedEventArgs> getPledgeeMasterCompleted {
            // Compare-and-swap add, the same as the file-export completion events.
            add {
                System.EventHandler<getPledgeeMasterCompletedEventArgs> subscriptionHandler = this.admk;
                System.EventHandler<getPledgeeMasterCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getPledgeeMasterCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getPledgeeMasterCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admk, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Compare-and-swap remove, the same as the file-export completion events.
            remove {
                System.EventHandler<getPledgeeMasterCompletedEventArgs> subscriptionHandler = this.admk;
                System.EventHandler<getPledgeeMasterCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getPledgeeMasterCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getPledgeeMasterCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admk, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getRiskProfileDosFile completes.
        /// </summary>
        public event System.EventHandler<getRiskProfileDosFileCompletedEventArgs> getRiskProfileDosFileCompleted {
            // Atomic add. The snapshot-combine-swap order must stay as written.
            add {
                System.EventHandler<getRiskProfileDosFileCompletedEventArgs> subscriptionHandler = this.adml;
                System.EventHandler<getRiskProfileDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getRiskProfileDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getRiskProfileDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.adml, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Atomic remove. The snapshot-remove-swap order must stay as written.
            remove {
                System.EventHandler<getRiskProfileDosFileCompletedEventArgs> subscriptionHandler = this.adml;
                System.EventHandler<getRiskProfileDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getRiskProfileDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getRiskProfileDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.adml, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation OpeningLetter completes.
        /// </summary>
        public event System.EventHandler<OpeningLetterCompletedEventArgs> OpeningLetterCompleted {
            // Lock-free add for this operation's completion event.
            add {
                System.EventHandler<OpeningLetterCompletedEventArgs> subscriptionHandler = this.admm;
                System.EventHandler<OpeningLetterCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<OpeningLetterCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<OpeningLetterCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admm, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Lock-free remove for this operation's completion event.
            remove {
                System.EventHandler<OpeningLetterCompletedEventArgs> subscriptionHandler = this.admm;
                System.EventHandler<OpeningLetterCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<OpeningLetterCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<OpeningLetterCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admm, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation OpeningLetterDosFile completes.
        /// </summary>
        public event System.EventHandler<OpeningLetterDosFileCompletedEventArgs> OpeningLetterDosFileCompleted {
            // Same atomic add. The list is replaced, never mutated.
            add {
                System.EventHandler<OpeningLetterDosFileCompletedEventArgs> subscriptionHandler = this.admn;
                System.EventHandler<OpeningLetterDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<OpeningLetterDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<OpeningLetterDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admn, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Same atomic remove. The list is replaced, never mutated.
            remove {
                System.EventHandler<OpeningLetterDosFileCompletedEventArgs> subscriptionHandler = this.admn;
                System.EventHandler<OpeningLetterDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<OpeningLetterDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<OpeningLetterDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admn, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation GetSegmentClosureList completes.
        /// </summary>
        public event System.EventHandler<GetSegmentClosureListCompletedEventArgs> GetSegmentClosureListCompleted {
            // Lock-free add. A handler subscribed while a raise is under way may miss that raise
            // if the raise already copied the old list.
            add {
                System.EventHandler<GetSegmentClosureListCompletedEventArgs> subscriptionHandler = this.admo;
                System.EventHandler<GetSegmentClosureListCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<GetSegmentClosureListCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<GetSegmentClosureListCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admo, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Lock-free remove. A handler removed during a raise can still be called once if that
            // raise already holds the old list.
            remove {
                System.EventHandler<GetSegmentClosureListCompletedEventArgs> subscriptionHandler = this.admo;
                System.EventHandler<GetSegmentClosureListCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<GetSegmentClosureListCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<GetSegmentClosureListCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admo, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation SegmentClosureDosFile completes.
        /// </summary>
        public event System.EventHandler<SegmentClosureDosFileCompletedEventArgs> SegmentClosureDosFileCompleted {
            // Same compare-and-swap subscription pattern.
            add {
                System.EventHandler<SegmentClosureDosFileCompletedEventArgs> subscriptionHandler = this.admp;
                System.EventHandler<SegmentClosureDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<SegmentClosureDosFileCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<SegmentClosureDosFileCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admp, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Same compare-and-swap unsubscription pattern.
            remove {
                System.EventHandler<SegmentClosureDosFileCompletedEventArgs> subscriptionHandler = this.admp;
                System.EventHandler<SegmentClosureDosFileCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<SegmentClosureDosFileCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<SegmentClosureDosFileCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admp, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getFinancialsummary completes.
        /// </summary>
        public event System.EventHandler<getFinancialsummaryCompletedEventArgs> getFinancialsummaryCompleted {
            // Atomic add. Retries only happen under contention on this one field.
            add {
                System.EventHandler<getFinancialsummaryCompletedEventArgs> subscriptionHandler = this.admq;
                System.EventHandler<getFinancialsummaryCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getFinancialsummaryCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getFinancialsummaryCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admq, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Atomic remove. Retries only happen under contention on this one field.
            remove {
                System.EventHandler<getFinancialsummaryCompletedEventArgs> subscriptionHandler = this.admq;
                System.EventHandler<getFinancialsummaryCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getFinancialsummaryCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getFinancialsummaryCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admq, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getcurrentandfuturedrcr completes.
        /// </summary>
        public event System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs> getcurrentandfuturedrcrCompleted {
            // Lock-free add, appending after the existing handlers.
            add {
                System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs> subscriptionHandler = this.admr;
                System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admr, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Lock-free remove of the last matching occurrence.
            remove {
                System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs> subscriptionHandler = this.admr;
                System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admr, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getExchangewisedrcr completes.
        /// </summary>
        public event System.EventHandler<getExchangewisedrcrCompletedEventArgs> getExchangewisedrcrCompleted {
            // Same pattern: combine the snapshot, swap, and retry on a lost race.
            add {
                System.EventHandler<getExchangewisedrcrCompletedEventArgs> subscriptionHandler = this.adms;
                System.EventHandler<getExchangewisedrcrCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getExchangewisedrcrCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getExchangewisedrcrCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.adms, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Same pattern: remove from the snapshot, swap, and retry on a lost race.
            remove {
                System.EventHandler<getExchangewisedrcrCompletedEventArgs> subscriptionHandler = this.adms;
                System.EventHandler<getExchangewisedrcrCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getExchangewisedrcrCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getExchangewisedrcrCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.adms, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getMultiFirmTrial completes.
        /// </summary>
        public event System.EventHandler<getMultiFirmTrialCompletedEventArgs> getMultiFirmTrialCompleted {
            // Atomic subscribe. Duplicates are allowed and each one fires.
            add {
                System.EventHandler<getMultiFirmTrialCompletedEventArgs> subscriptionHandler = this.admt;
                System.EventHandler<getMultiFirmTrialCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getMultiFirmTrialCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getMultiFirmTrialCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admt, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Atomic unsubscribe. A missing handler is ignored without error.
            remove {
                System.EventHandler<getMultiFirmTrialCompletedEventArgs> subscriptionHandler = this.admt;
                System.EventHandler<getMultiFirmTrialCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getMultiFirmTrialCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getMultiFirmTrialCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admt, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation getFinforSummary completes.
        /// </summary>
        public event System.EventHandler<getFinforSummaryCompletedEventArgs> getFinforSummaryCompleted {
            // Compare-and-swap add on this event's own field.
            add {
                System.EventHandler<getFinforSummaryCompletedEventArgs> subscriptionHandler = this.admu;
                System.EventHandler<getFinforSummaryCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getFinforSummaryCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<getFinforSummaryCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admu, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Compare-and-swap remove on this event's own field.
            remove {
                System.EventHandler<getFinforSummaryCompletedEventArgs> subscriptionHandler = this.admu;
                System.EventHandler<getFinforSummaryCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<getFinforSummaryCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<getFinforSummaryCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admu, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
        
        /// <summary>
        /// Occurs when the asynchronous operation derpossummary completes.
        /// </summary>
        public event System.EventHandler<derpossummaryCompletedEventArgs> derpossummaryCompleted {
            // Last completion event, with the same lock-free add as all the others.
            add {
                System.EventHandler<derpossummaryCompletedEventArgs> subscriptionHandler = this.admv;
                System.EventHandler<derpossummaryCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<derpossummaryCompletedEventArgs> combinedSubscriptionHandler = ((System.EventHandler<derpossummaryCompletedEventArgs>)(System.Delegate.Combine(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admv, combinedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
            // Lock-free remove. Removing the only handler leaves the field null.
            remove {
                System.EventHandler<derpossummaryCompletedEventArgs> subscriptionHandler = this.admv;
                System.EventHandler<derpossummaryCompletedEventArgs> subscriptionHandlerCopy;
                do {
                    subscriptionHandlerCopy = subscriptionHandler;
                    System.EventHandler<derpossummaryCompletedEventArgs> removedSubscriptionHandler = ((System.EventHandler<derpossummaryCompletedEventArgs>)(System.Delegate.Remove(subscriptionHandlerCopy, value)));
                    subscriptionHandler = System.Threading.Interlocked.CompareExchange(ref this.admv, removedSubscriptionHandler, subscriptionHandlerCopy);
                }
                    while ((subscriptionHandler != subscriptionHandlerCopy));
            }
        }
    }
}
