namespace FenraTo.MainReportProxy {
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// Each event forwards add and remove to a backing delegate field, so handlers are stored
        /// on that field and raising the event means invoking the field. Subscribing the same
        /// handler twice queues it twice, and it then runs twice per completion.
        /// </summary>
        public event System.EventHandler<getJVSeriesCompletedEventArgs> getJVSeriesCompleted {
            add {
                // Delegate += builds a new combined delegate and leaves the old one intact. A
                // raise that reads the field first still sees a stable invocation list while
                // handlers are being added.
                this.abus += value;
            }
            remove {
                // Removing a handler that was never added changes nothing and does not throw. If
                // the same handler is on the list more than once, only its last occurrence is
                // dropped.
                this.abus -= value;
            }
        }
        
        /// <summary>
        /// Every event in this class is tied to its own field, one per operation. Completions of
        /// different calls never reach each other's handlers, as long as each field is raised only
        /// for its matching operation.
        /// </summary>
        public event System.EventHandler<getJournalvoucherRefreshCompletedEventArgs> getJournalvoucherRefreshCompleted {
            add {
                this.abut += value;
            }
            remove {
                this.abut -= value;
            }
        }
        
        public event System.EventHandler<getDosReportJournalvoucherCompletedEventArgs> getDosReportJournalvoucherCompleted {
            add {
                this.abuu += value;
            }
            remove {
                this.abuu -= value;
            }
        }
        
        public event System.EventHandler<getCashBankChkrMakerDeatilsCompletedEventArgs> getCashBankChkrMakerDeatilsCompleted {
            add {
                this.abuv += value;
            }
            remove {
                this.abuv -= value;
            }
        }
        
        public event System.EventHandler<getCashbankcheckermakerRefreshCompletedEventArgs> getCashbankcheckermakerRefreshCompleted {
            add {
                this.abuw += value;
            }
            remove {
                this.abuw -= value;
            }
        }
        
        /// <summary>
        /// The add and remove accessors are not locked. Concurrent subscription from several
        /// threads can lose an update, so wire handlers up from one thread before the asynchronous
        /// calls are started.
        /// </summary>
        public event System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs> getDosCashbankcheckermakerCompleted {
            add {
                this.abux += value;
            }
            remove {
                this.abux -= value;
            }
        }
        
        public event System.EventHandler<ImportDPCDetailsCompletedEventArgs> ImportDPCDetailsCompleted {
            add {
                this.abuy += value;
            }
            remove {
                this.abuy -= value;
            }
        }
        
        public event System.EventHandler<ClientWiseDPCDetailsCompletedEventArgs> ClientWiseDPCDetailsCompleted {
            add {
                this.abuz += value;
            }
            remove {
                this.abuz -= value;
            }
        }
        
        public event System.EventHandler<getClientListCompletedEventArgs> getClientListCompleted {
            add {
                this.abva += value;
            }
            remove {
                this.abva -= value;
            }
        }
        
        public event System.EventHandler<JvParamListCompletedEventArgs> JvParamListCompleted {
            add {
                this.abvb += value;
            }
            remove {
                this.abvb -= value;
            }
        }
        
        public event System.EventHandler<getNCDClientBenCompletedEventArgs> getNCDClientBenCompleted {
            add {
                this.abvc += value;
            }
            remove {
                this.abvc -= value;
            }
        }
        
        public event System.EventHandler<ImportMarginStatementCompletedEventArgs> ImportMarginStatementCompleted {
            add {
                this.abvd += value;
            }
            remove {
                this.abvd -= value;
            }
        }
        
        public event System.EventHandler<getNotionalProfitLossSummaryCompletedEventArgs> getNotionalProfitLossSummaryCompleted {
            add {
                this.abve += value;
            }
            remove {
                this.abve -= value;
            }
        }
        
        /// <summary>
        /// Handlers should be attached before the matching asynchronous call is made. A completion
        /// that fires while the field is still null reaches no handler.
        /// </summary>
        public event System.EventHandler<PositionSquareOffCompletedEventArgs> PositionSquareOffCompleted {
            add {
                this.abvf += value;
            }
            remove {
                this.abvf -= value;
            }
        }
        
        public event System.EventHandler<AutoPositionsqoffCompletedEventArgs> AutoPositionsqoffCompleted {
            add {
                this.abvg += value;
            }
            remove {
                this.abvg -= value;
            }
        }
        
        public event System.EventHandler<AutoPositionsqoffSaveCompletedEventArgs> AutoPositionsqoffSaveCompleted {
            add {
                this.abvh += value;
            }
            remove {
                this.abvh -= value;
            }
        }
        
        public event System.EventHandler<InsertTransiFundsCompletedEventArgs> InsertTransiFundsCompleted {
            add {
                this.abvi += value;
            }
            remove {
                this.abvi -= value;
            }
        }
        
        public event System.EventHandler<AutoposReconcileCompletedEventArgs> AutoposReconcileCompleted {
            add {
                this.abvj += value;
            }
            remove {
                this.abvj -= value;
            }
        }
        
        public event System.EventHandler<getNBFCRegisterCompletedEventArgs> getNBFCRegisterCompleted {
            add {
                this.abvk += value;
            }
            remove {
                this.abvk -= value;
            }
        }
        
        public event System.EventHandler<getNotionalRegisterCompletedEventArgs> getNotionalRegisterCompleted {
            add {
                this.abvl += value;
            }
            remove {
                this.abvl -= value;
            }
        }
        
        public event System.EventHandler<getPledgeRegisterCompletedEventArgs> getPledgeRegisterCompleted {
            add {
                this.abvm += value;
            }
            remove {
                this.abvm -= value;
            }
        }
        
        /// <summary>
        /// This is the last event in the sequence. A new operation needs its own event paired with
        /// its own field so it does not share a handler list with any existing one.
        /// </summary>
        public event System.EventHandler<getCashEquivalentBalanceCompletedEventArgs> getCashEquivalentBalanceCompleted {
            add {
                this.abvn += value;
            }
            remove {
                this.abvn -= value;
            }
        }
    }
}
