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
        public event System.EventHandler<getActualDematDataDosFileCompletedEventArgs> getActualDematDataDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation GetInterSettlementTransfer completes.
        /// </summary>
        public event System.EventHandler<GetInterSettlementTransferCompletedEventArgs> GetInterSettlementTransferCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getInterSettlementDosFile completes.
        /// </summary>
        public event System.EventHandler<getInterSettlementDosFileCompletedEventArgs> getInterSettlementDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getAMLDosFile completes.
        /// </summary>
        public event System.EventHandler<getAMLDosFileCompletedEventArgs> getAMLDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getChequeDosFile completes.
        /// </summary>
        public event System.EventHandler<getChequeDosFileCompletedEventArgs> getChequeDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getCTCLDosFile completes.
        /// </summary>
        public event System.EventHandler<getCTCLDosFileCompletedEventArgs> getCTCLDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getMVMDosFile completes.
        /// </summary>
        public event System.EventHandler<getMVMDosFileCompletedEventArgs> getMVMDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getHolidayDosFile completes.
        /// </summary>
        public event System.EventHandler<getHolidayDosFileCompletedEventArgs> getHolidayDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getInvestorDosFile completes.
        /// </summary>
        public event System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompleted;
        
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
        public event System.EventHandler<derpossummaryCompletedEventArgs> derpossummaryCompleted;
    }
}
