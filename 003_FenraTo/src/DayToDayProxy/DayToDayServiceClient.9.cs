namespace FenraTo.DayToDayProxy {
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <summary>
        /// Each completion event below stores its handlers in its own delegate field and never
        /// takes a lock. Adds and removes from different threads are kept consistent by a
        /// compare-and-swap retry loop, so no change to the handler list is silently lost.
        /// </summary>
        public event System.EventHandler<GetCalloutDetailsCompletedEventArgs> GetCalloutDetailsCompleted {
            add {
                // Take a snapshot of the current handler list. Delegates are immutable, so this
                // snapshot never changes, even if another thread swaps the field a moment later.
                System.EventHandler<GetCalloutDetailsCompletedEventArgs> inValue = this.abgf;
                System.EventHandler<GetCalloutDetailsCompletedEventArgs> comparand;
                // The loop runs until the field still holds the snapshot it started from. If
                // another thread changed the field in between, the new value is returned and the
                // merge is redone on top of it. A changed value is never overwritten.
                do {
                    comparand = inValue;
                    // Combine builds a new list and leaves the snapshot unchanged. Adding the same
                    // handler twice gives two entries, so it runs twice per completion. Combining
                    // a null value returns the snapshot itself, so adding null changes nothing.
                    System.EventHandler<GetCalloutDetailsCompletedEventArgs> found = ((System.EventHandler<GetCalloutDetailsCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    // The field is replaced only if it still refers to the snapshot, which is a
                    // reference comparison. The returned value is what the field held before the
                    // call. If that equals the snapshot, the swap went through and the loop ends.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgf, found, comparand);
                }
                while ((inValue != comparand));
            }
            // Removal follows the same retry pattern as add. It must also use the swap, because a
            // plain assignment could undo an add made by another thread at the same moment.
            remove {
                System.EventHandler<GetCalloutDetailsCompletedEventArgs> inValue = this.abgf;
                System.EventHandler<GetCalloutDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Remove takes out only the last matching entry. A handler added twice must be
                    // removed twice before it stops firing. Removing a handler that was never
                    // added gives back an equal list and causes no error. Removing the only
                    // handler leaves null, so the field is null whenever nobody is subscribed.
                    System.EventHandler<GetCalloutDetailsCompletedEventArgs> found = ((System.EventHandler<GetCalloutDetailsCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    // Even when Remove found nothing to take out, the swap still checks the
                    // snapshot. A concurrent change therefore forces one more pass and is not
                    // lost.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgf, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove as the callout event, over this event's own field. A
        /// handler added here is never called for other operations' completions.
        /// </summary>
        public event System.EventHandler<getIntraDayFilePayOutCompletedEventArgs> getIntraDayFilePayOutCompleted {
            add {
                System.EventHandler<getIntraDayFilePayOutCompletedEventArgs> inValue = this.abgg;
                System.EventHandler<getIntraDayFilePayOutCompletedEventArgs> comparand;
                // The retry can repeat under contention. Each pass only rebuilds a delegate list,
                // so a repeated pass has no side effect beyond allocating memory.
                do {
                    comparand = inValue;
                    System.EventHandler<getIntraDayFilePayOutCompletedEventArgs> found = ((System.EventHandler<getIntraDayFilePayOutCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgg, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<getIntraDayFilePayOutCompletedEventArgs> inValue = this.abgg;
                System.EventHandler<getIntraDayFilePayOutCompletedEventArgs> comparand;
                // If the swap fails, the loop reads the field's current value and repeats the
                // remove. A handler added by another thread in the meantime stays in place.
                do {
                    comparand = inValue;
                    System.EventHandler<getIntraDayFilePayOutCompletedEventArgs> found = ((System.EventHandler<getIntraDayFilePayOutCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgg, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern. This accessor pair reads and writes only its own field, so subscribing
        /// here has no effect on the other events.
        /// </summary>
        public event System.EventHandler<GetCustmrkupsumCompletedEventArgs> GetCustmrkupsumCompleted {
            add {
                System.EventHandler<GetCustmrkupsumCompletedEventArgs> inValue = this.abgh;
                System.EventHandler<GetCustmrkupsumCompletedEventArgs> comparand;
                // Combine keeps the order handlers were added in. When the event is raised,
                // handlers run in that order.
                do {
                    comparand = inValue;
                    System.EventHandler<GetCustmrkupsumCompletedEventArgs> found = ((System.EventHandler<GetCustmrkupsumCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgh, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetCustmrkupsumCompletedEventArgs> inValue = this.abgh;
                System.EventHandler<GetCustmrkupsumCompletedEventArgs> comparand;
                // When two threads remove handlers at once, both removals take effect, whichever
                // one wins the first swap.
                do {
                    comparand = inValue;
                    System.EventHandler<GetCustmrkupsumCompletedEventArgs> found = ((System.EventHandler<GetCustmrkupsumCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgh, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern as above. Handlers for the update completion go into a separate field from
        /// the markup summary handlers, even though the names are alike.
        /// </summary>
        public event System.EventHandler<UpdateCustmrkupCompletedEventArgs> UpdateCustmrkupCompleted {
            add {
                System.EventHandler<UpdateCustmrkupCompletedEventArgs> inValue = this.abgi;
                System.EventHandler<UpdateCustmrkupCompletedEventArgs> comparand;
                // Nothing outside the swap writes the field. So when the loop ends, the stored
                // list equals the snapshot that was checked, with exactly this one change applied.
                do {
                    comparand = inValue;
                    System.EventHandler<UpdateCustmrkupCompletedEventArgs> found = ((System.EventHandler<UpdateCustmrkupCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgi, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<UpdateCustmrkupCompletedEventArgs> inValue = this.abgi;
                System.EventHandler<UpdateCustmrkupCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<UpdateCustmrkupCompletedEventArgs> found = ((System.EventHandler<UpdateCustmrkupCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgi, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same lock-free pattern for the cancelled-contract completion. Its field is kept apart
        /// from every other event's field.
        /// </summary>
        public event System.EventHandler<GetContractCancelledCompletedEventArgs> GetContractCancelledCompleted {
            add {
                System.EventHandler<GetContractCancelledCompletedEventArgs> inValue = this.abgj;
                System.EventHandler<GetContractCancelledCompletedEventArgs> comparand;
                // Subscribers that are added and never removed stay referenced by this client as
                // long as it lives.
                do {
                    comparand = inValue;
                    System.EventHandler<GetContractCancelledCompletedEventArgs> found = ((System.EventHandler<GetContractCancelledCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgj, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetContractCancelledCompletedEventArgs> inValue = this.abgj;
                System.EventHandler<GetContractCancelledCompletedEventArgs> comparand;
                // Removal compares delegates by target and method. A different delegate instance
                // built from the same method on the same object still matches and is removed.
                do {
                    comparand = inValue;
                    System.EventHandler<GetContractCancelledCompletedEventArgs> found = ((System.EventHandler<GetContractCancelledCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgj, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the file path name completion.
        /// </summary>
        public event System.EventHandler<GetfilepathnameCompletedEventArgs> GetfilepathnameCompleted {
            add {
                System.EventHandler<GetfilepathnameCompletedEventArgs> inValue = this.abgk;
                System.EventHandler<GetfilepathnameCompletedEventArgs> comparand;
                // An add that races with a remove on this same event stays consistent. Both run
                // retry loops against the same field, and only one swap can succeed per snapshot.
                do {
                    comparand = inValue;
                    System.EventHandler<GetfilepathnameCompletedEventArgs> found = ((System.EventHandler<GetfilepathnameCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgk, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetfilepathnameCompletedEventArgs> inValue = this.abgk;
                System.EventHandler<GetfilepathnameCompletedEventArgs> comparand;
                // Removing from an empty list means the snapshot is null. Remove then gives back
                // null, and the swap stores null over null.
                do {
                    comparand = inValue;
                    System.EventHandler<GetfilepathnameCompletedEventArgs> found = ((System.EventHandler<GetfilepathnameCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgk, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the firm behaviour completion.
        /// </summary>
        public event System.EventHandler<GetfirmBehaviourCompletedEventArgs> GetfirmBehaviourCompleted {
            add {
                System.EventHandler<GetfirmBehaviourCompletedEventArgs> inValue = this.abgl;
                System.EventHandler<GetfirmBehaviourCompletedEventArgs> comparand;
                // The snapshot is local to this call, so handlers already running while an add is
                // in progress see the old list.
                do {
                    comparand = inValue;
                    System.EventHandler<GetfirmBehaviourCompletedEventArgs> found = ((System.EventHandler<GetfirmBehaviourCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgl, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetfirmBehaviourCompletedEventArgs> inValue = this.abgl;
                System.EventHandler<GetfirmBehaviourCompletedEventArgs> comparand;
                // A handler removed here can still run once if the event was already being raised
                // from the earlier list.
                do {
                    comparand = inValue;
                    System.EventHandler<GetfirmBehaviourCompletedEventArgs> found = ((System.EventHandler<GetfirmBehaviourCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgl, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the batch number completion.
        /// </summary>
        public event System.EventHandler<GetBatchnoCompletedEventArgs> GetBatchnoCompleted {
            add {
                System.EventHandler<GetBatchnoCompletedEventArgs> inValue = this.abgm;
                System.EventHandler<GetBatchnoCompletedEventArgs> comparand;
                // Each pass allocates a new delegate list. Under heavy contention that means more
                // allocations, but no wrong result.
                do {
                    comparand = inValue;
                    System.EventHandler<GetBatchnoCompletedEventArgs> found = ((System.EventHandler<GetBatchnoCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgm, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetBatchnoCompletedEventArgs> inValue = this.abgm;
                System.EventHandler<GetBatchnoCompletedEventArgs> comparand;
                // The loop ends on the first pass when no other thread touched the field.
                do {
                    comparand = inValue;
                    System.EventHandler<GetBatchnoCompletedEventArgs> found = ((System.EventHandler<GetBatchnoCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgm, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the net rate completion.
        /// </summary>
        public event System.EventHandler<GetnetRateCompletedEventArgs> GetnetRateCompleted {
            add {
                System.EventHandler<GetnetRateCompletedEventArgs> inValue = this.abgn;
                System.EventHandler<GetnetRateCompletedEventArgs> comparand;
                // The result of Combine must be cast back to the typed handler. Combine returns
                // the base delegate type, and the field holds only this event's handler type.
                do {
                    comparand = inValue;
                    System.EventHandler<GetnetRateCompletedEventArgs> found = ((System.EventHandler<GetnetRateCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgn, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetnetRateCompletedEventArgs> inValue = this.abgn;
                System.EventHandler<GetnetRateCompletedEventArgs> comparand;
                // The same cast applies after Remove. A null result passes through the cast as
                // null.
                do {
                    comparand = inValue;
                    System.EventHandler<GetnetRateCompletedEventArgs> found = ((System.EventHandler<GetnetRateCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgn, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the client list completion. It is kept separate from the checked-client
        /// event that follows.
        /// </summary>
        public event System.EventHandler<getClientlistCompletedEventArgs> getClientlistCompleted {
            add {
                System.EventHandler<getClientlistCompletedEventArgs> inValue = this.abgo;
                System.EventHandler<getClientlistCompletedEventArgs> comparand;
                // Combining with a null snapshot returns the value itself. So the first subscriber
                // is stored directly, without building a list.
                do {
                    comparand = inValue;
                    System.EventHandler<getClientlistCompletedEventArgs> found = ((System.EventHandler<getClientlistCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgo, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<getClientlistCompletedEventArgs> inValue = this.abgo;
                System.EventHandler<getClientlistCompletedEventArgs> comparand;
                // Remove works the same way whatever handlers other code subscribed. Only the
                // matching entry is dropped.
                do {
                    comparand = inValue;
                    System.EventHandler<getClientlistCompletedEventArgs> found = ((System.EventHandler<getClientlistCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgo, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the checked-client completion, over its own field.
        /// </summary>
        public event System.EventHandler<getcheckedclientCompletedEventArgs> getcheckedclientCompleted {
            add {
                System.EventHandler<getcheckedclientCompletedEventArgs> inValue = this.abgp;
                System.EventHandler<getcheckedclientCompletedEventArgs> comparand;
                // Concurrent subscribers from different threads are all kept. Their order is the
                // order in which their swaps succeeded.
                do {
                    comparand = inValue;
                    System.EventHandler<getcheckedclientCompletedEventArgs> found = ((System.EventHandler<getcheckedclientCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgp, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<getcheckedclientCompletedEventArgs> inValue = this.abgp;
                System.EventHandler<getcheckedclientCompletedEventArgs> comparand;
                // If the swap fails, the loop repeats the remove against the newest list.
                do {
                    comparand = inValue;
                    System.EventHandler<getcheckedclientCompletedEventArgs> found = ((System.EventHandler<getcheckedclientCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgp, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the institutional summary completion.
        /// </summary>
        public event System.EventHandler<GetInstitutionalsummaryCompletedEventArgs> GetInstitutionalsummaryCompleted {
            add {
                System.EventHandler<GetInstitutionalsummaryCompletedEventArgs> inValue = this.abgq;
                System.EventHandler<GetInstitutionalsummaryCompletedEventArgs> comparand;
                // No lock is held, so an add never blocks a thread that is raising this event.
                do {
                    comparand = inValue;
                    System.EventHandler<GetInstitutionalsummaryCompletedEventArgs> found = ((System.EventHandler<GetInstitutionalsummaryCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgq, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetInstitutionalsummaryCompletedEventArgs> inValue = this.abgq;
                System.EventHandler<GetInstitutionalsummaryCompletedEventArgs> comparand;
                // The remove retry follows the same rules as the add retry.
                do {
                    comparand = inValue;
                    System.EventHandler<GetInstitutionalsummaryCompletedEventArgs> found = ((System.EventHandler<GetInstitutionalsummaryCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgq, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the family completion.
        /// </summary>
        public event System.EventHandler<getfamilyCompletedEventArgs> getfamilyCompleted {
            add {
                System.EventHandler<getfamilyCompletedEventArgs> inValue = this.abgr;
                System.EventHandler<getfamilyCompletedEventArgs> comparand;
                // Duplicate subscriptions are not filtered out here. Callers that subscribe again
                // for each request add one more call per completion each time.
                do {
                    comparand = inValue;
                    System.EventHandler<getfamilyCompletedEventArgs> found = ((System.EventHandler<getfamilyCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgr, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<getfamilyCompletedEventArgs> inValue = this.abgr;
                System.EventHandler<getfamilyCompletedEventArgs> comparand;
                // Each remove takes out one entry. Unsubscribing once after several subscribes
                // leaves the remaining copies in place.
                do {
                    comparand = inValue;
                    System.EventHandler<getfamilyCompletedEventArgs> found = ((System.EventHandler<getfamilyCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgr, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the institutional update completion.
        /// </summary>
        public event System.EventHandler<ExecuteInstupdateCompletedEventArgs> ExecuteInstupdateCompleted {
            add {
                System.EventHandler<ExecuteInstupdateCompletedEventArgs> inValue = this.abgs;
                System.EventHandler<ExecuteInstupdateCompletedEventArgs> comparand;
                // A swap fails only if the field changed since the snapshot. The retry then runs
                // against that newer list.
                do {
                    comparand = inValue;
                    System.EventHandler<ExecuteInstupdateCompletedEventArgs> found = ((System.EventHandler<ExecuteInstupdateCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgs, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<ExecuteInstupdateCompletedEventArgs> inValue = this.abgs;
                System.EventHandler<ExecuteInstupdateCompletedEventArgs> comparand;
                // The remove never touches the fields of other events.
                do {
                    comparand = inValue;
                    System.EventHandler<ExecuteInstupdateCompletedEventArgs> found = ((System.EventHandler<ExecuteInstupdateCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgs, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the cash turnover procedure completion.
        /// </summary>
        public event System.EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs> ExecuteProcCashTurnbrokCompleted {
            add {
                System.EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs> inValue = this.abgt;
                System.EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs> comparand;
                // Handlers may be added while a call is already in progress. Whether they see that
                // call's completion depends on whether the add finished before the event was
                // raised.
                do {
                    comparand = inValue;
                    System.EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs> found = ((System.EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgt, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs> inValue = this.abgt;
                System.EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs> comparand;
                // Same guarantee on removal: a remove that finishes first stops this handler from
                // being called for the next completion.
                do {
                    comparand = inValue;
                    System.EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs> found = ((System.EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgt, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the unmark procedure completion.
        /// </summary>
        public event System.EventHandler<ExecuteProcinstunmarkCompletedEventArgs> ExecuteProcinstunmarkCompleted {
            add {
                System.EventHandler<ExecuteProcinstunmarkCompletedEventArgs> inValue = this.abgu;
                System.EventHandler<ExecuteProcinstunmarkCompletedEventArgs> comparand;
                // Both accessors go through a single field, which keeps add and remove atomic with
                // respect to each other.
                do {
                    comparand = inValue;
                    System.EventHandler<ExecuteProcinstunmarkCompletedEventArgs> found = ((System.EventHandler<ExecuteProcinstunmarkCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgu, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<ExecuteProcinstunmarkCompletedEventArgs> inValue = this.abgu;
                System.EventHandler<ExecuteProcinstunmarkCompletedEventArgs> comparand;
                // The remove retries until its swap is applied to the current list.
                do {
                    comparand = inValue;
                    System.EventHandler<ExecuteProcinstunmarkCompletedEventArgs> found = ((System.EventHandler<ExecuteProcinstunmarkCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgu, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the cash market restore completion. It is kept separate from the
        /// restore event that follows.
        /// </summary>
        public event System.EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs> ExecuteProcCashRestoremarketCompleted {
            add {
                System.EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs> inValue = this.abgv;
                System.EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs> comparand;
                // Subscribing to this event does not subscribe to the other restore completion.
                do {
                    comparand = inValue;
                    System.EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs> found = ((System.EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgv, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs> inValue = this.abgv;
                System.EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs> comparand;
                // The remove gives the same retry guarantee as the add.
                do {
                    comparand = inValue;
                    System.EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs> found = ((System.EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgv, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the other market restore completion, over its own field.
        /// </summary>
        public event System.EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs> ExecuteProcFoRestoremarketCompleted {
            add {
                System.EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs> inValue = this.abgw;
                System.EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs> comparand;
                // Snapshot, combine and swap repeat until no concurrent change gets in between.
                do {
                    comparand = inValue;
                    System.EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs> found = ((System.EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgw, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs> inValue = this.abgw;
                System.EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs> comparand;
                // Removing a handler that was only added to the other restore event has no effect
                // here.
                do {
                    comparand = inValue;
                    System.EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs> found = ((System.EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgw, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the file completion named in this event.
        /// </summary>
        public event System.EventHandler<GetBSE6a7afileCompletedEventArgs> GetBSE6a7afileCompleted {
            add {
                System.EventHandler<GetBSE6a7afileCompletedEventArgs> inValue = this.abgx;
                System.EventHandler<GetBSE6a7afileCompletedEventArgs> comparand;
                // The loop keeps every concurrent add.
                do {
                    comparand = inValue;
                    System.EventHandler<GetBSE6a7afileCompletedEventArgs> found = ((System.EventHandler<GetBSE6a7afileCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgx, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetBSE6a7afileCompletedEventArgs> inValue = this.abgx;
                System.EventHandler<GetBSE6a7afileCompletedEventArgs> comparand;
                // The loop keeps every concurrent remove.
                do {
                    comparand = inValue;
                    System.EventHandler<GetBSE6a7afileCompletedEventArgs> found = ((System.EventHandler<GetBSE6a7afileCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgx, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the order details with trade completion.
        /// </summary>
        public event System.EventHandler<GetOrddetwithTradeCompletedEventArgs> GetOrddetwithTradeCompleted {
            add {
                System.EventHandler<GetOrddetwithTradeCompletedEventArgs> inValue = this.abgy;
                System.EventHandler<GetOrddetwithTradeCompletedEventArgs> comparand;
                // The add merges into whatever list is current when the swap succeeds.
                do {
                    comparand = inValue;
                    System.EventHandler<GetOrddetwithTradeCompletedEventArgs> found = ((System.EventHandler<GetOrddetwithTradeCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgy, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetOrddetwithTradeCompletedEventArgs> inValue = this.abgy;
                System.EventHandler<GetOrddetwithTradeCompletedEventArgs> comparand;
                // The remove does the same for its own change.
                do {
                    comparand = inValue;
                    System.EventHandler<GetOrddetwithTradeCompletedEventArgs> found = ((System.EventHandler<GetOrddetwithTradeCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgy, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the order-wise details completion.
        /// </summary>
        public event System.EventHandler<GetOrderwisedetailsCompletedEventArgs> GetOrderwisedetailsCompleted {
            add {
                System.EventHandler<GetOrderwisedetailsCompletedEventArgs> inValue = this.abgz;
                System.EventHandler<GetOrderwisedetailsCompletedEventArgs> comparand;
                // This event's handlers are independent of the previous order event's handlers.
                do {
                    comparand = inValue;
                    System.EventHandler<GetOrderwisedetailsCompletedEventArgs> found = ((System.EventHandler<GetOrderwisedetailsCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgz, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetOrderwisedetailsCompletedEventArgs> inValue = this.abgz;
                System.EventHandler<GetOrderwisedetailsCompletedEventArgs> comparand;
                // The remove retries on contention, as above.
                do {
                    comparand = inValue;
                    System.EventHandler<GetOrderwisedetailsCompletedEventArgs> found = ((System.EventHandler<GetOrderwisedetailsCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abgz, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
        
        /// <summary>
        /// Same pattern for the client cumulative order details completion, the last event in this
        /// class.
        /// </summary>
        public event System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> GetClientCumulativeorddetCompleted {
            add {
                System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> inValue = this.abha;
                System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> comparand;
                // The first pass succeeds when there is no contention.
                do {
                    comparand = inValue;
                    System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> found = ((System.EventHandler<GetClientCumulativeorddetCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abha, found, comparand);
                }
                while ((inValue != comparand));
            }
            remove {
                System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> inValue = this.abha;
                System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> comparand;
                // When this loop ends, exactly one matching entry is gone, or the list is
                // unchanged if there was no match.
                do {
                    comparand = inValue;
                    System.EventHandler<GetClientCumulativeorddetCompletedEventArgs> found = ((System.EventHandler<GetClientCumulativeorddetCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.abha, found, comparand);
                }
                while ((inValue != comparand));
            }
        }
    }
}
