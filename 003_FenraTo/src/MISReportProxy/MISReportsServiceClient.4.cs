namespace FenraTo.MISReportProxy {
    using System;
    using System.ServiceModel;
    using System.CodeDom.Compiler;
    using System.Collections.Generic;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MISReportProxy.MISReportsService>, FenraTo.MISReportProxy.MISReportsService {
        
        /// <summary>
        /// Subscribers are notified when the asynchronous ledger and stock clearance request
        /// completes. Adding and removing handlers never takes a lock. Concurrent subscribers on
        /// different threads cannot lose each other's handler, because every change is published
        /// with a compare-and-swap retry loop.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs> getClientLedgerAndStockClearanceDetailsCompleted {
            // Handlers run in the order they were added. Adding the same handler twice makes it
            // run twice per completion. Adding null leaves the list as it was, because
            // Delegate.Combine with a null argument returns the other operand.
            add {
                System.EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs> getClientLedgerAndStockClearanceDetailsCompleted;
                // The snapshot is read once, outside the loop. Each failed exchange hands back the
                // newer value, so the field does not need to be read again on retry.
                getClientLedgerAndStockClearanceDetailsCompleted = this.acvt;
                System.EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs> getClientLedgerAndStockClearanceDetailsCompleted2;
                do {
                    // Remember the exact instance the new list is built from. The exchange below
                    // succeeds only if the field still holds this same reference.
                    getClientLedgerAndStockClearanceDetailsCompleted2 = getClientLedgerAndStockClearanceDetailsCompleted;
                    // Delegate.Combine builds a new invocation list and leaves the snapshot
                    // untouched. A handler already being invoked from the old list is not
                    // affected. If the field is null, the result is just the new handler.
                    System.EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs>)(System.Delegate.Combine(getClientLedgerAndStockClearanceDetailsCompleted2, value)));
                    // CompareExchange stores the new list only when the field still equals the
                    // snapshot, and always returns the value it found. If another thread changed
                    // the field in between, the returned value differs from the snapshot and the
                    // loop rebuilds from it. Without the loop, one of two racing subscriptions
                    // would be silently dropped.
                    getClientLedgerAndStockClearanceDetailsCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvt, value2, getClientLedgerAndStockClearanceDetailsCompleted2);
                } while ((getClientLedgerAndStockClearanceDetailsCompleted != getClientLedgerAndStockClearanceDetailsCompleted2));
            }
            // Removal mirrors subscription, with the same retry loop. Removing a handler that was
            // never added leaves the list unchanged, and the loop still ends after one successful
            // exchange.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs> getClientLedgerAndStockClearanceDetailsCompleted;
                // Read once. A failed exchange supplies the fresh value for the next attempt.
                getClientLedgerAndStockClearanceDetailsCompleted = this.acvt;
                System.EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs> getClientLedgerAndStockClearanceDetailsCompleted2;
                do {
                    getClientLedgerAndStockClearanceDetailsCompleted2 = getClientLedgerAndStockClearanceDetailsCompleted;
                    // Delegate.Remove drops only the last occurrence of the handler. A handler
                    // added twice must be removed twice. Removing the only handler yields null, so
                    // the field goes back to empty.
                    System.EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs>)(System.Delegate.Remove(getClientLedgerAndStockClearanceDetailsCompleted2, value)));
                    // Retry while another thread has changed the list since the snapshot.
                    // Otherwise a concurrent add could be undone by storing a list built from
                    // stale data.
                    getClientLedgerAndStockClearanceDetailsCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvt, value2, getClientLedgerAndStockClearanceDetailsCompleted2);
                } while ((getClientLedgerAndStockClearanceDetailsCompleted != getClientLedgerAndStockClearanceDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Subscription point for completion of the asynchronous fund and securities flush-out
        /// request. It follows the same lock-free add and remove rules as the ledger event above.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs> fundsecflushoutCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs> fundsecflushoutCompleted;
                // Snapshot of the current list. Each failed exchange replaces it with the value
                // actually found.
                fundsecflushoutCompleted = this.acvu;
                System.EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs> fundsecflushoutCompleted2;
                do {
                    fundsecflushoutCompleted2 = fundsecflushoutCompleted;
                    // Combine returns a new list, and adding null keeps the snapshot as it is.
                    System.EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs>)(System.Delegate.Combine(fundsecflushoutCompleted2, value)));
                    // The exchange succeeds only if no other thread has replaced the list since
                    // the snapshot. Otherwise the loop repeats with the returned value.
                    fundsecflushoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvu, value2, fundsecflushoutCompleted2);
                } while ((fundsecflushoutCompleted != fundsecflushoutCompleted2));
            }
            // Removing an absent handler is a no-op. Removing the last remaining handler leaves
            // the field null.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs> fundsecflushoutCompleted;
                fundsecflushoutCompleted = this.acvu;
                System.EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs> fundsecflushoutCompleted2;
                do {
                    fundsecflushoutCompleted2 = fundsecflushoutCompleted;
                    // Only the most recently added occurrence of the handler is removed.
                    System.EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs>)(System.Delegate.Remove(fundsecflushoutCompleted2, value)));
                    // Retry on contention so that a concurrent subscribe is not overwritten.
                    fundsecflushoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvu, value2, fundsecflushoutCompleted2);
                } while ((fundsecflushoutCompleted != fundsecflushoutCompleted2));
            }
        }
        
        /// <summary>
        /// Completion notice for the annexure request, with the same compare-and-swap subscription
        /// scheme.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.fundsecannexureCompletedEventArgs> fundsecannexureCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.fundsecannexureCompletedEventArgs> fundsecannexureCompleted;
                fundsecannexureCompleted = this.acvv;
                System.EventHandler<FenraTo.MISReportProxy.fundsecannexureCompletedEventArgs> fundsecannexureCompleted2;
                do {
                    fundsecannexureCompleted2 = fundsecannexureCompleted;
                    // If the field holds no handler yet, the combined result is the new handler
                    // alone.
                    System.EventHandler<FenraTo.MISReportProxy.fundsecannexureCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.fundsecannexureCompletedEventArgs>)(System.Delegate.Combine(fundsecannexureCompleted2, value)));
                    // A returned value different from the snapshot means a lost race, and the list
                    // is rebuilt from that value.
                    fundsecannexureCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvv, value2, fundsecannexureCompleted2);
                } while ((fundsecannexureCompleted != fundsecannexureCompleted2));
            }
            // Unsubscribing uses the identical retry loop. A handler subscribed twice needs two
            // removals.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.fundsecannexureCompletedEventArgs> fundsecannexureCompleted;
                fundsecannexureCompleted = this.acvv;
                System.EventHandler<FenraTo.MISReportProxy.fundsecannexureCompletedEventArgs> fundsecannexureCompleted2;
                do {
                    fundsecannexureCompleted2 = fundsecannexureCompleted;
                    System.EventHandler<FenraTo.MISReportProxy.fundsecannexureCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.fundsecannexureCompletedEventArgs>)(System.Delegate.Remove(fundsecannexureCompleted2, value)));
                    // Publish the shortened list only if the field is still the snapshot it was
                    // derived from.
                    fundsecannexureCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvv, value2, fundsecannexureCompleted2);
                } while ((fundsecannexureCompleted != fundsecannexureCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the per-client fund and securities flush-out request. Add and remove are
        /// lock-free and can be called from any thread.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs> clifundsecflushoutCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs> clifundsecflushoutCompleted;
                clifundsecflushoutCompleted = this.acvw;
                System.EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs> clifundsecflushoutCompleted2;
                do {
                    clifundsecflushoutCompleted2 = clifundsecflushoutCompleted;
                    // The existing list is never mutated, so a raise already in progress keeps
                    // using the list it read.
                    System.EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs>)(System.Delegate.Combine(clifundsecflushoutCompleted2, value)));
                    // The loop ends on the first exchange that finds the field still equal to the
                    // snapshot.
                    clifundsecflushoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvw, value2, clifundsecflushoutCompleted2);
                } while ((clifundsecflushoutCompleted != clifundsecflushoutCompleted2));
            }
            // Removal follows the same rule: rebuild from the latest value until the swap
            // succeeds.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs> clifundsecflushoutCompleted;
                clifundsecflushoutCompleted = this.acvw;
                System.EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs> clifundsecflushoutCompleted2;
                do {
                    clifundsecflushoutCompleted2 = clifundsecflushoutCompleted;
                    // Delegate.Remove returns the snapshot itself when the handler is not present.
                    System.EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs>)(System.Delegate.Remove(clifundsecflushoutCompleted2, value)));
                    // Compare-and-swap guards against a concurrent add being lost.
                    clifundsecflushoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvw, value2, clifundsecflushoutCompleted2);
                } while ((clifundsecflushoutCompleted != clifundsecflushoutCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the export request. Handlers run in subscription order.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs> findemexportCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs> findemexportCompleted;
                findemexportCompleted = this.acvx;
                System.EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs> findemexportCompleted2;
                do {
                    findemexportCompleted2 = findemexportCompleted;
                    // A duplicate subscription is appended again rather than ignored.
                    System.EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs>)(System.Delegate.Combine(findemexportCompleted2, value)));
                    // Retried when another thread changed the list between the read and the swap.
                    findemexportCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvx, value2, findemexportCompleted2);
                } while ((findemexportCompleted != findemexportCompleted2));
            }
            // Unsubscribe. An unknown handler leaves subscribers untouched.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs> findemexportCompleted;
                findemexportCompleted = this.acvx;
                System.EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs> findemexportCompleted2;
                do {
                    findemexportCompleted2 = findemexportCompleted;
                    // Only the last matching entry is dropped.
                    System.EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs>)(System.Delegate.Remove(findemexportCompleted2, value)));
                    // The swap is accepted only against the exact reference the removal was
                    // computed from.
                    findemexportCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvx, value2, findemexportCompleted2);
                } while ((findemexportCompleted != findemexportCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the BradeLin export request. It uses the same lock-free subscription
        /// pattern as the other events.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs> BradeLinfindemexportCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs> BradeLinfindemexportCompleted;
                BradeLinfindemexportCompleted = this.acvy;
                System.EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs> BradeLinfindemexportCompleted2;
                do {
                    BradeLinfindemexportCompleted2 = BradeLinfindemexportCompleted;
                    // New list built from the snapshot. Null input is absorbed by Combine.
                    System.EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs>)(System.Delegate.Combine(BradeLinfindemexportCompleted2, value)));
                    // Retry until no other subscriber has intervened.
                    BradeLinfindemexportCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvy, value2, BradeLinfindemexportCompleted2);
                } while ((BradeLinfindemexportCompleted != BradeLinfindemexportCompleted2));
            }
            // Removal with retry. Emptying the list sets the field back to null.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs> BradeLinfindemexportCompleted;
                BradeLinfindemexportCompleted = this.acvy;
                System.EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs> BradeLinfindemexportCompleted2;
                do {
                    BradeLinfindemexportCompleted2 = BradeLinfindemexportCompleted;
                    // Removing a handler that is not in the list returns the list unchanged.
                    System.EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs>)(System.Delegate.Remove(BradeLinfindemexportCompleted2, value)));
                    // Swap only if the field is unchanged since the snapshot.
                    BradeLinfindemexportCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvy, value2, BradeLinfindemexportCompleted2);
                } while ((BradeLinfindemexportCompleted != BradeLinfindemexportCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the request for the last cheque number and cash display.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs> lastchequenoAndShowCashCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs> lastchequenoAndShowCashCompleted;
                lastchequenoAndShowCashCompleted = this.acvz;
                System.EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs> lastchequenoAndShowCashCompleted2;
                do {
                    lastchequenoAndShowCashCompleted2 = lastchequenoAndShowCashCompleted;
                    // Combine allocates a fresh invocation list on every call.
                    System.EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs>)(System.Delegate.Combine(lastchequenoAndShowCashCompleted2, value)));
                    // A lost race returns the competing list, which becomes the next snapshot.
                    lastchequenoAndShowCashCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvz, value2, lastchequenoAndShowCashCompleted2);
                } while ((lastchequenoAndShowCashCompleted != lastchequenoAndShowCashCompleted2));
            }
            // Unsubscribe. A handler added twice must be removed twice.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs> lastchequenoAndShowCashCompleted;
                lastchequenoAndShowCashCompleted = this.acvz;
                System.EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs> lastchequenoAndShowCashCompleted2;
                do {
                    lastchequenoAndShowCashCompleted2 = lastchequenoAndShowCashCompleted;
                    System.EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs>)(System.Delegate.Remove(lastchequenoAndShowCashCompleted2, value)));
                    // The loop guarantees that concurrent add and remove calls both take effect.
                    lastchequenoAndShowCashCompleted = System.Threading.Interlocked.CompareExchange(ref this.acvz, value2, lastchequenoAndShowCashCompleted2);
                } while ((lastchequenoAndShowCashCompleted != lastchequenoAndShowCashCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the settlement master request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted;
                getSettlementmasterCompleted = this.acwa;
                System.EventHandler<FenraTo.MISReportProxy.getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted2;
                do {
                    getSettlementmasterCompleted2 = getSettlementmasterCompleted;
                    // Subscribing onto an empty field yields just this handler.
                    System.EventHandler<FenraTo.MISReportProxy.getSettlementmasterCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getSettlementmasterCompletedEventArgs>)(System.Delegate.Combine(getSettlementmasterCompleted2, value)));
                    // Publish only if nothing has changed since the snapshot, otherwise rebuild
                    // and retry.
                    getSettlementmasterCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwa, value2, getSettlementmasterCompleted2);
                } while ((getSettlementmasterCompleted != getSettlementmasterCompleted2));
            }
            // Same compare-and-swap loop, with Delegate.Remove in place of Combine.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted;
                getSettlementmasterCompleted = this.acwa;
                System.EventHandler<FenraTo.MISReportProxy.getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted2;
                do {
                    getSettlementmasterCompleted2 = getSettlementmasterCompleted;
                    // Removing the final handler leaves null in the field.
                    System.EventHandler<FenraTo.MISReportProxy.getSettlementmasterCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getSettlementmasterCompletedEventArgs>)(System.Delegate.Remove(getSettlementmasterCompleted2, value)));
                    // Retry so that a concurrent subscription is not discarded.
                    getSettlementmasterCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwa, value2, getSettlementmasterCompleted2);
                } while ((getSettlementmasterCompleted != getSettlementmasterCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the letter theme request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.getLetterThemeCompletedEventArgs> getLetterThemeCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.getLetterThemeCompletedEventArgs> getLetterThemeCompleted;
                getLetterThemeCompleted = this.acwb;
                System.EventHandler<FenraTo.MISReportProxy.getLetterThemeCompletedEventArgs> getLetterThemeCompleted2;
                do {
                    getLetterThemeCompleted2 = getLetterThemeCompleted;
                    // The snapshot list is left intact. Only the field is replaced on success.
                    System.EventHandler<FenraTo.MISReportProxy.getLetterThemeCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getLetterThemeCompletedEventArgs>)(System.Delegate.Combine(getLetterThemeCompleted2, value)));
                    // Equality of the returned value and the snapshot marks success.
                    getLetterThemeCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwb, value2, getLetterThemeCompleted2);
                } while ((getLetterThemeCompleted != getLetterThemeCompleted2));
            }
            // Unsubscribing an unknown handler has no effect.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.getLetterThemeCompletedEventArgs> getLetterThemeCompleted;
                getLetterThemeCompleted = this.acwb;
                System.EventHandler<FenraTo.MISReportProxy.getLetterThemeCompletedEventArgs> getLetterThemeCompleted2;
                do {
                    getLetterThemeCompleted2 = getLetterThemeCompleted;
                    // Drops the most recent matching entry only.
                    System.EventHandler<FenraTo.MISReportProxy.getLetterThemeCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getLetterThemeCompletedEventArgs>)(System.Delegate.Remove(getLetterThemeCompleted2, value)));
                    // A failed exchange supplies the newer list for the next pass.
                    getLetterThemeCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwb, value2, getLetterThemeCompleted2);
                } while ((getLetterThemeCompleted != getLetterThemeCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the exchange details request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsCompletedEventArgs> getExchangeDetailsCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsCompletedEventArgs> getExchangeDetailsCompleted;
                getExchangeDetailsCompleted = this.acwc;
                System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsCompletedEventArgs> getExchangeDetailsCompleted2;
                do {
                    getExchangeDetailsCompleted2 = getExchangeDetailsCompleted;
                    // Duplicates are kept, so each extra subscription adds one more call per
                    // completion.
                    System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsCompletedEventArgs>)(System.Delegate.Combine(getExchangeDetailsCompleted2, value)));
                    // Retry while another thread holds a newer list.
                    getExchangeDetailsCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwc, value2, getExchangeDetailsCompleted2);
                } while ((getExchangeDetailsCompleted != getExchangeDetailsCompleted2));
            }
            // Removal rebuilt against the latest list until the swap succeeds.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsCompletedEventArgs> getExchangeDetailsCompleted;
                getExchangeDetailsCompleted = this.acwc;
                System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsCompletedEventArgs> getExchangeDetailsCompleted2;
                do {
                    getExchangeDetailsCompleted2 = getExchangeDetailsCompleted;
                    // Removing an absent handler returns the snapshot unchanged.
                    System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsCompletedEventArgs>)(System.Delegate.Remove(getExchangeDetailsCompleted2, value)));
                    // Swap only against the snapshot to avoid overwriting a concurrent add.
                    getExchangeDetailsCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwc, value2, getExchangeDetailsCompleted2);
                } while ((getExchangeDetailsCompleted != getExchangeDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the exchange details request that also takes a book type. It has its own
        /// handler list, separate from the plain exchange details event.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs> getExchangeDetailsWithBookTypeCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs> getExchangeDetailsWithBookTypeCompleted;
                getExchangeDetailsWithBookTypeCompleted = this.acwd;
                System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs> getExchangeDetailsWithBookTypeCompleted2;
                do {
                    getExchangeDetailsWithBookTypeCompleted2 = getExchangeDetailsWithBookTypeCompleted;
                    // Build the new list from the snapshot, never in place.
                    System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs>)(System.Delegate.Combine(getExchangeDetailsWithBookTypeCompleted2, value)));
                    // Loop until the field still matches the snapshot at the moment of exchange.
                    getExchangeDetailsWithBookTypeCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwd, value2, getExchangeDetailsWithBookTypeCompleted2);
                } while ((getExchangeDetailsWithBookTypeCompleted != getExchangeDetailsWithBookTypeCompleted2));
            }
            // Same retry loop for unsubscribing.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs> getExchangeDetailsWithBookTypeCompleted;
                getExchangeDetailsWithBookTypeCompleted = this.acwd;
                System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs> getExchangeDetailsWithBookTypeCompleted2;
                do {
                    getExchangeDetailsWithBookTypeCompleted2 = getExchangeDetailsWithBookTypeCompleted;
                    // The last occurrence of the handler is removed.
                    System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs>)(System.Delegate.Remove(getExchangeDetailsWithBookTypeCompleted2, value)));
                    // Prevents a stale list from replacing a concurrent change.
                    getExchangeDetailsWithBookTypeCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwd, value2, getExchangeDetailsWithBookTypeCompleted2);
                } while ((getExchangeDetailsWithBookTypeCompleted != getExchangeDetailsWithBookTypeCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the export progress request. Its handler list is separate from the other
        /// export events.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.FinDemExportProgressCompletedEventArgs> FinDemExportProgressCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.FinDemExportProgressCompletedEventArgs> FinDemExportProgressCompleted;
                FinDemExportProgressCompleted = this.acwe;
                System.EventHandler<FenraTo.MISReportProxy.FinDemExportProgressCompletedEventArgs> FinDemExportProgressCompleted2;
                do {
                    FinDemExportProgressCompleted2 = FinDemExportProgressCompleted;
                    // Adding null leaves the list as it was.
                    System.EventHandler<FenraTo.MISReportProxy.FinDemExportProgressCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.FinDemExportProgressCompletedEventArgs>)(System.Delegate.Combine(FinDemExportProgressCompleted2, value)));
                    // Retry on contention.
                    FinDemExportProgressCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwe, value2, FinDemExportProgressCompleted2);
                } while ((FinDemExportProgressCompleted != FinDemExportProgressCompleted2));
            }
            // Unsubscribe. Emptying the list restores null.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.FinDemExportProgressCompletedEventArgs> FinDemExportProgressCompleted;
                FinDemExportProgressCompleted = this.acwe;
                System.EventHandler<FenraTo.MISReportProxy.FinDemExportProgressCompletedEventArgs> FinDemExportProgressCompleted2;
                do {
                    FinDemExportProgressCompleted2 = FinDemExportProgressCompleted;
                    // An unknown handler leaves the list untouched.
                    System.EventHandler<FenraTo.MISReportProxy.FinDemExportProgressCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.FinDemExportProgressCompletedEventArgs>)(System.Delegate.Remove(FinDemExportProgressCompleted2, value)));
                    // Commit only if the field is unchanged since the read.
                    FinDemExportProgressCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwe, value2, FinDemExportProgressCompleted2);
                } while ((FinDemExportProgressCompleted != FinDemExportProgressCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the saved layout fetch.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.GetLayoutCompletedEventArgs> GetLayoutCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutCompletedEventArgs> GetLayoutCompleted;
                GetLayoutCompleted = this.acwf;
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutCompletedEventArgs> GetLayoutCompleted2;
                do {
                    GetLayoutCompleted2 = GetLayoutCompleted;
                    // Fresh list per call, so in-flight raises are unaffected.
                    System.EventHandler<FenraTo.MISReportProxy.GetLayoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.GetLayoutCompletedEventArgs>)(System.Delegate.Combine(GetLayoutCompleted2, value)));
                    // A differing return value means another thread won, and the loop retries.
                    GetLayoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwf, value2, GetLayoutCompleted2);
                } while ((GetLayoutCompleted != GetLayoutCompleted2));
            }
            // Removal with the same lock-free retry.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutCompletedEventArgs> GetLayoutCompleted;
                GetLayoutCompleted = this.acwf;
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutCompletedEventArgs> GetLayoutCompleted2;
                do {
                    GetLayoutCompleted2 = GetLayoutCompleted;
                    // A handler subscribed twice is removed one entry at a time.
                    System.EventHandler<FenraTo.MISReportProxy.GetLayoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.GetLayoutCompletedEventArgs>)(System.Delegate.Remove(GetLayoutCompleted2, value)));
                    // Swap only against the snapshot.
                    GetLayoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwf, value2, GetLayoutCompleted2);
                } while ((GetLayoutCompleted != GetLayoutCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the layout stream fetch. Its subscribers are independent of
        /// GetLayoutCompleted.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.GetLayoutStreamCompletedEventArgs> GetLayoutStreamCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutStreamCompletedEventArgs> GetLayoutStreamCompleted;
                GetLayoutStreamCompleted = this.acwg;
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutStreamCompletedEventArgs> GetLayoutStreamCompleted2;
                do {
                    GetLayoutStreamCompleted2 = GetLayoutStreamCompleted;
                    // Combine onto an empty field yields the handler alone.
                    System.EventHandler<FenraTo.MISReportProxy.GetLayoutStreamCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.GetLayoutStreamCompletedEventArgs>)(System.Delegate.Combine(GetLayoutStreamCompleted2, value)));
                    // Retry until the exchange finds the snapshot still in place.
                    GetLayoutStreamCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwg, value2, GetLayoutStreamCompleted2);
                } while ((GetLayoutStreamCompleted != GetLayoutStreamCompleted2));
            }
            // Unsubscribe loop.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutStreamCompletedEventArgs> GetLayoutStreamCompleted;
                GetLayoutStreamCompleted = this.acwg;
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutStreamCompletedEventArgs> GetLayoutStreamCompleted2;
                do {
                    GetLayoutStreamCompleted2 = GetLayoutStreamCompleted;
                    // Removing the last handler leaves null.
                    System.EventHandler<FenraTo.MISReportProxy.GetLayoutStreamCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.GetLayoutStreamCompletedEventArgs>)(System.Delegate.Remove(GetLayoutStreamCompleted2, value)));
                    // Guards against losing a concurrent subscribe.
                    GetLayoutStreamCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwg, value2, GetLayoutStreamCompleted2);
                } while ((GetLayoutStreamCompleted != GetLayoutStreamCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the save layout request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.SaveLayoutCompletedEventArgs> SaveLayoutCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.SaveLayoutCompletedEventArgs> SaveLayoutCompleted;
                SaveLayoutCompleted = this.acwh;
                System.EventHandler<FenraTo.MISReportProxy.SaveLayoutCompletedEventArgs> SaveLayoutCompleted2;
                do {
                    SaveLayoutCompleted2 = SaveLayoutCompleted;
                    // Duplicates add extra invocations, they are not merged.
                    System.EventHandler<FenraTo.MISReportProxy.SaveLayoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.SaveLayoutCompletedEventArgs>)(System.Delegate.Combine(SaveLayoutCompleted2, value)));
                    // The loop ends on the first uncontended exchange.
                    SaveLayoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwh, value2, SaveLayoutCompleted2);
                } while ((SaveLayoutCompleted != SaveLayoutCompleted2));
            }
            // Removal mirrors subscription.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.SaveLayoutCompletedEventArgs> SaveLayoutCompleted;
                SaveLayoutCompleted = this.acwh;
                System.EventHandler<FenraTo.MISReportProxy.SaveLayoutCompletedEventArgs> SaveLayoutCompleted2;
                do {
                    SaveLayoutCompleted2 = SaveLayoutCompleted;
                    // An absent handler makes this a no-op.
                    System.EventHandler<FenraTo.MISReportProxy.SaveLayoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.SaveLayoutCompletedEventArgs>)(System.Delegate.Remove(SaveLayoutCompleted2, value)));
                    // Retry with the returned list on contention.
                    SaveLayoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwh, value2, SaveLayoutCompleted2);
                } while ((SaveLayoutCompleted != SaveLayoutCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the layout update request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.UpdateLayoutCompletedEventArgs> UpdateLayoutCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.UpdateLayoutCompletedEventArgs> UpdateLayoutCompleted;
                UpdateLayoutCompleted = this.acwi;
                System.EventHandler<FenraTo.MISReportProxy.UpdateLayoutCompletedEventArgs> UpdateLayoutCompleted2;
                do {
                    UpdateLayoutCompleted2 = UpdateLayoutCompleted;
                    // The snapshot is not modified, and a new list is produced.
                    System.EventHandler<FenraTo.MISReportProxy.UpdateLayoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.UpdateLayoutCompletedEventArgs>)(System.Delegate.Combine(UpdateLayoutCompleted2, value)));
                    // Commit only if no other thread has changed the field.
                    UpdateLayoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwi, value2, UpdateLayoutCompleted2);
                } while ((UpdateLayoutCompleted != UpdateLayoutCompleted2));
            }
            // Unsubscribe with retry.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.UpdateLayoutCompletedEventArgs> UpdateLayoutCompleted;
                UpdateLayoutCompleted = this.acwi;
                System.EventHandler<FenraTo.MISReportProxy.UpdateLayoutCompletedEventArgs> UpdateLayoutCompleted2;
                do {
                    UpdateLayoutCompleted2 = UpdateLayoutCompleted;
                    // Only the last matching entry goes.
                    System.EventHandler<FenraTo.MISReportProxy.UpdateLayoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.UpdateLayoutCompletedEventArgs>)(System.Delegate.Remove(UpdateLayoutCompleted2, value)));
                    // Swap against the snapshot so that concurrent changes survive.
                    UpdateLayoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwi, value2, UpdateLayoutCompleted2);
                } while ((UpdateLayoutCompleted != UpdateLayoutCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the layout delete request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.DeleteLayoutCompletedEventArgs> DeleteLayoutCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.DeleteLayoutCompletedEventArgs> DeleteLayoutCompleted;
                DeleteLayoutCompleted = this.acwj;
                System.EventHandler<FenraTo.MISReportProxy.DeleteLayoutCompletedEventArgs> DeleteLayoutCompleted2;
                do {
                    DeleteLayoutCompleted2 = DeleteLayoutCompleted;
                    // Adding null keeps the list as it was.
                    System.EventHandler<FenraTo.MISReportProxy.DeleteLayoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.DeleteLayoutCompletedEventArgs>)(System.Delegate.Combine(DeleteLayoutCompleted2, value)));
                    // A lost race restarts from the value returned here.
                    DeleteLayoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwj, value2, DeleteLayoutCompleted2);
                } while ((DeleteLayoutCompleted != DeleteLayoutCompleted2));
            }
            // Removal uses the same scheme.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.DeleteLayoutCompletedEventArgs> DeleteLayoutCompleted;
                DeleteLayoutCompleted = this.acwj;
                System.EventHandler<FenraTo.MISReportProxy.DeleteLayoutCompletedEventArgs> DeleteLayoutCompleted2;
                do {
                    DeleteLayoutCompleted2 = DeleteLayoutCompleted;
                    // Removing the sole handler empties the field to null.
                    System.EventHandler<FenraTo.MISReportProxy.DeleteLayoutCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.DeleteLayoutCompletedEventArgs>)(System.Delegate.Remove(DeleteLayoutCompleted2, value)));
                    // Retry until uncontended.
                    DeleteLayoutCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwj, value2, DeleteLayoutCompleted2);
                } while ((DeleteLayoutCompleted != DeleteLayoutCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the save mail body request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs> SaveMailBodyCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs> SaveMailBodyCompleted;
                SaveMailBodyCompleted = this.acwk;
                System.EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs> SaveMailBodyCompleted2;
                do {
                    SaveMailBodyCompleted2 = SaveMailBodyCompleted;
                    // New invocation list. Handlers run in subscription order.
                    System.EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs>)(System.Delegate.Combine(SaveMailBodyCompleted2, value)));
                    // Succeeds only if the field still equals the snapshot.
                    SaveMailBodyCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwk, value2, SaveMailBodyCompleted2);
                } while ((SaveMailBodyCompleted != SaveMailBodyCompleted2));
            }
            // Unsubscribe. Unknown handlers are ignored.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs> SaveMailBodyCompleted;
                SaveMailBodyCompleted = this.acwk;
                System.EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs> SaveMailBodyCompleted2;
                do {
                    SaveMailBodyCompleted2 = SaveMailBodyCompleted;
                    // A handler added twice needs two removals.
                    System.EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs>)(System.Delegate.Remove(SaveMailBodyCompleted2, value)));
                    // Retry prevents overwriting a concurrent add.
                    SaveMailBodyCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwk, value2, SaveMailBodyCompleted2);
                } while ((SaveMailBodyCompleted != SaveMailBodyCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the client transfer insert request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.InsertClientTransferCompletedEventArgs> InsertClientTransferCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.InsertClientTransferCompletedEventArgs> InsertClientTransferCompleted;
                InsertClientTransferCompleted = this.acwl;
                System.EventHandler<FenraTo.MISReportProxy.InsertClientTransferCompletedEventArgs> InsertClientTransferCompleted2;
                do {
                    InsertClientTransferCompleted2 = InsertClientTransferCompleted;
                    // Combine onto null yields the new handler itself.
                    System.EventHandler<FenraTo.MISReportProxy.InsertClientTransferCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.InsertClientTransferCompletedEventArgs>)(System.Delegate.Combine(InsertClientTransferCompleted2, value)));
                    // Loop until the exchange confirms no intervening change.
                    InsertClientTransferCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwl, value2, InsertClientTransferCompleted2);
                } while ((InsertClientTransferCompleted != InsertClientTransferCompleted2));
            }
            // Removal loop.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.InsertClientTransferCompletedEventArgs> InsertClientTransferCompleted;
                InsertClientTransferCompleted = this.acwl;
                System.EventHandler<FenraTo.MISReportProxy.InsertClientTransferCompletedEventArgs> InsertClientTransferCompleted2;
                do {
                    InsertClientTransferCompleted2 = InsertClientTransferCompleted;
                    // Removing an absent handler returns the list unchanged.
                    System.EventHandler<FenraTo.MISReportProxy.InsertClientTransferCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.InsertClientTransferCompletedEventArgs>)(System.Delegate.Remove(InsertClientTransferCompleted2, value)));
                    // Commit only against the snapshot.
                    InsertClientTransferCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwl, value2, InsertClientTransferCompleted2);
                } while ((InsertClientTransferCompleted != InsertClientTransferCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the Fambrokmth request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs> FambrokmthCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs> FambrokmthCompleted;
                FambrokmthCompleted = this.acwm;
                System.EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs> FambrokmthCompleted2;
                do {
                    FambrokmthCompleted2 = FambrokmthCompleted;
                    // A duplicate subscription means a duplicate call on completion.
                    System.EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs>)(System.Delegate.Combine(FambrokmthCompleted2, value)));
                    // Retry on contention with the returned list.
                    FambrokmthCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwm, value2, FambrokmthCompleted2);
                } while ((FambrokmthCompleted != FambrokmthCompleted2));
            }
            // Unsubscribe with the same lock-free loop.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs> FambrokmthCompleted;
                FambrokmthCompleted = this.acwm;
                System.EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs> FambrokmthCompleted2;
                do {
                    FambrokmthCompleted2 = FambrokmthCompleted;
                    // Drops the most recent occurrence only.
                    System.EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs>)(System.Delegate.Remove(FambrokmthCompleted2, value)));
                    // Swap only if the field is unchanged.
                    FambrokmthCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwm, value2, FambrokmthCompleted2);
                } while ((FambrokmthCompleted != FambrokmthCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the Robrokmth request. Its handler list is separate from
        /// FambrokmthCompleted.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs> RobrokmthCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs> RobrokmthCompleted;
                RobrokmthCompleted = this.acwn;
                System.EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs> RobrokmthCompleted2;
                do {
                    RobrokmthCompleted2 = RobrokmthCompleted;
                    // A fresh list, leaving any raise in progress on the old one.
                    System.EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs>)(System.Delegate.Combine(RobrokmthCompleted2, value)));
                    // Retry until the field matches the snapshot.
                    RobrokmthCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwn, value2, RobrokmthCompleted2);
                } while ((RobrokmthCompleted != RobrokmthCompleted2));
            }
            // Removal.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs> RobrokmthCompleted;
                RobrokmthCompleted = this.acwn;
                System.EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs> RobrokmthCompleted2;
                do {
                    RobrokmthCompleted2 = RobrokmthCompleted;
                    // Removing the last handler restores null.
                    System.EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs>)(System.Delegate.Remove(RobrokmthCompleted2, value)));
                    // Guards against a concurrent subscribe being lost.
                    RobrokmthCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwn, value2, RobrokmthCompleted2);
                } while ((RobrokmthCompleted != RobrokmthCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the MIS master details request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs> getMisMasterDetailsCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs> getMisMasterDetailsCompleted;
                getMisMasterDetailsCompleted = this.acwo;
                System.EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs> getMisMasterDetailsCompleted2;
                do {
                    getMisMasterDetailsCompleted2 = getMisMasterDetailsCompleted;
                    // Adding null is a no-op.
                    System.EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs>)(System.Delegate.Combine(getMisMasterDetailsCompleted2, value)));
                    // A returned value different from the snapshot triggers another attempt.
                    getMisMasterDetailsCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwo, value2, getMisMasterDetailsCompleted2);
                } while ((getMisMasterDetailsCompleted != getMisMasterDetailsCompleted2));
            }
            // Unsubscribe loop.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs> getMisMasterDetailsCompleted;
                getMisMasterDetailsCompleted = this.acwo;
                System.EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs> getMisMasterDetailsCompleted2;
                do {
                    getMisMasterDetailsCompleted2 = getMisMasterDetailsCompleted;
                    // Unknown handlers leave the list unchanged.
                    System.EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs>)(System.Delegate.Remove(getMisMasterDetailsCompleted2, value)));
                    // Commit only against the snapshot.
                    getMisMasterDetailsCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwo, value2, getMisMasterDetailsCompleted2);
                } while ((getMisMasterDetailsCompleted != getMisMasterDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Completion of the layout grid request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.GetLayoutGridCompletedEventArgs> GetLayoutGridCompleted {
            add {
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutGridCompletedEventArgs> GetLayoutGridCompleted;
                GetLayoutGridCompleted = this.acwp;
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutGridCompletedEventArgs> GetLayoutGridCompleted2;
                do {
                    GetLayoutGridCompleted2 = GetLayoutGridCompleted;
                    // Combine builds a new list, and duplicates are kept.
                    System.EventHandler<FenraTo.MISReportProxy.GetLayoutGridCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.GetLayoutGridCompletedEventArgs>)(System.Delegate.Combine(GetLayoutGridCompleted2, value)));
                    // Retry until no other thread has replaced the list.
                    GetLayoutGridCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwp, value2, GetLayoutGridCompleted2);
                } while ((GetLayoutGridCompleted != GetLayoutGridCompleted2));
            }
            // Removal with the same retry.
            remove {
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutGridCompletedEventArgs> GetLayoutGridCompleted;
                GetLayoutGridCompleted = this.acwp;
                System.EventHandler<FenraTo.MISReportProxy.GetLayoutGridCompletedEventArgs> GetLayoutGridCompleted2;
                do {
                    GetLayoutGridCompleted2 = GetLayoutGridCompleted;
                    // Only the last matching entry is removed, and an empty result is null.
                    System.EventHandler<FenraTo.MISReportProxy.GetLayoutGridCompletedEventArgs> value2 = ((System.EventHandler<FenraTo.MISReportProxy.GetLayoutGridCompletedEventArgs>)(System.Delegate.Remove(GetLayoutGridCompleted2, value)));
                    // Swap against the snapshot so that concurrent changes are preserved.
                    GetLayoutGridCompleted = System.Threading.Interlocked.CompareExchange(ref this.acwp, value2, GetLayoutGridCompleted2);
                } while ((GetLayoutGridCompleted != GetLayoutGridCompleted2));
            }
        }
    }
}
