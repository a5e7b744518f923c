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
        public event System.EventHandler<DosNbfcctrlCompletedEventArgs> DosNbfcctrlCompleted;
        
        /// <summary>
        /// Same lock-free add and remove pattern, over the field adtt. It notifies when a
        /// stocks-to-unpledge request finishes.
        /// </summary>
        public event System.EventHandler<StockstoUnpledgeCompletedEventArgs> StockstoUnpledgeCompleted;
        
        /// <summary>
        /// Same pattern over adtu, for the securities firm request.
        /// </summary>
        public event System.EventHandler<SecuritiesFirmDosCompletedEventArgs> SecuritiesFirmDosCompleted;
        
        /// <summary>
        /// Same pattern over adtv, for the actual profit and loss request.
        /// </summary>
        public event System.EventHandler<getWinActualprofitlossCompletedEventArgs> getWinActualprofitlossCompleted;
        
        /// <summary>
        /// Same pattern over adtw, for the delivery position report.
        /// </summary>
        public event System.EventHandler<DeliveryPositionCompletedEventArgs> DeliveryPositionCompleted;
        
        /// <summary>
        /// Same pattern over adtx, for the delivery position file request. It is kept separate from
        /// DeliveryPositionCompleted, so a screen must subscribe to the one matching the call it
        /// made.
        /// </summary>
        public event System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs> getDeliveryPositionDosFileCompleted;
        
        /// <summary>
        /// Same pattern over adty, for the delivery position export.
        /// </summary>
        public event System.EventHandler<ExportDeliveryPositionCompletedEventArgs> ExportDeliveryPositionCompleted;
        
        /// <summary>
        /// Same pattern over adtz, for the stock ageing report.
        /// </summary>
        public event System.EventHandler<getStockAgeingCompletedEventArgs> getStockAgeingCompleted;
        
        /// <summary>
        /// Same pattern over adua, for the pledge instruction request.
        /// </summary>
        public event System.EventHandler<PledgeInstructionCompletedEventArgs> PledgeInstructionCompleted;
        
        /// <summary>
        /// Same pattern over adub, for the pledgee instruction file request.
        /// </summary>
        public event System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs> getPledgeeInstructionDosFileCompleted;
        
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
