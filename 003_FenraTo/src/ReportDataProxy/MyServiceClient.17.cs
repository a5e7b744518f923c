namespace FenraTo.ReportDataProxy {
    using System;
    using System.ServiceModel;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        /// <summary>
        /// Each backing field holds the whole invocation list for one completion event. Delegates
        /// are immutable, so the field is only ever swapped for a new list, never edited in place.
        /// Readers that copy the field once see a consistent list, even while another thread
        /// subscribes.
        /// </summary>
        private System.EventHandler<GetMarginStatDatFilesCompletedEventArgs> GetMarginStatDatFilesCompletedHandler;

        private System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> getDosInternetTradingvolumeCompletedHandler;

        private System.EventHandler<getCashBankSummarySCCompletedEventArgs> getCashBankSummarySCCompletedHandler;

        private System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs> GetMonthlyTradingVolumeCompletedHandler;

        private System.EventHandler<GetMonthVolDosFileCompletedEventArgs> GetMonthVolDosFileCompletedHandler;

        private System.EventHandler<getPortfolioDosFileCompletedEventArgs> getPortfolioDosFileCompletedHandler;

        private System.EventHandler<getExportdematCompletedEventArgs> getExportdematCompletedHandler;

        private System.EventHandler<GetEarlyDpDetailsCompletedEventArgs> GetEarlyDpDetailsCompletedHandler;

        private System.EventHandler<GetEarlypayInCompletedEventArgs> GetEarlypayInCompletedHandler;

        private System.EventHandler<getEarlypayinDosFileCompletedEventArgs> getEarlypayinDosFileCompletedHandler;

        private System.EventHandler<GenerateCliPwdCompletedEventArgs> GenerateCliPwdCompletedHandler;

        private System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs> GetgeneratePwdDosFileCompletedHandler;

        private System.EventHandler<SendPDFforPWDCompletedEventArgs> SendPDFforPWDCompletedHandler;

        private System.EventHandler<getPasswordDetailsCompletedEventArgs> getPasswordDetailsCompletedHandler;

        private System.EventHandler<GetCollStatmentRptCompletedEventArgs> GetCollStatmentRptCompletedHandler;

        private System.EventHandler<getITTurnoverSummCompletedEventArgs> getITTurnoverSummCompletedHandler;

        private System.EventHandler<getInvoicenumberCompletedEventArgs> getInvoicenumberCompletedHandler;

        private System.EventHandler<GetSpanLatepayPDFCompletedEventArgs> GetSpanLatepayPDFCompletedHandler;

        private System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs> getPoaToNbfcBenDosFileCompletedHandler;

        private System.EventHandler<getClientAGTSReportCompletedEventArgs> getClientAGTSReportCompletedHandler;

        private System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> getClientATGSEntirePDFCompletedHandler;

        private System.EventHandler<FiletoClszipCompletedEventArgs> FiletoClszipCompletedHandler;

        /// <summary>
        /// Subscribing and unsubscribing take no lock. Each accessor builds a new invocation list
        /// and publishes it with one compare-and-swap. It retries if another thread changed the
        /// field in between, so concurrent subscribers cannot lose each other's handlers.
        /// </summary>
        public event System.EventHandler<GetMarginStatDatFilesCompletedEventArgs> GetMarginStatDatFilesCompleted {
            add {
                // This first read is only a starting guess. If another thread swaps the field
                // before the exchange below, the exchange reports the newer list and the loop
                // starts again from that.
                System.EventHandler<GetMarginStatDatFilesCompletedEventArgs> handler = this.GetMarginStatDatFilesCompletedHandler;
                System.EventHandler<GetMarginStatDatFilesCompletedEventArgs> handler2;
                do {
                    // This keeps the exact list the new one is built from. The exchange succeeds
                    // only if the field still holds this same reference.
                    handler2 = handler;
                    // Combine never changes handler2; it returns a new list. With an empty field
                    // (null) the result is just value. With a null value the result is handler2
                    // unchanged, and the exchange then stores the same reference. Subscribing the
                    // same handler twice puts it in the list twice, so it runs twice per
                    // completion.
                    System.EventHandler<GetMarginStatDatFilesCompletedEventArgs> handler3 = ((System.EventHandler<GetMarginStatDatFilesCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The field is written only if it still equals handler2. In every case the
                    // call returns what the field held beforehand, and the loop condition compares
                    // that to handler2.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetMarginStatDatFilesCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            // Unsubscribing uses the same retry pattern, so a remove racing with an add on another
            // thread keeps both changes.
            remove {
                System.EventHandler<GetMarginStatDatFilesCompletedEventArgs> handler = this.GetMarginStatDatFilesCompletedHandler;
                System.EventHandler<GetMarginStatDatFilesCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    // Remove takes out the last occurrence of value only. A handler subscribed
                    // twice needs two removals. Removing a handler that is not in the list returns
                    // the same list, and the exchange stores it back unchanged. Removing the only
                    // handler gives null, which leaves the event with no subscribers.
                    System.EventHandler<GetMarginStatDatFilesCompletedEventArgs> handler3 = ((System.EventHandler<GetMarginStatDatFilesCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // If another thread changed the field after it was read, the removal is
                    // rebuilt from the newer list. Without this, a handler added in that window
                    // could be dropped, or one removed there could come back.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetMarginStatDatFilesCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as the margin statement event above. Only the field and
        /// the event-args type differ.
        /// </summary>
        public event System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> getDosInternetTradingvolumeCompleted {
            add {
                System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> handler = this.getDosInternetTradingvolumeCompletedHandler;
                System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> handler3 = ((System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The ref must name this event's own backing field. Pointing it at another
                    // event's field would publish this list over that event's subscribers.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getDosInternetTradingvolumeCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> handler = this.getDosInternetTradingvolumeCompletedHandler;
                System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> handler3 = ((System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // A failed exchange means the field moved. The returned value becomes the new
                    // base for the next Remove.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getDosInternetTradingvolumeCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme. Handlers run in the order they were added.
        /// </summary>
        public event System.EventHandler<getCashBankSummarySCCompletedEventArgs> getCashBankSummarySCCompleted {
            add {
                System.EventHandler<getCashBankSummarySCCompletedEventArgs> handler = this.getCashBankSummarySCCompletedHandler;
                System.EventHandler<getCashBankSummarySCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getCashBankSummarySCCompletedEventArgs> handler3 = ((System.EventHandler<getCashBankSummarySCCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The loop ends when the value read back equals the value the new list was
                    // built from. That equality means no other thread wrote in between.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getCashBankSummarySCCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<getCashBankSummarySCCompletedEventArgs> handler = this.getCashBankSummarySCCompletedHandler;
                System.EventHandler<getCashBankSummarySCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getCashBankSummarySCCompletedEventArgs> handler3 = ((System.EventHandler<getCashBankSummarySCCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getCashBankSummarySCCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme. Adding and removing may happen from any
        /// thread without external locking.
        /// </summary>
        public event System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs> GetMonthlyTradingVolumeCompleted {
            add {
                System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs> handler = this.GetMonthlyTradingVolumeCompletedHandler;
                System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs> handler3 = ((System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The loop has no retry limit. It ends as soon as one exchange finds the field
                    // unchanged, which happens once other threads stop writing this field.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetMonthlyTradingVolumeCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs> handler = this.GetMonthlyTradingVolumeCompletedHandler;
                System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs> handler3 = ((System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetMonthlyTradingVolumeCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<GetMonthVolDosFileCompletedEventArgs> GetMonthVolDosFileCompleted {
            add {
                System.EventHandler<GetMonthVolDosFileCompletedEventArgs> handler = this.GetMonthVolDosFileCompletedHandler;
                System.EventHandler<GetMonthVolDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetMonthVolDosFileCompletedEventArgs> handler3 = ((System.EventHandler<GetMonthVolDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The exchange compares references, not handler contents. Two lists holding
                    // the same handlers still count as different here.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetMonthVolDosFileCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<GetMonthVolDosFileCompletedEventArgs> handler = this.GetMonthVolDosFileCompletedHandler;
                System.EventHandler<GetMonthVolDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetMonthVolDosFileCompletedEventArgs> handler3 = ((System.EventHandler<GetMonthVolDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetMonthVolDosFileCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getPortfolioDosFileCompletedEventArgs> getPortfolioDosFileCompleted {
            add {
                System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler = this.getPortfolioDosFileCompletedHandler;
                System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getPortfolioDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Reading the field through the exchange's return value, not directly, is what
                    // makes the retry see the latest list.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getPortfolioDosFileCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler = this.getPortfolioDosFileCompletedHandler;
                System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getPortfolioDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getPortfolioDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getPortfolioDosFileCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getExportdematCompletedEventArgs> getExportdematCompleted {
            add {
                System.EventHandler<getExportdematCompletedEventArgs> handler = this.getExportdematCompletedHandler;
                System.EventHandler<getExportdematCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getExportdematCompletedEventArgs> handler3 = ((System.EventHandler<getExportdematCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Between the read above and this exchange, another thread may have published
                    // a list. This call detects that rather than overwriting it.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getExportdematCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<getExportdematCompletedEventArgs> handler = this.getExportdematCompletedHandler;
                System.EventHandler<getExportdematCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getExportdematCompletedEventArgs> handler3 = ((System.EventHandler<getExportdematCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getExportdematCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<GetEarlyDpDetailsCompletedEventArgs> GetEarlyDpDetailsCompleted {
            add {
                System.EventHandler<GetEarlyDpDetailsCompletedEventArgs> handler = this.GetEarlyDpDetailsCompletedHandler;
                System.EventHandler<GetEarlyDpDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetEarlyDpDetailsCompletedEventArgs> handler3 = ((System.EventHandler<GetEarlyDpDetailsCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // A successful exchange publishes handler3 in one reference write. No reader
                    // sees a half-built list.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetEarlyDpDetailsCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<GetEarlyDpDetailsCompletedEventArgs> handler = this.GetEarlyDpDetailsCompletedHandler;
                System.EventHandler<GetEarlyDpDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetEarlyDpDetailsCompletedEventArgs> handler3 = ((System.EventHandler<GetEarlyDpDetailsCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetEarlyDpDetailsCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<GetEarlypayInCompletedEventArgs> GetEarlypayInCompleted {
            add {
                System.EventHandler<GetEarlypayInCompletedEventArgs> handler = this.GetEarlypayInCompletedHandler;
                System.EventHandler<GetEarlypayInCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetEarlypayInCompletedEventArgs> handler3 = ((System.EventHandler<GetEarlypayInCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // As with the other add accessors, value may be null, and the field then keeps
                    // its current list.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetEarlypayInCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<GetEarlypayInCompletedEventArgs> handler = this.GetEarlypayInCompletedHandler;
                System.EventHandler<GetEarlypayInCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetEarlypayInCompletedEventArgs> handler3 = ((System.EventHandler<GetEarlypayInCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetEarlypayInCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getEarlypayinDosFileCompletedEventArgs> getEarlypayinDosFileCompleted {
            add {
                System.EventHandler<getEarlypayinDosFileCompletedEventArgs> handler = this.getEarlypayinDosFileCompletedHandler;
                System.EventHandler<getEarlypayinDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getEarlypayinDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getEarlypayinDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getEarlypayinDosFileCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<getEarlypayinDosFileCompletedEventArgs> handler = this.getEarlypayinDosFileCompletedHandler;
                System.EventHandler<getEarlypayinDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getEarlypayinDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getEarlypayinDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // When this removes the last handler, null is stored. Code that raises the
                    // event has to allow for a null field.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getEarlypayinDosFileCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<GenerateCliPwdCompletedEventArgs> GenerateCliPwdCompleted {
            add {
                System.EventHandler<GenerateCliPwdCompletedEventArgs> handler = this.GenerateCliPwdCompletedHandler;
                System.EventHandler<GenerateCliPwdCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GenerateCliPwdCompletedEventArgs> handler3 = ((System.EventHandler<GenerateCliPwdCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // handler2 is set again on every pass, so each retry combines value with the
                    // freshest list and not with a stale one.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GenerateCliPwdCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<GenerateCliPwdCompletedEventArgs> handler = this.GenerateCliPwdCompletedHandler;
                System.EventHandler<GenerateCliPwdCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GenerateCliPwdCompletedEventArgs> handler3 = ((System.EventHandler<GenerateCliPwdCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GenerateCliPwdCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs> GetgeneratePwdDosFileCompleted {
            add {
                System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs> handler = this.GetgeneratePwdDosFileCompletedHandler;
                System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs> handler3 = ((System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The exchange targets this event's own field. Each event's subscriber list is
                    // independent of the others.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetgeneratePwdDosFileCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs> handler = this.GetgeneratePwdDosFileCompletedHandler;
                System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs> handler3 = ((System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetgeneratePwdDosFileCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<SendPDFforPWDCompletedEventArgs> SendPDFforPWDCompleted {
            add {
                System.EventHandler<SendPDFforPWDCompletedEventArgs> handler = this.SendPDFforPWDCompletedHandler;
                System.EventHandler<SendPDFforPWDCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SendPDFforPWDCompletedEventArgs> handler3 = ((System.EventHandler<SendPDFforPWDCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.SendPDFforPWDCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<SendPDFforPWDCompletedEventArgs> handler = this.SendPDFforPWDCompletedHandler;
                System.EventHandler<SendPDFforPWDCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SendPDFforPWDCompletedEventArgs> handler3 = ((System.EventHandler<SendPDFforPWDCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // Removing a handler that was never added costs one pass: Remove returns the
                    // same list, and the exchange stores it back unchanged.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.SendPDFforPWDCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getPasswordDetailsCompletedEventArgs> getPasswordDetailsCompleted {
            add {
                System.EventHandler<getPasswordDetailsCompletedEventArgs> handler = this.getPasswordDetailsCompletedHandler;
                System.EventHandler<getPasswordDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getPasswordDetailsCompletedEventArgs> handler3 = ((System.EventHandler<getPasswordDetailsCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Combine appends value after the existing handlers, so later subscribers are
                    // invoked later.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getPasswordDetailsCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<getPasswordDetailsCompletedEventArgs> handler = this.getPasswordDetailsCompletedHandler;
                System.EventHandler<getPasswordDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getPasswordDetailsCompletedEventArgs> handler3 = ((System.EventHandler<getPasswordDetailsCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getPasswordDetailsCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<GetCollStatmentRptCompletedEventArgs> GetCollStatmentRptCompleted {
            add {
                System.EventHandler<GetCollStatmentRptCompletedEventArgs> handler = this.GetCollStatmentRptCompletedHandler;
                System.EventHandler<GetCollStatmentRptCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetCollStatmentRptCompletedEventArgs> handler3 = ((System.EventHandler<GetCollStatmentRptCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetCollStatmentRptCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<GetCollStatmentRptCompletedEventArgs> handler = this.GetCollStatmentRptCompletedHandler;
                System.EventHandler<GetCollStatmentRptCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetCollStatmentRptCompletedEventArgs> handler3 = ((System.EventHandler<GetCollStatmentRptCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // Remove takes out only the most recent matching entry. Earlier duplicates of
                    // the same handler stay subscribed.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetCollStatmentRptCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getITTurnoverSummCompletedEventArgs> getITTurnoverSummCompleted {
            add {
                System.EventHandler<getITTurnoverSummCompletedEventArgs> handler = this.getITTurnoverSummCompletedHandler;
                System.EventHandler<getITTurnoverSummCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getITTurnoverSummCompletedEventArgs> handler3 = ((System.EventHandler<getITTurnoverSummCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The new list is discarded whenever the exchange fails, and a fresh one is
                    // built on the next pass.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getITTurnoverSummCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<getITTurnoverSummCompletedEventArgs> handler = this.getITTurnoverSummCompletedHandler;
                System.EventHandler<getITTurnoverSummCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getITTurnoverSummCompletedEventArgs> handler3 = ((System.EventHandler<getITTurnoverSummCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getITTurnoverSummCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getInvoicenumberCompletedEventArgs> getInvoicenumberCompleted {
            add {
                System.EventHandler<getInvoicenumberCompletedEventArgs> handler = this.getInvoicenumberCompletedHandler;
                System.EventHandler<getInvoicenumberCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getInvoicenumberCompletedEventArgs> handler3 = ((System.EventHandler<getInvoicenumberCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getInvoicenumberCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<getInvoicenumberCompletedEventArgs> handler = this.getInvoicenumberCompletedHandler;
                System.EventHandler<getInvoicenumberCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getInvoicenumberCompletedEventArgs> handler3 = ((System.EventHandler<getInvoicenumberCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // The remove accessor mirrors the add accessor, with Remove in place of
                    // Combine. Both go through the same exchange on this field.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getInvoicenumberCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<GetSpanLatepayPDFCompletedEventArgs> GetSpanLatepayPDFCompleted {
            add {
                System.EventHandler<GetSpanLatepayPDFCompletedEventArgs> handler = this.GetSpanLatepayPDFCompletedHandler;
                System.EventHandler<GetSpanLatepayPDFCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetSpanLatepayPDFCompletedEventArgs> handler3 = ((System.EventHandler<GetSpanLatepayPDFCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The cast back to the typed handler is needed because Combine returns the
                    // untyped Delegate base type.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetSpanLatepayPDFCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<GetSpanLatepayPDFCompletedEventArgs> handler = this.GetSpanLatepayPDFCompletedHandler;
                System.EventHandler<GetSpanLatepayPDFCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetSpanLatepayPDFCompletedEventArgs> handler3 = ((System.EventHandler<GetSpanLatepayPDFCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetSpanLatepayPDFCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs> getPoaToNbfcBenDosFileCompleted {
            add {
                System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs> handler = this.getPoaToNbfcBenDosFileCompletedHandler;
                System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getPoaToNbfcBenDosFileCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs> handler = this.getPoaToNbfcBenDosFileCompletedHandler;
                System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs> handler3 = ((System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // The comparison in the loop condition is reference equality on delegates.
                    // Only an unchanged field ends the loop.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getPoaToNbfcBenDosFileCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getClientAGTSReportCompletedEventArgs> getClientAGTSReportCompleted {
            add {
                System.EventHandler<getClientAGTSReportCompletedEventArgs> handler = this.getClientAGTSReportCompletedHandler;
                System.EventHandler<getClientAGTSReportCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getClientAGTSReportCompletedEventArgs> handler3 = ((System.EventHandler<getClientAGTSReportCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // A thread raising this event while the exchange runs uses whichever list it
                    // read. A handler added here may miss a completion that is already being
                    // delivered.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getClientAGTSReportCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<getClientAGTSReportCompletedEventArgs> handler = this.getClientAGTSReportCompletedHandler;
                System.EventHandler<getClientAGTSReportCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getClientAGTSReportCompletedEventArgs> handler3 = ((System.EventHandler<getClientAGTSReportCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getClientAGTSReportCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> getClientATGSEntirePDFCompleted {
            add {
                System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler = this.getClientATGSEntirePDFCompletedHandler;
                System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler3 = ((System.EventHandler<getClientATGSEntirePDFCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getClientATGSEntirePDFCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler = this.getClientATGSEntirePDFCompletedHandler;
                System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> handler3 = ((System.EventHandler<getClientATGSEntirePDFCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // A removal that races with a completion already being raised may still see
                    // this handler called once, from the list read before the swap.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getClientATGSEntirePDFCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription scheme as the other completion events of this client.
        /// </summary>
        public event System.EventHandler<FiletoClszipCompletedEventArgs> FiletoClszipCompleted {
            add {
                System.EventHandler<FiletoClszipCompletedEventArgs> handler = this.FiletoClszipCompletedHandler;
                System.EventHandler<FiletoClszipCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<FiletoClszipCompletedEventArgs> handler3 = ((System.EventHandler<FiletoClszipCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The first pass usually succeeds. Retries happen only when two threads
                    // subscribe or unsubscribe this event at the same moment.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.FiletoClszipCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
            remove {
                System.EventHandler<FiletoClszipCompletedEventArgs> handler = this.FiletoClszipCompletedHandler;
                System.EventHandler<FiletoClszipCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<FiletoClszipCompletedEventArgs> handler3 = ((System.EventHandler<FiletoClszipCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    // After this exchange succeeds, later reads of the field no longer include
                    // value, unless value was subscribed more than once.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.FiletoClszipCompletedHandler, handler3, handler2);
                }
                while ((handler != handler2));
            }
        }
    }
}
