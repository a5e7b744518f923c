namespace FenraTo.MainReportProxy {
    using System;
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// Occurs when the getExchangewisedrcr operation completes.
        /// </summary>
        public event System.EventHandler<getExchangewisedrcrCompletedEventArgs> getExchangewisedrcrCompleted {
            // Adding the same handler twice puts it in the list twice, so it runs twice per
            // completion. One remove takes away only one of the copies.
            add {
                // The field is read once into a local so that every retry works from a single
                // snapshot. A fresh read between Combine and CompareExchange could compare against
                // a value that the combined list was not built from.
                System.EventHandler<getExchangewisedrcrCompletedEventArgs> inst = this.absb;
                System.EventHandler<getExchangewisedrcrCompletedEventArgs> newInst;
                do {
                    // The snapshot is copied before combining because CompareExchange needs the
                    // exact reference the new list was derived from. Equality here is by
                    // reference, not by the handlers contained.
                    newInst = inst;
                    // Delegate.Combine never changes its arguments and returns a new invocation
                    // list. The field therefore still holds the old list until the exchange below
                    // succeeds, and readers never see a half-built list.
                    System.EventHandler<getExchangewisedrcrCompletedEventArgs> composed = ((System.EventHandler<getExchangewisedrcrCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    // CompareExchange writes the combined list only if the field still holds the
                    // snapshot taken on the previous line, and it always returns the value it
                    // found. When another thread subscribed or unsubscribed in between, the
                    // returned value differs from the snapshot and the loop retries with it.
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absb, composed, newInst);
                } while ((inst != newInst));
            }
            // Removing a null handler, or one that was never added, leaves the list unchanged and
            // throws nothing.
            remove {
                // Removing the only remaining handler makes Delegate.Remove return null. That null
                // is what gets stored, so anything raising this event has to test the field for
                // null first.
                System.EventHandler<getExchangewisedrcrCompletedEventArgs> inst = this.absb;
                System.EventHandler<getExchangewisedrcrCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    // Delegate.Remove drops the last occurrence of the handler from the list. If
                    // the handler is not in the list, the same list comes back, and the exchange
                    // simply writes back what was already there.
                    System.EventHandler<getExchangewisedrcrCompletedEventArgs> composed = ((System.EventHandler<getExchangewisedrcrCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    // Publishing through CompareExchange rather than a plain assignment keeps a
                    // concurrent add from being lost. A plain write could overwrite a list that
                    // another thread had just stored.
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absb, composed, newInst);
                } while ((inst != newInst));
            }
        }
        
        /// <summary>
        /// Occurs when the getExchangewisedrcrDosFile operation completes.
        /// </summary>
        public event System.EventHandler<getExchangewisedrcrDosFileCompletedEventArgs> getExchangewisedrcrDosFileCompleted {
            // Every completion event has its own backing field. Pointing two accessors at one
            // field would merge their subscriber lists, and handlers would be invoked with the
            // wrong event-args type.
            add {
                System.EventHandler<getExchangewisedrcrDosFileCompletedEventArgs> inst = this.absc;
                System.EventHandler<getExchangewisedrcrDosFileCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getExchangewisedrcrDosFileCompletedEventArgs> composed = ((System.EventHandler<getExchangewisedrcrDosFileCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    // Under contention the loop can spin a few times, but each failed pass means
                    // another thread's change went through. The loop never blocks and takes no
                    // lock.
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absc, composed, newInst);
                } while ((inst != newInst));
            }
            // Removal follows the same snapshot, build and exchange order as add. The two are safe
            // to run concurrently on the same event from different threads.
            remove {
                System.EventHandler<getExchangewisedrcrDosFileCompletedEventArgs> inst = this.absc;
                System.EventHandler<getExchangewisedrcrDosFileCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getExchangewisedrcrDosFileCompletedEventArgs> composed = ((System.EventHandler<getExchangewisedrcrDosFileCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absc, composed, newInst);
                } while ((inst != newInst));
            }
        }
        
        /// <summary>
        /// Occurs when the getMultiFirmTrial operation completes.
        /// </summary>
        public event System.EventHandler<getMultiFirmTrialCompletedEventArgs> getMultiFirmTrialCompleted {
            // Adding a null handler leaves the field as it was, because Delegate.Combine with a
            // null operand returns the other operand.
            add {
                System.EventHandler<getMultiFirmTrialCompletedEventArgs> inst = this.absd;
                System.EventHandler<getMultiFirmTrialCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getMultiFirmTrialCompletedEventArgs> composed = ((System.EventHandler<getMultiFirmTrialCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    // The cast on the previous line is needed because Delegate.Combine returns the
                    // base Delegate type. It cannot fail here, since both operands share this
                    // event's handler type.
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absd, composed, newInst);
                } while ((inst != newInst));
            }
            // Unsubscribe from this event when a view closes. Otherwise the client keeps a
            // reference to the handler's target for as long as the client itself lives.
            remove {
                System.EventHandler<getMultiFirmTrialCompletedEventArgs> inst = this.absd;
                System.EventHandler<getMultiFirmTrialCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getMultiFirmTrialCompletedEventArgs> composed = ((System.EventHandler<getMultiFirmTrialCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absd, composed, newInst);
                } while ((inst != newInst));
            }
        }
        
        /// <summary>
        /// Occurs when the getDosFile operation completes.
        /// </summary>
        public event System.EventHandler<getDosFileCompletedEventArgs> getDosFileCompleted {
            // The loop leaves the field in a state that reflects every add and remove that
            // returned. Which thread's change lands first is not fixed, so handler order is not
            // defined across threads.
            add {
                System.EventHandler<getDosFileCompletedEventArgs> inst = this.abse;
                System.EventHandler<getDosFileCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getDosFileCompletedEventArgs> composed = ((System.EventHandler<getDosFileCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    // If this exchange fails, the list built on the line above is discarded and
                    // rebuilt from the newer value. A retry costs one allocation and never leaves
                    // a partial write behind.
                    inst = System.Threading.Interlocked.CompareExchange(ref this.abse, composed, newInst);
                } while ((inst != newInst));
            }
            remove {
                System.EventHandler<getDosFileCompletedEventArgs> inst = this.abse;
                System.EventHandler<getDosFileCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getDosFileCompletedEventArgs> composed = ((System.EventHandler<getDosFileCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.abse, composed, newInst);
                } while ((inst != newInst));
            }
        }
        
        /// <summary>
        /// Occurs when the getMultiTrialDosFile operation completes.
        /// </summary>
        public event System.EventHandler<getMultiTrialDosFileCompletedEventArgs> getMultiTrialDosFileCompleted {
            // Within a single thread, handlers run in the order they were added, because Combine
            // appends the new handler to the end of the invocation list.
            add {
                System.EventHandler<getMultiTrialDosFileCompletedEventArgs> inst = this.absf;
                System.EventHandler<getMultiTrialDosFileCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getMultiTrialDosFileCompletedEventArgs> composed = ((System.EventHandler<getMultiTrialDosFileCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absf, composed, newInst);
                } while ((inst != newInst));
            }
            remove {
                System.EventHandler<getMultiTrialDosFileCompletedEventArgs> inst = this.absf;
                System.EventHandler<getMultiTrialDosFileCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getMultiTrialDosFileCompletedEventArgs> composed = ((System.EventHandler<getMultiTrialDosFileCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absf, composed, newInst);
                } while ((inst != newInst));
            }
        }
        
        /// <summary>
        /// Occurs when the getCurForthDosFile operation completes.
        /// </summary>
        public event System.EventHandler<getCurForthDosFileCompletedEventArgs> getCurForthDosFileCompleted {
            // The accessor bodies only maintain the subscriber list. They do not start or cancel
            // the operation, and subscribing after a call completes does not replay its result.
            add {
                System.EventHandler<getCurForthDosFileCompletedEventArgs> inst = this.absg;
                System.EventHandler<getCurForthDosFileCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getCurForthDosFileCompletedEventArgs> composed = ((System.EventHandler<getCurForthDosFileCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absg, composed, newInst);
                } while ((inst != newInst));
            }
            remove {
                System.EventHandler<getCurForthDosFileCompletedEventArgs> inst = this.absg;
                System.EventHandler<getCurForthDosFileCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getCurForthDosFileCompletedEventArgs> composed = ((System.EventHandler<getCurForthDosFileCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absg, composed, newInst);
                } while ((inst != newInst));
            }
        }
        
        /// <summary>
        /// Occurs when the getClientBillList operation completes.
        /// </summary>
        public event System.EventHandler<getClientBillListCompletedEventArgs> getClientBillListCompleted {
            // A handler that throws stops the remaining handlers in the list from running when the
            // event is raised. Adding or removing handlers here does not change that.
            add {
                System.EventHandler<getClientBillListCompletedEventArgs> inst = this.absh;
                System.EventHandler<getClientBillListCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getClientBillListCompletedEventArgs> composed = ((System.EventHandler<getClientBillListCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absh, composed, newInst);
                } while ((inst != newInst));
            }
            remove {
                System.EventHandler<getClientBillListCompletedEventArgs> inst = this.absh;
                System.EventHandler<getClientBillListCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getClientBillListCompletedEventArgs> composed = ((System.EventHandler<getClientBillListCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absh, composed, newInst);
                } while ((inst != newInst));
            }
        }
        
        /// <summary>
        /// Occurs when the GetClientBill operation completes.
        /// </summary>
        public event System.EventHandler<GetClientBillCompletedEventArgs> GetClientBillCompleted {
            // The event name uses a capitalised operation name while its neighbours do not.
            // Subscribers must match the name exactly as declared.
            add {
                System.EventHandler<GetClientBillCompletedEventArgs> inst = this.absi;
                System.EventHandler<GetClientBillCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<GetClientBillCompletedEventArgs> composed = ((System.EventHandler<GetClientBillCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absi, composed, newInst);
                } while ((inst != newInst));
            }
            remove {
                System.EventHandler<GetClientBillCompletedEventArgs> inst = this.absi;
                System.EventHandler<GetClientBillCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<GetClientBillCompletedEventArgs> composed = ((System.EventHandler<GetClientBillCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absi, composed, newInst);
                } while ((inst != newInst));
            }
        }
        
        /// <summary>
        /// Occurs when the getClientBillDosPrint operation completes.
        /// </summary>
        public event System.EventHandler<getClientBillDosPrintCompletedEventArgs> getClientBillDosPrintCompleted {
            // Removing a handler while the event is being raised does not affect that raise. The
            // raise works on the list it already read, and the new list applies from the next one.
            add {
                System.EventHandler<getClientBillDosPrintCompletedEventArgs> inst = this.absj;
                System.EventHandler<getClientBillDosPrintCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getClientBillDosPrintCompletedEventArgs> composed = ((System.EventHandler<getClientBillDosPrintCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absj, composed, newInst);
                } while ((inst != newInst));
            }
            remove {
                System.EventHandler<getClientBillDosPrintCompletedEventArgs> inst = this.absj;
                System.EventHandler<getClientBillDosPrintCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getClientBillDosPrintCompletedEventArgs> composed = ((System.EventHandler<getClientBillDosPrintCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absj, composed, newInst);
                } while ((inst != newInst));
            }
        }
        
        /// <summary>
        /// Occurs when the getFinanceBillDosFile operation completes.
        /// </summary>
        public event System.EventHandler<getFinanceBillDosFileCompletedEventArgs> getFinanceBillDosFileCompleted {
            // Each pass of the loop allocates a new invocation list, so subscribe once per view
            // rather than in code that runs per request.
            add {
                System.EventHandler<getFinanceBillDosFileCompletedEventArgs> inst = this.absk;
                System.EventHandler<getFinanceBillDosFileCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getFinanceBillDosFileCompletedEventArgs> composed = ((System.EventHandler<getFinanceBillDosFileCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absk, composed, newInst);
                } while ((inst != newInst));
            }
            remove {
                System.EventHandler<getFinanceBillDosFileCompletedEventArgs> inst = this.absk;
                System.EventHandler<getFinanceBillDosFileCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<getFinanceBillDosFileCompletedEventArgs> composed = ((System.EventHandler<getFinanceBillDosFileCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absk, composed, newInst);
                } while ((inst != newInst));
            }
        }
        
        /// <summary>
        /// Occurs when the GetDataMarginexcircallPDF operation completes.
        /// </summary>
        public event System.EventHandler<GetDataMarginexcircallPDFCompletedEventArgs> GetDataMarginexcircallPDFCompleted {
            // Handlers must be the exact instance that was added for removal to work. A new lambda
            // with the same body does not match, and the remove becomes a no-op.
            add {
                System.EventHandler<GetDataMarginexcircallPDFCompletedEventArgs> inst = this.absl;
                System.EventHandler<GetDataMarginexcircallPDFCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<GetDataMarginexcircallPDFCompletedEventArgs> composed = ((System.EventHandler<GetDataMarginexcircallPDFCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absl, composed, newInst);
                } while ((inst != newInst));
            }
            remove {
                System.EventHandler<GetDataMarginexcircallPDFCompletedEventArgs> inst = this.absl;
                System.EventHandler<GetDataMarginexcircallPDFCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<GetDataMarginexcircallPDFCompletedEventArgs> composed = ((System.EventHandler<GetDataMarginexcircallPDFCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absl, composed, newInst);
                } while ((inst != newInst));
            }
        }
        
        /// <summary>
        /// Occurs when the Marginexcircall operation completes.
        /// </summary>
        public event System.EventHandler<MarginexcircallCompletedEventArgs> MarginexcircallCompleted {
            // Combine and Remove compare handlers by target and method. Two subscriptions from
            // different instances of the same class are therefore distinct entries.
            add {
                System.EventHandler<MarginexcircallCompletedEventArgs> inst = this.absm;
                System.EventHandler<MarginexcircallCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<MarginexcircallCompletedEventArgs> composed = ((System.EventHandler<MarginexcircallCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absm, composed, newInst);
                } while ((inst != newInst));
            }
            remove {
                System.EventHandler<MarginexcircallCompletedEventArgs> inst = this.absm;
                System.EventHandler<MarginexcircallCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<MarginexcircallCompletedEventArgs> composed = ((System.EventHandler<MarginexcircallCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.absm, composed, newInst);
                } while ((inst != newInst));
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread. Results carries two entries: the zip result at index 0
        /// and the csv file name at index 1.
        /// </summary>
        public event EventHandler<MargincsvexportCompletedEventArgs> MargincsvexportCompleted;
        
        /// <summary>
        /// Occurs when the GetMarginEmailDetails operation completes.
        /// </summary>
        public event System.EventHandler<GetMarginEmailDetailsCompletedEventArgs> GetMarginEmailDetailsCompleted {
            // An empty list is represented by null, not by an empty delegate. Code raising the
            // event should copy the field to a local before testing it, so a concurrent remove
            // cannot null it between the test and the call.
            add {
                System.EventHandler<GetMarginEmailDetailsCompletedEventArgs> inst = this.abso;
                System.EventHandler<GetMarginEmailDetailsCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<GetMarginEmailDetailsCompletedEventArgs> composed = ((System.EventHandler<GetMarginEmailDetailsCompletedEventArgs>)(System.Delegate.Combine(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.abso, composed, newInst);
                } while ((inst != newInst));
            }
            remove {
                System.EventHandler<GetMarginEmailDetailsCompletedEventArgs> inst = this.abso;
                System.EventHandler<GetMarginEmailDetailsCompletedEventArgs> newInst;
                do {
                    newInst = inst;
                    System.EventHandler<GetMarginEmailDetailsCompletedEventArgs> composed = ((System.EventHandler<GetMarginEmailDetailsCompletedEventArgs>)(System.Delegate.Remove(newInst, value)));
                    inst = System.Threading.Interlocked.CompareExchange(ref this.abso, composed, newInst);
                } while ((inst != newInst));
            }
        }

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<MarginClientListCompletedEventArgs> MarginClientListCompleted;

        public event EventHandler<MarginclientdigitallistCompletedEventArgs> MarginclientdigitallistCompleted;







        /// <summary>
        /// Results holds the zip result at index 0 and the download location at index 1. Handlers
        /// read them by position, so the order of the array built below must not change.
        /// </summary>
        public event EventHandler<MarginStatusDeclarationDetCompletedEventArgs> MarginStatusDeclarationDetCompleted;
    }
}
