/*
 * Holds the completion events that report-request callers subscribe to on this client. Most are
 * field-like events. Four of them (getPortfolioDosFileCompleted, getClientAGTSReportCompleted,
 * getClientATGSEntirePDFCompleted and FiletoClszipCompleted) have explicit add and remove
 * accessors over private delegate fields. Each accessor builds a new combined or reduced delegate
 * from a snapshot of its field. It then installs that delegate with Interlocked.CompareExchange,
 * retrying until no other thread changed the field in between. Delegates are immutable, so every
 * subscription change replaces the field's whole list rather than editing it.
 */
namespace FenraTo.ReportDataProxy {
    using System;
    using System.ServiceModel;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {





        /// <summary>
        /// Backing list for getPortfolioDosFileCompleted. Null means no subscribers. It is only
        /// written through CompareExchange in the accessors below, so any direct assignment
        /// elsewhere would skip the race check and could drop a concurrent subscription.
        /// </summary>
        private System.EventHandler<getPortfolioDosFileCompletedEventArgs> getPortfolioDosFileCompletedHandler;














        /// <summary>
        /// Backing list for getClientAGTSReportCompleted, with the same null-when-empty rule and
        /// the same single writer path.
        /// </summary>
        private System.EventHandler<getClientAGTSReportCompletedEventArgs> getClientAGTSReportCompletedHandler;

        /// <summary>
        /// Backing list for getClientATGSEntirePDFCompleted, updated only by its accessors'
        /// compare-and-swap loops.
        /// </summary>
        private System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> getClientATGSEntirePDFCompletedHandler;

        /// <summary>
        /// Backing list for FiletoClszipCompleted, updated only by its accessors' compare-and-swap
        /// loops.
        /// </summary>
        private System.EventHandler<FiletoClszipCompletedEventArgs> FiletoClszipCompletedHandler;

        /// <summary>
        /// Events without explicit accessors keep their list in a hidden field of the same name.
        /// Inside this class that name reads the list, so code can test it for null before raising.
        /// </summary>
        public event System.EventHandler<GetMarginStatDatFilesCompletedEventArgs> GetMarginStatDatFilesCompleted;

        public event System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> getDosInternetTradingvolumeCompleted;

        public event System.EventHandler<getCashBankSummarySCCompletedEventArgs> getCashBankSummarySCCompleted;

        public event System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs> GetMonthlyTradingVolumeCompleted;

        public event System.EventHandler<GetMonthVolDosFileCompletedEventArgs> GetMonthVolDosFileCompleted;

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getPortfolioDosFileCompletedEventArgs> getPortfolioDosFileCompleted {
            // Worked race: the field holds A, and two threads add B and C. Both compute a new list
            // from A, and one swap wins, leaving A+B. The other thread's CompareExchange returns
            // A+B, which is not its snapshot A, so it loops, combines onto A+B, and stores A+B+C.
            add {
                // This first read is only a starting guess. A stale value costs one extra pass of
                // the loop, never a lost handler.
                System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler = this.getPortfolioDosFileCompletedHandler;
                System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    // Combine with a null field returns value itself, and Combine with a null
                    // value returns handler2 unchanged. In that second case the swap stores the
                    // same reference and the loop ends at once.
                    System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getPortfolioDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Reading the field through the exchange's return value, not directly, is what
                    // makes the retry see the latest list.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getPortfolioDosFileCompletedHandler, handler3, handler2);
                }
                while (!object.ReferenceEquals(handler, handler2));
            }
            // Delegate.Remove drops the last occurrence of value's invocation list. Removing the
            // only handler yields null, returning the event to its empty state.
            remove {
                System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler = this.getPortfolioDosFileCompletedHandler;
                System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getPortfolioDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // The loop condition uses ReferenceEquals because CompareExchange compares
                    // references. Delegate equality compares invocation lists, so two distinct but
                    // equal lists could end the loop while the swap had actually failed.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getPortfolioDosFileCompletedHandler, handler3, handler2);
                }
                while (!object.ReferenceEquals(handler, handler2));
            }
        }

        public event System.EventHandler<getExportdematCompletedEventArgs> getExportdematCompleted;

        public event System.EventHandler<GetEarlyDpDetailsCompletedEventArgs> GetEarlyDpDetailsCompleted;

        public event System.EventHandler<GetEarlypayInCompletedEventArgs> GetEarlypayInCompleted;

        public event System.EventHandler<getEarlypayinDosFileCompletedEventArgs> getEarlypayinDosFileCompleted;

        public event System.EventHandler<GenerateCliPwdCompletedEventArgs> GenerateCliPwdCompleted;

        public event System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs> GetgeneratePwdDosFileCompleted;

        public event System.EventHandler<SendPDFforPWDCompletedEventArgs> SendPDFforPWDCompleted;

        public event System.EventHandler<getPasswordDetailsCompletedEventArgs> getPasswordDetailsCompleted;

        public event System.EventHandler<GetCollStatmentRptCompletedEventArgs> GetCollStatmentRptCompleted;

        public event System.EventHandler<getITTurnoverSummCompletedEventArgs> getITTurnoverSummCompleted;

        public event System.EventHandler<getInvoicenumberCompletedEventArgs> getInvoicenumberCompleted;

        public event System.EventHandler<GetSpanLatepayPDFCompletedEventArgs> GetSpanLatepayPDFCompleted;

        public event System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs> getPoaToNbfcBenDosFileCompleted;

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getClientAGTSReportCompletedEventArgs> getClientAGTSReportCompleted {
            add {
                // Nothing stops the same handler being added twice. Combine appends it again, and
                // it is then invoked twice per completion until removed twice.
                System.EventHandler<getClientAGTSReportCompletedEventArgs> handler = this.getClientAGTSReportCompletedHandler;
                System.EventHandler<getClientAGTSReportCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    // Each retry recombines from the fresh snapshot, so a handler removed by
                    // another thread meanwhile is not brought back.
                    System.EventHandler<getClientAGTSReportCompletedEventArgs> handler3 = ((System.EventHandler<getClientAGTSReportCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // A thread raising this event while the exchange runs uses whichever list it
                    // read. A handler added here may miss a completion that is already being
                    // delivered.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getClientAGTSReportCompletedHandler, handler3, handler2);
                }
                while (!object.ReferenceEquals(handler, handler2));
            }
            remove {
                // Removing a handler that was never added leaves the list unchanged.
                // CompareExchange then writes the same reference back, and the loop exits after
                // one pass.
                System.EventHandler<getClientAGTSReportCompletedEventArgs> handler = this.getClientAGTSReportCompletedHandler;
                System.EventHandler<getClientAGTSReportCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getClientAGTSReportCompletedEventArgs> handler3 = ((System.EventHandler<getClientAGTSReportCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // On success the field holds handler3, which may be null when the last
                    // subscriber has left.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getClientAGTSReportCompletedHandler, handler3, handler2);
                }
                while (!object.ReferenceEquals(handler, handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> getClientATGSEntirePDFCompleted {
            add {
                // The snapshot is a local copy, so the Combine below works on a list no other
                // thread can alter.
                System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler = this.getClientATGSEntirePDFCompletedHandler;
                System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler3 = ((System.EventHandler<getClientATGSEntirePDFCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // CompareExchange returns the field's prior value whether or not it swapped,
                    // and that return drives the loop test below.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getClientATGSEntirePDFCompletedHandler, handler3, handler2);
                }
                while (!object.ReferenceEquals(handler, handler2));
            }
            remove {
                // Read before the loop so the first Remove has a list to work from. Later passes
                // take it from the exchange's return value.
                System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler = this.getClientATGSEntirePDFCompletedHandler;
                System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler3 = ((System.EventHandler<getClientATGSEntirePDFCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // A removal that races with a completion already being raised may still see
                    // this handler called once, from the list read before the swap.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getClientATGSEntirePDFCompletedHandler, handler3, handler2);
                }
                while (!object.ReferenceEquals(handler, handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme as the other completion events of this client.
        /// </summary>
        public event System.EventHandler<FiletoClszipCompletedEventArgs> FiletoClszipCompleted {
            add {
                // Accessors for this event follow the same snapshot, combine and swap steps as the
                // three explicit events above.
                System.EventHandler<FiletoClszipCompletedEventArgs> handler = this.FiletoClszipCompletedHandler;
                System.EventHandler<FiletoClszipCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<FiletoClszipCompletedEventArgs> handler3 = ((System.EventHandler<FiletoClszipCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The first pass usually succeeds. Retries happen only when two threads
                    // subscribe or unsubscribe this event at the same moment.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.FiletoClszipCompletedHandler, handler3, handler2);
                }
                while (!object.ReferenceEquals(handler, handler2));
            }
            remove {
                System.EventHandler<FiletoClszipCompletedEventArgs> handler = this.FiletoClszipCompletedHandler;
                System.EventHandler<FiletoClszipCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    // If value is null, Remove returns handler2 unchanged and the subscription
                    // list stays as it was.
                    System.EventHandler<FiletoClszipCompletedEventArgs> handler3 = ((System.EventHandler<FiletoClszipCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // After this exchange succeeds, later reads of the field no longer include
                    // value, unless value was subscribed more than once.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.FiletoClszipCompletedHandler, handler3, handler2);
                }
                while (!object.ReferenceEquals(handler, handler2));
            }
        }
    }
}
