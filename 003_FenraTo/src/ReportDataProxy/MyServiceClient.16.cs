namespace FenraTo.ReportDataProxy {
    using System;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// Lock-free subscription to the completion notice. Add and remove never take a lock. Each
        /// one rebuilds the invocation list as a new delegate and installs it with a single atomic
        /// swap, so subscribe and unsubscribe calls from screens on different threads cannot
        /// corrupt the list. All of the events below follow exactly the same pattern, each over its
        /// own backing field. A change to one accessor pair should be made to every pair in the
        /// same way.
        /// </summary>
        public event System.EventHandler<DosNbfcctrlCompletedEventArgs> DosNbfcctrlCompleted {
            add {
                // Take one read of the backing field as the starting snapshot. Every later step
                // works on this local copy, never on the field itself, so a change made by another
                // thread cannot affect a combine already in progress.
                System.EventHandler<DosNbfcctrlCompletedEventArgs> handler = this.adts;
                System.EventHandler<DosNbfcctrlCompletedEventArgs> handler2;
                do {
                    // handler2 holds the value this pass expects to find in the field. The loop
                    // condition compares against it to tell whether the swap happened.
                    handler2 = handler;
                    // Delegate.Combine builds a new invocation list and leaves handler2 unchanged,
                    // which is why a failed swap can simply retry from the fresh value. Combining
                    // with a null snapshot returns value itself. Adding the same handler twice
                    // puts it in the list twice, so it runs twice per completion.
                    System.EventHandler<DosNbfcctrlCompletedEventArgs> handler3 = ((System.EventHandler<DosNbfcctrlCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Publish the new list only if the field still holds the snapshot taken in
                    // this pass. CompareExchange returns whatever the field held just before the
                    // attempt. When that equals handler2, the swap took effect and the loop ends.
                    // When another thread added or removed a handler in the meantime, the returned
                    // value differs, becomes the new snapshot, and the combine is redone on top of
                    // it, so no concurrent subscription is lost.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adts, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            // Unsubscribe with the same retry loop as add. Passing null as value leaves the list
            // as it was.
            remove {
                // Snapshot the field once. Remove works on the copy so the result reflects a
                // single consistent list.
                System.EventHandler<DosNbfcctrlCompletedEventArgs> handler = this.adts;
                System.EventHandler<DosNbfcctrlCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    // Delegate.Remove drops only the last occurrence of value from the list. A
                    // handler added twice therefore has to be removed twice before it stops
                    // running. Removing a handler that is not in the list returns the list
                    // unchanged, so the swap still succeeds and the loop ends after one pass.
                    // Removing the only handler leaves null in the field.
                    System.EventHandler<DosNbfcctrlCompletedEventArgs> handler3 = ((System.EventHandler<DosNbfcctrlCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // Same compare-and-swap rule as in add. The removal is retried against the
                    // latest list until no other thread has changed the field between the read and
                    // the swap. This keeps a concurrent add from being overwritten by a stale list
                    // without the new handler.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adts, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, over the field adtt. It notifies when a
        /// stocks-to-unpledge request finishes.
        /// </summary>
        public event System.EventHandler<StockstoUnpledgeCompletedEventArgs> StockstoUnpledgeCompleted {
            add {
                System.EventHandler<StockstoUnpledgeCompletedEventArgs> handler = this.adtt;
                System.EventHandler<StockstoUnpledgeCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<StockstoUnpledgeCompletedEventArgs> handler3 = ((System.EventHandler<StockstoUnpledgeCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtt, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<StockstoUnpledgeCompletedEventArgs> handler = this.adtt;
                System.EventHandler<StockstoUnpledgeCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<StockstoUnpledgeCompletedEventArgs> handler3 = ((System.EventHandler<StockstoUnpledgeCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtt, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adtu, for the securities firm request.
        /// </summary>
        public event System.EventHandler<SecuritiesFirmDosCompletedEventArgs> SecuritiesFirmDosCompleted {
            add {
                System.EventHandler<SecuritiesFirmDosCompletedEventArgs> handler = this.adtu;
                System.EventHandler<SecuritiesFirmDosCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SecuritiesFirmDosCompletedEventArgs> handler3 = ((System.EventHandler<SecuritiesFirmDosCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtu, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<SecuritiesFirmDosCompletedEventArgs> handler = this.adtu;
                System.EventHandler<SecuritiesFirmDosCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SecuritiesFirmDosCompletedEventArgs> handler3 = ((System.EventHandler<SecuritiesFirmDosCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtu, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adtv, for the actual profit and loss request.
        /// </summary>
        public event System.EventHandler<getWinActualprofitlossCompletedEventArgs> getWinActualprofitlossCompleted {
            add {
                System.EventHandler<getWinActualprofitlossCompletedEventArgs> handler = this.adtv;
                System.EventHandler<getWinActualprofitlossCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getWinActualprofitlossCompletedEventArgs> handler3 = ((System.EventHandler<getWinActualprofitlossCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtv, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getWinActualprofitlossCompletedEventArgs> handler = this.adtv;
                System.EventHandler<getWinActualprofitlossCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getWinActualprofitlossCompletedEventArgs> handler3 = ((System.EventHandler<getWinActualprofitlossCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtv, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adtw, for the delivery position report.
        /// </summary>
        public event System.EventHandler<DeliveryPositionCompletedEventArgs> DeliveryPositionCompleted {
            add {
                System.EventHandler<DeliveryPositionCompletedEventArgs> handler = this.adtw;
                System.EventHandler<DeliveryPositionCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<DeliveryPositionCompletedEventArgs> handler3 = ((System.EventHandler<DeliveryPositionCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtw, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<DeliveryPositionCompletedEventArgs> handler = this.adtw;
                System.EventHandler<DeliveryPositionCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<DeliveryPositionCompletedEventArgs> handler3 = ((System.EventHandler<DeliveryPositionCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtw, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adtx, for the delivery position file request. It is kept separate from
        /// DeliveryPositionCompleted, so a screen must subscribe to the one matching the call it
        /// made.
        /// </summary>
        public event System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs> getDeliveryPositionDosFileCompleted {
            add {
                System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs> handler = this.adtx;
                System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtx, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs> handler = this.adtx;
                System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtx, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adty, for the delivery position export.
        /// </summary>
        public event System.EventHandler<ExportDeliveryPositionCompletedEventArgs> ExportDeliveryPositionCompleted {
            add {
                System.EventHandler<ExportDeliveryPositionCompletedEventArgs> handler = this.adty;
                System.EventHandler<ExportDeliveryPositionCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<ExportDeliveryPositionCompletedEventArgs> handler3 = ((System.EventHandler<ExportDeliveryPositionCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adty, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<ExportDeliveryPositionCompletedEventArgs> handler = this.adty;
                System.EventHandler<ExportDeliveryPositionCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<ExportDeliveryPositionCompletedEventArgs> handler3 = ((System.EventHandler<ExportDeliveryPositionCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adty, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adtz, for the stock ageing report.
        /// </summary>
        public event System.EventHandler<getStockAgeingCompletedEventArgs> getStockAgeingCompleted {
            add {
                System.EventHandler<getStockAgeingCompletedEventArgs> handler = this.adtz;
                System.EventHandler<getStockAgeingCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getStockAgeingCompletedEventArgs> handler3 = ((System.EventHandler<getStockAgeingCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtz, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getStockAgeingCompletedEventArgs> handler = this.adtz;
                System.EventHandler<getStockAgeingCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getStockAgeingCompletedEventArgs> handler3 = ((System.EventHandler<getStockAgeingCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adtz, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adua, for the pledge instruction request.
        /// </summary>
        public event System.EventHandler<PledgeInstructionCompletedEventArgs> PledgeInstructionCompleted {
            add {
                System.EventHandler<PledgeInstructionCompletedEventArgs> handler = this.adua;
                System.EventHandler<PledgeInstructionCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<PledgeInstructionCompletedEventArgs> handler3 = ((System.EventHandler<PledgeInstructionCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adua, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<PledgeInstructionCompletedEventArgs> handler = this.adua;
                System.EventHandler<PledgeInstructionCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<PledgeInstructionCompletedEventArgs> handler3 = ((System.EventHandler<PledgeInstructionCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adua, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adub, for the pledgee instruction file request.
        /// </summary>
        public event System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs> getPledgeeInstructionDosFileCompleted {
            add {
                System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs> handler = this.adub;
                System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adub, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs> handler = this.adub;
                System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adub, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over aduc, for the unpledge instruction request.
        /// </summary>
        public event System.EventHandler<UnPledgeInstructionCompletedEventArgs> UnPledgeInstructionCompleted {
            add {
                System.EventHandler<UnPledgeInstructionCompletedEventArgs> handler = this.aduc;
                System.EventHandler<UnPledgeInstructionCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<UnPledgeInstructionCompletedEventArgs> handler3 = ((System.EventHandler<UnPledgeInstructionCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.aduc, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<UnPledgeInstructionCompletedEventArgs> handler = this.aduc;
                System.EventHandler<UnPledgeInstructionCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<UnPledgeInstructionCompletedEventArgs> handler3 = ((System.EventHandler<UnPledgeInstructionCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.aduc, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adud, for the unpledgee instruction file request.
        /// </summary>
        public event System.EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs> getUnPledgeeInstructionDosFileCompleted {
            add {
                System.EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs> handler = this.adud;
                System.EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adud, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs> handler = this.adud;
                System.EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adud, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adue, for the pool details report.
        /// </summary>
        public event System.EventHandler<getPoolDetailsRptCompletedEventArgs> getPoolDetailsRptCompleted {
            add {
                System.EventHandler<getPoolDetailsRptCompletedEventArgs> handler = this.adue;
                System.EventHandler<getPoolDetailsRptCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getPoolDetailsRptCompletedEventArgs> handler3 = ((System.EventHandler<getPoolDetailsRptCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adue, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getPoolDetailsRptCompletedEventArgs> handler = this.adue;
                System.EventHandler<getPoolDetailsRptCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getPoolDetailsRptCompletedEventArgs> handler3 = ((System.EventHandler<getPoolDetailsRptCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adue, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over aduf, for the dormant file request.
        /// </summary>
        public event System.EventHandler<getDormantDosFileCompletedEventArgs> getDormantDosFileCompleted {
            add {
                System.EventHandler<getDormantDosFileCompletedEventArgs> handler = this.aduf;
                System.EventHandler<getDormantDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDormantDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getDormantDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.aduf, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getDormantDosFileCompletedEventArgs> handler = this.aduf;
                System.EventHandler<getDormantDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDormantDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getDormantDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.aduf, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adug, for the dormant account details request.
        /// </summary>
        public event System.EventHandler<getDormantaccountdetailsCompletedEventArgs> getDormantaccountdetailsCompleted {
            add {
                System.EventHandler<getDormantaccountdetailsCompletedEventArgs> handler = this.adug;
                System.EventHandler<getDormantaccountdetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDormantaccountdetailsCompletedEventArgs> handler3 = ((System.EventHandler<getDormantaccountdetailsCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adug, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getDormantaccountdetailsCompletedEventArgs> handler = this.adug;
                System.EventHandler<getDormantaccountdetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDormantaccountdetailsCompletedEventArgs> handler3 = ((System.EventHandler<getDormantaccountdetailsCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adug, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over aduh, for the bill summary information request.
        /// </summary>
        public event System.EventHandler<getBillsummaryInformationCompletedEventArgs> getBillsummaryInformationCompleted {
            add {
                System.EventHandler<getBillsummaryInformationCompletedEventArgs> handler = this.aduh;
                System.EventHandler<getBillsummaryInformationCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getBillsummaryInformationCompletedEventArgs> handler3 = ((System.EventHandler<getBillsummaryInformationCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.aduh, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getBillsummaryInformationCompletedEventArgs> handler = this.aduh;
                System.EventHandler<getBillsummaryInformationCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getBillsummaryInformationCompletedEventArgs> handler3 = ((System.EventHandler<getBillsummaryInformationCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.aduh, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adui, for the bill summary mail request. It is separate from
        /// getBillsummaryInformationCompleted, so subscribers to one are not told when the other
        /// finishes.
        /// </summary>
        public event System.EventHandler<getBillsummaryInformationMailCompletedEventArgs> getBillsummaryInformationMailCompleted {
            add {
                System.EventHandler<getBillsummaryInformationMailCompletedEventArgs> handler = this.adui;
                System.EventHandler<getBillsummaryInformationMailCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getBillsummaryInformationMailCompletedEventArgs> handler3 = ((System.EventHandler<getBillsummaryInformationMailCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adui, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getBillsummaryInformationMailCompletedEventArgs> handler = this.adui;
                System.EventHandler<getBillsummaryInformationMailCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getBillsummaryInformationMailCompletedEventArgs> handler3 = ((System.EventHandler<getBillsummaryInformationMailCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adui, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over aduj, for the share IO report name request.
        /// </summary>
        public event System.EventHandler<GetShareIOReportNameCompletedEventArgs> GetShareIOReportNameCompleted {
            add {
                System.EventHandler<GetShareIOReportNameCompletedEventArgs> handler = this.aduj;
                System.EventHandler<GetShareIOReportNameCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetShareIOReportNameCompletedEventArgs> handler3 = ((System.EventHandler<GetShareIOReportNameCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.aduj, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<GetShareIOReportNameCompletedEventArgs> handler = this.aduj;
                System.EventHandler<GetShareIOReportNameCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetShareIOReportNameCompletedEventArgs> handler3 = ((System.EventHandler<GetShareIOReportNameCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.aduj, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over aduk, for the share IO report export.
        /// </summary>
        public event System.EventHandler<ExportShareIOReportNameCompletedEventArgs> ExportShareIOReportNameCompleted {
            add {
                System.EventHandler<ExportShareIOReportNameCompletedEventArgs> handler = this.aduk;
                System.EventHandler<ExportShareIOReportNameCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<ExportShareIOReportNameCompletedEventArgs> handler3 = ((System.EventHandler<ExportShareIOReportNameCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.aduk, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<ExportShareIOReportNameCompletedEventArgs> handler = this.aduk;
                System.EventHandler<ExportShareIOReportNameCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<ExportShareIOReportNameCompletedEventArgs> handler3 = ((System.EventHandler<ExportShareIOReportNameCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.aduk, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adul, for the stock valuation report.
        /// </summary>
        public event System.EventHandler<getRptStockValuationCompletedEventArgs> getRptStockValuationCompleted {
            add {
                System.EventHandler<getRptStockValuationCompletedEventArgs> handler = this.adul;
                System.EventHandler<getRptStockValuationCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getRptStockValuationCompletedEventArgs> handler3 = ((System.EventHandler<getRptStockValuationCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adul, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getRptStockValuationCompletedEventArgs> handler = this.adul;
                System.EventHandler<getRptStockValuationCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getRptStockValuationCompletedEventArgs> handler3 = ((System.EventHandler<getRptStockValuationCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adul, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adum, for the business volume request.
        /// </summary>
        public event System.EventHandler<DosBusinessVolumeCompletedEventArgs> DosBusinessVolumeCompleted {
            add {
                System.EventHandler<DosBusinessVolumeCompletedEventArgs> handler = this.adum;
                System.EventHandler<DosBusinessVolumeCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<DosBusinessVolumeCompletedEventArgs> handler3 = ((System.EventHandler<DosBusinessVolumeCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adum, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<DosBusinessVolumeCompletedEventArgs> handler = this.adum;
                System.EventHandler<DosBusinessVolumeCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<DosBusinessVolumeCompletedEventArgs> handler3 = ((System.EventHandler<DosBusinessVolumeCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adum, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
        
        /// <summary>
        /// Same pattern over adun, for the initial margin request.
        /// </summary>
        public event System.EventHandler<getDosInitialmarginCompletedEventArgs> getDosInitialmarginCompleted {
            add {
                System.EventHandler<getDosInitialmarginCompletedEventArgs> handler = this.adun;
                System.EventHandler<getDosInitialmarginCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDosInitialmarginCompletedEventArgs> handler3 = ((System.EventHandler<getDosInitialmarginCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adun, handler3, handler2);
                }
                    while ((handler != handler2));
            }
            remove {
                System.EventHandler<getDosInitialmarginCompletedEventArgs> handler = this.adun;
                System.EventHandler<getDosInitialmarginCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDosInitialmarginCompletedEventArgs> handler3 = ((System.EventHandler<getDosInitialmarginCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.adun, handler3, handler2);
                }
                    while ((handler != handler2));
            }
        }
    }
}
