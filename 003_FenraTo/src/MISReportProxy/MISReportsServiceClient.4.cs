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
        public event System.EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs> getClientLedgerAndStockClearanceDetailsCompleted;
        
        /// <summary>
        /// Subscription point for completion of the asynchronous fund and securities flush-out
        /// request. It follows the same lock-free add and remove rules as the ledger event above.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs> fundsecflushoutCompleted;
        
        /// <summary>
        /// Completion notice for the annexure request, with the same compare-and-swap subscription
        /// scheme.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.fundsecannexureCompletedEventArgs> fundsecannexureCompleted;
        
        /// <summary>
        /// Completion of the per-client fund and securities flush-out request. Add and remove are
        /// lock-free and can be called from any thread.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs> clifundsecflushoutCompleted;
        
        /// <summary>
        /// Completion of the export request. Handlers run in subscription order.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs> findemexportCompleted;
        
        /// <summary>
        /// Completion of the BradeLin export request. It uses the same lock-free subscription
        /// pattern as the other events.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs> BradeLinfindemexportCompleted;
        
        /// <summary>
        /// Completion of the request for the last cheque number and cash display.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs> lastchequenoAndShowCashCompleted;
        
        /// <summary>
        /// Completion of the settlement master request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted;
        
        /// <summary>
        /// Completion of the letter theme request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.getLetterThemeCompletedEventArgs> getLetterThemeCompleted;
        
        /// <summary>
        /// Completion of the exchange details request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsCompletedEventArgs> getExchangeDetailsCompleted;
        
        /// <summary>
        /// Completion of the exchange details request that also takes a book type. It has its own
        /// handler list, separate from the plain exchange details event.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs> getExchangeDetailsWithBookTypeCompleted;
        
        /// <summary>
        /// Completion of the export progress request. Its handler list is separate from the other
        /// export events.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.FinDemExportProgressCompletedEventArgs> FinDemExportProgressCompleted;
        
        /// <summary>
        /// Completion of the saved layout fetch.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.GetLayoutCompletedEventArgs> GetLayoutCompleted;
        
        /// <summary>
        /// Completion of the layout stream fetch. Its subscribers are independent of
        /// GetLayoutCompleted.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.GetLayoutStreamCompletedEventArgs> GetLayoutStreamCompleted;
        
        /// <summary>
        /// Completion of the save layout request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.SaveLayoutCompletedEventArgs> SaveLayoutCompleted;
        
        /// <summary>
        /// Completion of the layout update request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.UpdateLayoutCompletedEventArgs> UpdateLayoutCompleted;
        
        /// <summary>
        /// Completion of the layout delete request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.DeleteLayoutCompletedEventArgs> DeleteLayoutCompleted;
        
        /// <summary>
        /// Completion of the save mail body request.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs> SaveMailBodyCompleted;
        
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
