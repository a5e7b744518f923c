namespace FenraTo.MainReportProxy {
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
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
