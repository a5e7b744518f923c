namespace FenraTo.ReportDataProxy {
    using System;
    using System.ServiceModel;

    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {

        public event System.EventHandler<GetDosCTCLTerminalCompletedEventArgs> GetDosCTCLTerminalCompleted;

        public event System.EventHandler<getDosInstMastCompletedEventArgs> getDosInstMastCompleted;

        public event System.EventHandler<getBranchwiseExpenseCompletedEventArgs> getBranchwiseExpenseCompleted;

        public event System.EventHandler<GetDosSlipMasterCompletedEventArgs> GetDosSlipMasterCompleted;

        public event System.EventHandler<getEmailFaxAutomateGridCompletedEventArgs> getEmailFaxAutomateGridCompleted;

        public event System.EventHandler<getDosBankrecoCompletedEventArgs> getDosBankrecoCompleted;
        
        /// <summary>
        /// Uses the same lock-free add and remove. Under contention a thread may loop several
        /// times, but each attempt either publishes a complete list or changes nothing.
        /// </summary>
        public event System.EventHandler<getDosBankrecoSummaryCompletedEventArgs> getDosBankrecoSummaryCompleted {
            add {
                System.EventHandler<getDosBankrecoSummaryCompletedEventArgs> current;
                do {
                    current = this.adqm;
                    System.EventHandler<getDosBankrecoSummaryCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosBankrecoSummaryCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosBankrecoSummaryCompletedEventArgs>>(ref this.adqm, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<getDosBankrecoSummaryCompletedEventArgs> current;
                do {
                    current = this.adqm;
                    System.EventHandler<getDosBankrecoSummaryCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosBankrecoSummaryCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosBankrecoSummaryCompletedEventArgs>>(ref this.adqm, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same compare-exchange pattern. Subscribers on other threads can add or remove
        /// handlers concurrently without losing each other's changes.
        /// </summary>
        public event System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs> getDosCashbankcheckermakerCompleted {
            add {
                System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs> current;
                do {
                    current = this.adqn;
                    System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs>>(ref this.adqn, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs> current;
                do {
                    current = this.adqn;
                    System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs>>(ref this.adqn, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same retry pattern. A null value passes through Combine and Remove as a no-op.
        /// </summary>
        public event System.EventHandler<getCashBankLOGReportCompletedEventArgs> getCashBankLOGReportCompleted {
            add {
                System.EventHandler<getCashBankLOGReportCompletedEventArgs> current;
                do {
                    current = this.adqo;
                    System.EventHandler<getCashBankLOGReportCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getCashBankLOGReportCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getCashBankLOGReportCompletedEventArgs>>(ref this.adqo, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<getCashBankLOGReportCompletedEventArgs> current;
                do {
                    current = this.adqo;
                    System.EventHandler<getCashBankLOGReportCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getCashBankLOGReportCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getCashBankLOGReportCompletedEventArgs>>(ref this.adqo, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same lock-free subscription code with its own backing field.
        /// </summary>
        public event System.EventHandler<getDosCBankStatementCompletedEventArgs> getDosCBankStatementCompleted {
            add {
                System.EventHandler<getDosCBankStatementCompletedEventArgs> current;
                do {
                    current = this.adqp;
                    System.EventHandler<getDosCBankStatementCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosCBankStatementCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosCBankStatementCompletedEventArgs>>(ref this.adqp, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<getDosCBankStatementCompletedEventArgs> current;
                do {
                    current = this.adqp;
                    System.EventHandler<getDosCBankStatementCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosCBankStatementCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosCBankStatementCompletedEventArgs>>(ref this.adqp, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same pattern. Duplicate subscriptions stack, and each remove takes off only the
        /// most recently added copy.
        /// </summary>
        public event System.EventHandler<getDosReportJournalvoucherCompletedEventArgs> getDosReportJournalvoucherCompleted {
            add {
                System.EventHandler<getDosReportJournalvoucherCompletedEventArgs> current;
                do {
                    current = this.adqq;
                    System.EventHandler<getDosReportJournalvoucherCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosReportJournalvoucherCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosReportJournalvoucherCompletedEventArgs>>(ref this.adqq, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<getDosReportJournalvoucherCompletedEventArgs> current;
                do {
                    current = this.adqq;
                    System.EventHandler<getDosReportJournalvoucherCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosReportJournalvoucherCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosReportJournalvoucherCompletedEventArgs>>(ref this.adqq, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same compare-exchange loop. A change made by another thread between the read
        /// and the exchange forces a retry instead of being overwritten.
        /// </summary>
        public event System.EventHandler<GetDosISINMasterCompletedEventArgs> GetDosISINMasterCompleted {
            add {
                System.EventHandler<GetDosISINMasterCompletedEventArgs> current;
                do {
                    current = this.adqr;
                    System.EventHandler<GetDosISINMasterCompletedEventArgs> updated;
                    updated = ((System.EventHandler<GetDosISINMasterCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<GetDosISINMasterCompletedEventArgs>>(ref this.adqr, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<GetDosISINMasterCompletedEventArgs> current;
                do {
                    current = this.adqr;
                    System.EventHandler<GetDosISINMasterCompletedEventArgs> updated;
                    updated = ((System.EventHandler<GetDosISINMasterCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<GetDosISINMasterCompletedEventArgs>>(ref this.adqr, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same pattern on a separate field, so it is independent of every other
        /// completion event.
        /// </summary>
        public event System.EventHandler<getDerivativeDosFileCompletedEventArgs> getDerivativeDosFileCompleted {
            add {
                System.EventHandler<getDerivativeDosFileCompletedEventArgs> current;
                do {
                    current = this.adqs;
                    System.EventHandler<getDerivativeDosFileCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDerivativeDosFileCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDerivativeDosFileCompletedEventArgs>>(ref this.adqs, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<getDerivativeDosFileCompletedEventArgs> current;
                do {
                    current = this.adqs;
                    System.EventHandler<getDerivativeDosFileCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDerivativeDosFileCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDerivativeDosFileCompletedEventArgs>>(ref this.adqs, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same lock-free add and remove. Removing the only handler sets the field to
        /// null.
        /// </summary>
        public event System.EventHandler<GetDerivativeMarketLoadCompletedEventArgs> GetDerivativeMarketLoadCompleted {
            add {
                System.EventHandler<GetDerivativeMarketLoadCompletedEventArgs> current;
                do {
                    current = this.adqt;
                    System.EventHandler<GetDerivativeMarketLoadCompletedEventArgs> updated;
                    updated = ((System.EventHandler<GetDerivativeMarketLoadCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<GetDerivativeMarketLoadCompletedEventArgs>>(ref this.adqt, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<GetDerivativeMarketLoadCompletedEventArgs> current;
                do {
                    current = this.adqt;
                    System.EventHandler<GetDerivativeMarketLoadCompletedEventArgs> updated;
                    updated = ((System.EventHandler<GetDerivativeMarketLoadCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<GetDerivativeMarketLoadCompletedEventArgs>>(ref this.adqt, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same retry pattern. Each attempt builds a new invocation list and never changes
        /// the one being replaced.
        /// </summary>
        public event System.EventHandler<GetSpanMarginReportNameCompletedEventArgs> GetSpanMarginReportNameCompleted {
            add {
                System.EventHandler<GetSpanMarginReportNameCompletedEventArgs> current;
                do {
                    current = this.adqu;
                    System.EventHandler<GetSpanMarginReportNameCompletedEventArgs> updated;
                    updated = ((System.EventHandler<GetSpanMarginReportNameCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<GetSpanMarginReportNameCompletedEventArgs>>(ref this.adqu, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<GetSpanMarginReportNameCompletedEventArgs> current;
                do {
                    current = this.adqu;
                    System.EventHandler<GetSpanMarginReportNameCompletedEventArgs> updated;
                    updated = ((System.EventHandler<GetSpanMarginReportNameCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<GetSpanMarginReportNameCompletedEventArgs>>(ref this.adqu, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same compare-exchange subscription code. Adding a handler twice means it runs
        /// twice.
        /// </summary>
        public event System.EventHandler<ExportSpanMarginRptCompletedEventArgs> ExportSpanMarginRptCompleted {
            add {
                System.EventHandler<ExportSpanMarginRptCompletedEventArgs> current;
                do {
                    current = this.adqv;
                    System.EventHandler<ExportSpanMarginRptCompletedEventArgs> updated;
                    updated = ((System.EventHandler<ExportSpanMarginRptCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<ExportSpanMarginRptCompletedEventArgs>>(ref this.adqv, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<ExportSpanMarginRptCompletedEventArgs> current;
                do {
                    current = this.adqv;
                    System.EventHandler<ExportSpanMarginRptCompletedEventArgs> updated;
                    updated = ((System.EventHandler<ExportSpanMarginRptCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<ExportSpanMarginRptCompletedEventArgs>>(ref this.adqv, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same pattern. Unsubscribing an absent handler leaves the field unchanged.
        /// </summary>
        public event System.EventHandler<getDosSaudaregisterCompletedEventArgs> getDosSaudaregisterCompleted {
            add {
                System.EventHandler<getDosSaudaregisterCompletedEventArgs> current;
                do {
                    current = this.adqw;
                    System.EventHandler<getDosSaudaregisterCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosSaudaregisterCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosSaudaregisterCompletedEventArgs>>(ref this.adqw, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<getDosSaudaregisterCompletedEventArgs> current;
                do {
                    current = this.adqw;
                    System.EventHandler<getDosSaudaregisterCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosSaudaregisterCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosSaudaregisterCompletedEventArgs>>(ref this.adqw, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same lock-free loop on its own backing field.
        /// </summary>
        public event System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs> getDosReportSettelmentMasterCompleted {
            add {
                System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs> current;
                do {
                    current = this.adqx;
                    System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs>>(ref this.adqx, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs> current;
                do {
                    current = this.adqx;
                    System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs>>(ref this.adqx, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same pattern. The exchange compares by reference against the snapshot read at
        /// the start of the attempt.
        /// </summary>
        public event System.EventHandler<getDuplicateIDCompletedEventArgs> getDuplicateIDCompleted {
            add {
                System.EventHandler<getDuplicateIDCompletedEventArgs> current;
                do {
                    current = this.adqy;
                    System.EventHandler<getDuplicateIDCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDuplicateIDCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDuplicateIDCompletedEventArgs>>(ref this.adqy, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<getDuplicateIDCompletedEventArgs> current;
                do {
                    current = this.adqy;
                    System.EventHandler<getDuplicateIDCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getDuplicateIDCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getDuplicateIDCompletedEventArgs>>(ref this.adqy, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same retry loop. Concurrent subscribers to this event all end up in the list,
        /// and none is dropped.
        /// </summary>
        public event System.EventHandler<getStockLimitViolationCompletedEventArgs> getStockLimitViolationCompleted {
            add {
                System.EventHandler<getStockLimitViolationCompletedEventArgs> current;
                do {
                    current = this.adqz;
                    System.EventHandler<getStockLimitViolationCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getStockLimitViolationCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getStockLimitViolationCompletedEventArgs>>(ref this.adqz, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<getStockLimitViolationCompletedEventArgs> current;
                do {
                    current = this.adqz;
                    System.EventHandler<getStockLimitViolationCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getStockLimitViolationCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getStockLimitViolationCompletedEventArgs>>(ref this.adqz, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same lock-free subscription pattern. A null value changes nothing.
        /// </summary>
        public event System.EventHandler<DownloadPDFCompletedEventArgs> DownloadPDFCompleted {
            add {
                System.EventHandler<DownloadPDFCompletedEventArgs> current;
                do {
                    current = this.adra;
                    System.EventHandler<DownloadPDFCompletedEventArgs> updated;
                    updated = ((System.EventHandler<DownloadPDFCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<DownloadPDFCompletedEventArgs>>(ref this.adra, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<DownloadPDFCompletedEventArgs> current;
                do {
                    current = this.adra;
                    System.EventHandler<DownloadPDFCompletedEventArgs> updated;
                    updated = ((System.EventHandler<DownloadPDFCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<DownloadPDFCompletedEventArgs>>(ref this.adra, updated, current)) 
                            == false));
            }
        }
        
        /// <summary>
        /// Uses the same compare-exchange pattern as the events above. Removing the last handler
        /// leaves the field null.
        /// </summary>
        public event System.EventHandler<getBulkdealdetailsCompletedEventArgs> getBulkdealdetailsCompleted {
            add {
                System.EventHandler<getBulkdealdetailsCompletedEventArgs> current;
                do {
                    current = this.adrb;
                    System.EventHandler<getBulkdealdetailsCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getBulkdealdetailsCompletedEventArgs>)(System.Delegate.Combine(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getBulkdealdetailsCompletedEventArgs>>(ref this.adrb, updated, current)) 
                            == false));
            }
            remove {
                System.EventHandler<getBulkdealdetailsCompletedEventArgs> current;
                do {
                    current = this.adrb;
                    System.EventHandler<getBulkdealdetailsCompletedEventArgs> updated;
                    updated = ((System.EventHandler<getBulkdealdetailsCompletedEventArgs>)(System.Delegate.Remove(current, value)));
                } while ((object.ReferenceEquals(current, System.Threading.Interlocked.CompareExchange<System.EventHandler<getBulkdealdetailsCompletedEventArgs>>(ref this.adrb, updated, current)) 
                            == false));
            }
        }
    }
}
