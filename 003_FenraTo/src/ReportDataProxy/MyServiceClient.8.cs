namespace FenraTo.ReportDataProxy {
    using System;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// Occurs when the getDpDetails operation completes.
        /// </summary>
        public event System.EventHandler<getDpDetailsCompletedEventArgs> getDpDetailsCompleted {
            // Subscribing runs a lock-free compare-and-swap loop instead of taking a lock. Two
            // threads that subscribe at the same moment each rebuild the list from their own
            // snapshot, and only the one whose snapshot still matches the field wins the swap.
            add {
                // This first read only seeds the loop. A stale value costs one extra pass but is
                // never stored, because the swap below checks it against the field again.
                System.EventHandler<getDpDetailsCompletedEventArgs> handler = this.admw;
                System.EventHandler<getDpDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    // Delegates are immutable, so Combine returns a new invocation list and never
                    // alters handler2. When the field is null, the result is just value. Adding
                    // the same handler twice makes it run twice per completion.
                    System.EventHandler<getDpDetailsCompletedEventArgs> handler3 = ((System.EventHandler<getDpDetailsCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // CompareExchange writes handler3 only if the field still holds handler2, and
                    // it returns whatever the field held. If another thread changed the field, the
                    // returned value differs, the loop repeats, and Combine runs again on the
                    // fresher list.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.admw, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Unsubscribing uses the same retry loop. Removing a handler that was never added
            // leaves the list unchanged, and the swap still succeeds without error.
            remove {
                System.EventHandler<getDpDetailsCompletedEventArgs> handler = this.admw;
                System.EventHandler<getDpDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    // Remove drops only the last matching entry, so a handler added twice needs
                    // two removals. Removing the only handler yields null, which returns the event
                    // to having no subscribers.
                    System.EventHandler<getDpDetailsCompletedEventArgs> handler3 = ((System.EventHandler<getDpDetailsCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // If a concurrent add or remove changed the field after the snapshot was
                    // taken, this swap fails and the removal is redone on the current list. That
                    // way neither thread's change is lost.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.admw, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the Spaninterestcalculation operation completes.
        /// </summary>
        public event System.EventHandler<SpaninterestcalculationCompletedEventArgs> SpaninterestcalculationCompleted {
            // This uses the same compare-and-swap subscribe loop as the events above. It retries
            // until no other thread has changed the list between the read and the swap, so
            // concurrent subscribers are never dropped.
            add {
                System.EventHandler<SpaninterestcalculationCompletedEventArgs> handler = this.admx;
                System.EventHandler<SpaninterestcalculationCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SpaninterestcalculationCompletedEventArgs> handler3 = ((System.EventHandler<SpaninterestcalculationCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.admx, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Unsubscribing also retries on contention. An absent handler leaves the list
            // unchanged. Removing the last one leaves the field null, so whatever raises the event
            // has to handle an empty list.
            remove {
                System.EventHandler<SpaninterestcalculationCompletedEventArgs> handler = this.admx;
                System.EventHandler<SpaninterestcalculationCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SpaninterestcalculationCompletedEventArgs> handler3 = ((System.EventHandler<SpaninterestcalculationCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.admx, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the SpaninterestcalculationCSV operation completes.
        /// </summary>
        public event System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs> SpaninterestcalculationCSVCompleted {
            // Subscribing is lock-free and retries whenever the stored list changed after it was
            // read. A null value leaves the list unchanged, because Combine with null returns the
            // other operand.
            add {
                System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs> handler = this.admy;
                System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs> handler3 = ((System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.admy, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Removal repeats until the swap sees the snapshot it started from. Only the last
            // occurrence of a duplicated handler is removed on each call.
            remove {
                System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs> handler = this.admy;
                System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs> handler3 = ((System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.admy, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetUltimateReportName operation completes.
        /// </summary>
        public event System.EventHandler<GetUltimateReportNameCompletedEventArgs> GetUltimateReportNameCompleted {
            // This add accessor uses the same retry loop. Each pass builds a new combined delegate
            // from the latest observed list and publishes it only if that list is still current.
            add {
                System.EventHandler<GetUltimateReportNameCompletedEventArgs> handler = this.admz;
                System.EventHandler<GetUltimateReportNameCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetUltimateReportNameCompletedEventArgs> handler3 = ((System.EventHandler<GetUltimateReportNameCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.admz, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // This remove accessor uses the same retry loop. Unknown handlers are ignored, and
            // removing the final handler stores null.
            remove {
                System.EventHandler<GetUltimateReportNameCompletedEventArgs> handler = this.admz;
                System.EventHandler<GetUltimateReportNameCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetUltimateReportNameCompletedEventArgs> handler3 = ((System.EventHandler<GetUltimateReportNameCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.admz, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the ExportUltimateRpt operation completes.
        /// </summary>
        public event System.EventHandler<ExportUltimateRptCompletedEventArgs> ExportUltimateRptCompleted {
            // Subscribers are added through a compare-and-swap retry rather than a lock. The add
            // cannot deadlock, but under heavy contention it may loop several times before it
            // succeeds.
            add {
                System.EventHandler<ExportUltimateRptCompletedEventArgs> handler = this.adna;
                System.EventHandler<ExportUltimateRptCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<ExportUltimateRptCompletedEventArgs> handler3 = ((System.EventHandler<ExportUltimateRptCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adna, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Unsubscribing is lock-free and repeats on a lost race. A handler that was never
            // added makes no change and raises no error.
            remove {
                System.EventHandler<ExportUltimateRptCompletedEventArgs> handler = this.adna;
                System.EventHandler<ExportUltimateRptCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<ExportUltimateRptCompletedEventArgs> handler3 = ((System.EventHandler<ExportUltimateRptCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adna, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetGlobalDelSharesReportName operation completes.
        /// </summary>
        public event System.EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs> GetGlobalDelSharesReportNameCompleted {
            // This is the same lock-free add. A duplicate subscription is kept as a separate entry
            // and is invoked once for each entry.
            add {
                System.EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs> handler = this.adnb;
                System.EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs> handler3 = ((System.EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnb, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // This is the same lock-free remove. It takes out one occurrence at a time and leaves
            // null once the list is empty.
            remove {
                System.EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs> handler = this.adnb;
                System.EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs> handler3 = ((System.EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnb, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetGlobalDelSharesRpt operation completes.
        /// </summary>
        public event System.EventHandler<GetGlobalDelSharesRptCompletedEventArgs> GetGlobalDelSharesRptCompleted {
            // Adding retries until the field still holds the snapshot the new list was built from.
            // This prevents two concurrent subscribers from overwriting each other.
            add {
                System.EventHandler<GetGlobalDelSharesRptCompletedEventArgs> handler = this.adnc;
                System.EventHandler<GetGlobalDelSharesRptCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetGlobalDelSharesRptCompletedEventArgs> handler3 = ((System.EventHandler<GetGlobalDelSharesRptCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnc, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Removing retries the same way. A null or unknown value leaves the stored list as it
            // is.
            remove {
                System.EventHandler<GetGlobalDelSharesRptCompletedEventArgs> handler = this.adnc;
                System.EventHandler<GetGlobalDelSharesRptCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetGlobalDelSharesRptCompletedEventArgs> handler3 = ((System.EventHandler<GetGlobalDelSharesRptCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnc, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetNormalDepository operation completes.
        /// </summary>
        public event System.EventHandler<GetNormalDepositoryCompletedEventArgs> GetNormalDepositoryCompleted {
            // This is the lock-free subscribe loop. The swap publishes the combined list only when
            // no other thread changed the field since it was read.
            add {
                System.EventHandler<GetNormalDepositoryCompletedEventArgs> handler = this.adnd;
                System.EventHandler<GetNormalDepositoryCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetNormalDepositoryCompletedEventArgs> handler3 = ((System.EventHandler<GetNormalDepositoryCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnd, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // This is the lock-free unsubscribe loop. Removing the sole handler resets the field
            // to null.
            remove {
                System.EventHandler<GetNormalDepositoryCompletedEventArgs> handler = this.adnd;
                System.EventHandler<GetNormalDepositoryCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetNormalDepositoryCompletedEventArgs> handler3 = ((System.EventHandler<GetNormalDepositoryCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnd, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetNormalDepositoryDosFile operation completes.
        /// </summary>
        public event System.EventHandler<GetNormalDepositoryDosFileCompletedEventArgs> GetNormalDepositoryDosFileCompleted {
            // Subscription follows the same compare-and-swap retry. Because the delegate lists are
            // immutable, the snapshot stays valid while the new list is built.
            add {
                System.EventHandler<GetNormalDepositoryDosFileCompletedEventArgs> handler = this.adne;
                System.EventHandler<GetNormalDepositoryDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetNormalDepositoryDosFileCompletedEventArgs> handler3 = ((System.EventHandler<GetNormalDepositoryDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adne, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Unsubscription follows the same retry. Only the last matching occurrence is removed
            // per call.
            remove {
                System.EventHandler<GetNormalDepositoryDosFileCompletedEventArgs> handler = this.adne;
                System.EventHandler<GetNormalDepositoryDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetNormalDepositoryDosFileCompletedEventArgs> handler3 = ((System.EventHandler<GetNormalDepositoryDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adne, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetPoolToPrincipal operation completes.
        /// </summary>
        public event System.EventHandler<GetPoolToPrincipalCompletedEventArgs> GetPoolToPrincipalCompleted {
            // Adding a handler loops until the compare-and-swap succeeds against an unchanged
            // field. Concurrent adds are all kept.
            add {
                System.EventHandler<GetPoolToPrincipalCompletedEventArgs> handler = this.adnf;
                System.EventHandler<GetPoolToPrincipalCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetPoolToPrincipalCompletedEventArgs> handler3 = ((System.EventHandler<GetPoolToPrincipalCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnf, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Removing a handler loops the same way. If the handler is absent, the list stays the
            // same and the call returns normally.
            remove {
                System.EventHandler<GetPoolToPrincipalCompletedEventArgs> handler = this.adnf;
                System.EventHandler<GetPoolToPrincipalCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetPoolToPrincipalCompletedEventArgs> handler3 = ((System.EventHandler<GetPoolToPrincipalCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnf, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetPoolToPrincipalDosFile operation completes.
        /// </summary>
        public event System.EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs> GetPoolToPrincipalDosFileCompleted {
            // This is the same retrying add. A null value changes nothing, and a repeated handler
            // is invoked once for each time it was added.
            add {
                System.EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs> handler = this.adng;
                System.EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs> handler3 = ((System.EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adng, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // This is the same retrying remove. It empties the field to null when the last handler
            // goes.
            remove {
                System.EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs> handler = this.adng;
                System.EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs> handler3 = ((System.EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adng, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetActualTransfer operation completes.
        /// </summary>
        public event System.EventHandler<GetActualTransferCompletedEventArgs> GetActualTransferCompleted {
            // Subscribe is lock-free. A lost race with another thread triggers a rebuild from the
            // list that thread stored.
            add {
                System.EventHandler<GetActualTransferCompletedEventArgs> handler = this.adnh;
                System.EventHandler<GetActualTransferCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetActualTransferCompletedEventArgs> handler3 = ((System.EventHandler<GetActualTransferCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnh, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Unsubscribe is lock-free. It removes one occurrence per call and tolerates handlers
            // that were never added.
            remove {
                System.EventHandler<GetActualTransferCompletedEventArgs> handler = this.adnh;
                System.EventHandler<GetActualTransferCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetActualTransferCompletedEventArgs> handler3 = ((System.EventHandler<GetActualTransferCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnh, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetActualTransferDosFile operation completes.
        /// </summary>
        public event System.EventHandler<GetActualTransferDosFileCompletedEventArgs> GetActualTransferDosFileCompleted {
            // The same compare-and-swap loop guards this add, so simultaneous subscriptions from
            // several threads all survive.
            add {
                System.EventHandler<GetActualTransferDosFileCompletedEventArgs> handler = this.adni;
                System.EventHandler<GetActualTransferDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetActualTransferDosFileCompletedEventArgs> handler3 = ((System.EventHandler<GetActualTransferDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adni, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // The same loop guards this remove. An empty result is stored as null.
            remove {
                System.EventHandler<GetActualTransferDosFileCompletedEventArgs> handler = this.adni;
                System.EventHandler<GetActualTransferDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetActualTransferDosFileCompletedEventArgs> handler3 = ((System.EventHandler<GetActualTransferDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adni, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetPoaToNbfcInstruction operation completes.
        /// </summary>
        public event System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs> GetPoaToNbfcInstructionCompleted {
            // Subscribing retries until the field is unchanged between the read and the swap.
            // Combine with a null list just returns the new handler.
            add {
                System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs> handler = this.adnj;
                System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs> handler3 = ((System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnj, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Unsubscribing retries likewise. A handler added twice must be removed twice before
            // it stops being called.
            remove {
                System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs> handler = this.adnj;
                System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs> handler3 = ((System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnj, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the BentoclientInstructionadd operation completes.
        /// </summary>
        public event System.EventHandler<BentoclientInstructionaddCompletedEventArgs> BentoclientInstructionaddCompleted {
            // This is the lock-free add. The loop ends only when the returned value is the same
            // reference as the snapshot, meaning the new list was stored.
            add {
                System.EventHandler<BentoclientInstructionaddCompletedEventArgs> handler = this.adnk;
                System.EventHandler<BentoclientInstructionaddCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<BentoclientInstructionaddCompletedEventArgs> handler3 = ((System.EventHandler<BentoclientInstructionaddCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnk, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // This is the lock-free remove with the same reference check. Unknown handlers leave
            // the list intact.
            remove {
                System.EventHandler<BentoclientInstructionaddCompletedEventArgs> handler = this.adnk;
                System.EventHandler<BentoclientInstructionaddCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<BentoclientInstructionaddCompletedEventArgs> handler3 = ((System.EventHandler<BentoclientInstructionaddCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnk, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetDosCommodityTurnOver operation completes.
        /// </summary>
        public event System.EventHandler<GetDosCommodityTurnOverCompletedEventArgs> GetDosCommodityTurnOverCompleted {
            // Handlers are added with the same retrying swap, so no lock is held while
            // subscribing.
            add {
                System.EventHandler<GetDosCommodityTurnOverCompletedEventArgs> handler = this.adnl;
                System.EventHandler<GetDosCommodityTurnOverCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetDosCommodityTurnOverCompletedEventArgs> handler3 = ((System.EventHandler<GetDosCommodityTurnOverCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnl, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Handlers are removed with the same retrying swap. Removing the last one leaves null.
            remove {
                System.EventHandler<GetDosCommodityTurnOverCompletedEventArgs> handler = this.adnl;
                System.EventHandler<GetDosCommodityTurnOverCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetDosCommodityTurnOverCompletedEventArgs> handler3 = ((System.EventHandler<GetDosCommodityTurnOverCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnl, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the GetDosCommoditySpecific operation completes.
        /// </summary>
        public event System.EventHandler<GetDosCommoditySpecificCompletedEventArgs> GetDosCommoditySpecificCompleted {
            // This is the same compare-and-swap add. Concurrent subscriptions are merged rather
            // than lost.
            add {
                System.EventHandler<GetDosCommoditySpecificCompletedEventArgs> handler = this.adnm;
                System.EventHandler<GetDosCommoditySpecificCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetDosCommoditySpecificCompletedEventArgs> handler3 = ((System.EventHandler<GetDosCommoditySpecificCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnm, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // This is the same compare-and-swap remove. Each call takes out at most one
            // occurrence.
            remove {
                System.EventHandler<GetDosCommoditySpecificCompletedEventArgs> handler = this.adnm;
                System.EventHandler<GetDosCommoditySpecificCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetDosCommoditySpecificCompletedEventArgs> handler3 = ((System.EventHandler<GetDosCommoditySpecificCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnm, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the getSchedule operation completes.
        /// </summary>
        public event System.EventHandler<getScheduleCompletedEventArgs> getScheduleCompleted {
            // The subscribe loop retries on contention and publishes a new immutable list on each
            // success.
            add {
                System.EventHandler<getScheduleCompletedEventArgs> handler = this.adnn;
                System.EventHandler<getScheduleCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getScheduleCompletedEventArgs> handler3 = ((System.EventHandler<getScheduleCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnn, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // The unsubscribe loop retries on contention. A handler that is absent is a harmless
            // no-op.
            remove {
                System.EventHandler<getScheduleCompletedEventArgs> handler = this.adnn;
                System.EventHandler<getScheduleCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getScheduleCompletedEventArgs> handler3 = ((System.EventHandler<getScheduleCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnn, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the getBalanceSheet operation completes.
        /// </summary>
        public event System.EventHandler<getBalanceSheetCompletedEventArgs> getBalanceSheetCompleted {
            // This is the lock-free add. A repeated subscription adds another entry, so that
            // handler runs more than once.
            add {
                System.EventHandler<getBalanceSheetCompletedEventArgs> handler = this.adno;
                System.EventHandler<getBalanceSheetCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getBalanceSheetCompletedEventArgs> handler3 = ((System.EventHandler<getBalanceSheetCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adno, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // This is the lock-free remove. It leaves null after the final handler is removed.
            remove {
                System.EventHandler<getBalanceSheetCompletedEventArgs> handler = this.adno;
                System.EventHandler<getBalanceSheetCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getBalanceSheetCompletedEventArgs> handler3 = ((System.EventHandler<getBalanceSheetCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adno, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the getProfitloss operation completes.
        /// </summary>
        public event System.EventHandler<getProfitlossCompletedEventArgs> getProfitlossCompleted {
            // Adding loops until the swap confirms the field still holds the snapshot used to
            // build the new list.
            add {
                System.EventHandler<getProfitlossCompletedEventArgs> handler = this.adnp;
                System.EventHandler<getProfitlossCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getProfitlossCompletedEventArgs> handler3 = ((System.EventHandler<getProfitlossCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnp, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Removing loops the same way. A null value leaves the list untouched.
            remove {
                System.EventHandler<getProfitlossCompletedEventArgs> handler = this.adnp;
                System.EventHandler<getProfitlossCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getProfitlossCompletedEventArgs> handler3 = ((System.EventHandler<getProfitlossCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnp, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the getDosProfitloss operation completes.
        /// </summary>
        public event System.EventHandler<getDosProfitlossCompletedEventArgs> getDosProfitlossCompleted {
            // This is the same retrying add, with no lock involved.
            add {
                System.EventHandler<getDosProfitlossCompletedEventArgs> handler = this.adnq;
                System.EventHandler<getDosProfitlossCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDosProfitlossCompletedEventArgs> handler3 = ((System.EventHandler<getDosProfitlossCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnq, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // This is the same retrying remove. It takes out only the last matching entry on each
            // call.
            remove {
                System.EventHandler<getDosProfitlossCompletedEventArgs> handler = this.adnq;
                System.EventHandler<getDosProfitlossCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDosProfitlossCompletedEventArgs> handler3 = ((System.EventHandler<getDosProfitlossCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnq, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
        
        /// <summary>
        /// Occurs when the getUpFrontMargin operation completes.
        /// </summary>
        public event System.EventHandler<getUpFrontMarginCompletedEventArgs> getUpFrontMarginCompleted {
            // Subscribing uses the compare-and-swap loop so that concurrent subscribers are all
            // retained.
            add {
                System.EventHandler<getUpFrontMarginCompletedEventArgs> handler = this.adnr;
                System.EventHandler<getUpFrontMarginCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getUpFrontMarginCompletedEventArgs> handler3 = ((System.EventHandler<getUpFrontMarginCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnr, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
            // Unsubscribing uses the same loop. Removing the only handler resets the field to
            // null.
            remove {
                System.EventHandler<getUpFrontMarginCompletedEventArgs> handler = this.adnr;
                System.EventHandler<getUpFrontMarginCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getUpFrontMarginCompletedEventArgs> handler3 = ((System.EventHandler<getUpFrontMarginCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adnr, handler3, handler2);
                }
                        while ((object.ReferenceEquals(handler, handler2) == false));
            }
        }
    }
}
