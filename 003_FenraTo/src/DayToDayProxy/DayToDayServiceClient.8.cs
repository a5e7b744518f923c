#pragma warning disable 1591

namespace FenraTo.DayToDayProxy {
    
    public partial class DayToDayServiceClient {
        
        /// <remarks/>
        public event System.EventHandler<CheckSettleLockCompletedEventArgs> CheckSettleLockCompleted {
            // Adding combines the handler into the delegate stored in abfj. Each add appends
            // another copy, so a handler added twice runs twice per completion. Adding null leaves
            // the delegate unchanged.
            add {
                // The += here is a plain read-combine-write on the field with no lock or
                // Interlocked exchange. Adds and removes made from different threads at the same
                // moment can therefore overwrite each other.
                this.abfj += value;
            }
            // Removal takes out the last matching copy only. Removing a handler that was never
            // added does nothing and throws nothing. When the last handler is removed, abfj
            // becomes null again.
            remove {
                this.abfj -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getDematShareEditionDetCompletedEventArgs> getDematShareEditionDetCompleted {
            // Every event below follows the same pattern as CheckSettleLockCompleted, each with
            // its own backing field. Subscribing to one event never touches the handlers of
            // another.
            add {
                this.abfk += value;
            }
            remove {
                this.abfk -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getDematShareEditionDetZoomCompletedEventArgs> getDematShareEditionDetZoomCompleted {
            add {
                this.abfl += value;
            }
            remove {
                this.abfl -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<SaveDematShareEditionDetCompletedEventArgs> SaveDematShareEditionDetCompleted {
            add {
                this.abfm += value;
            }
            remove {
                this.abfm -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetDematshareCllstEditCompletedEventArgs> GetDematshareCllstEditCompleted {
            add {
                this.abfn += value;
            }
            remove {
                this.abfn -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetDematTransactionforeditCompletedEventArgs> GetDematTransactionforeditCompleted {
            add {
                this.abfo += value;
            }
            remove {
                this.abfo -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<AutoDematCllistCompletedEventArgs> AutoDematCllistCompleted {
            add {
                this.abfp += value;
            }
            remove {
                this.abfp -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetAutoDematTransModificationCompletedEventArgs> GetAutoDematTransModificationCompleted {
            add {
                this.abfq += value;
            }
            remove {
                this.abfq -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<setClientradesforModiCompletedEventArgs> setClientradesforModiCompleted {
            // This accessor pair is the only path from outside the class into abfr for
            // setClientradesforModiCompleted.
            add {
                this.abfr += value;
            }
            remove {
                this.abfr -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getDpCodeIDDepCompletedEventArgs> getDpCodeIDDepCompleted {
            add {
                this.abfs += value;
            }
            remove {
                this.abfs -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getDirectClientCompletedEventArgs> getDirectClientCompleted {
            add {
                this.abft += value;
            }
            remove {
                this.abft -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getParticularClientDetailsCompletedEventArgs> getParticularClientDetailsCompleted {
            add {
                this.abfu += value;
            }
            remove {
                this.abfu -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getPaymentRequestCompletedEventArgs> getPaymentRequestCompleted {
            add {
                this.abfv += value;
            }
            remove {
                this.abfv -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<SetPaymentRequest_SaveCompletedEventArgs> SetPaymentRequest_SaveCompleted {
            // A subscriber that should react to one save only must remove its handler afterwards.
            // Otherwise it stays attached and also runs for later completions of
            // SetPaymentRequest_SaveCompleted.
            add {
                this.abfw += value;
            }
            remove {
                this.abfw -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<LDClientDebarredCompletedEventArgs> LDClientDebarredCompleted {
            add {
                this.abfx += value;
            }
            remove {
                this.abfx -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<LDGridDataCompletedEventArgs> LDGridDataCompleted {
            add {
                this.abfy += value;
            }
            remove {
                this.abfy -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<LDUpdateQueryCompletedEventArgs> LDUpdateQueryCompleted {
            add {
                this.abfz += value;
            }
            remove {
                this.abfz -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<LDSave_PaymentPenToInProcCompletedEventArgs> LDSave_PaymentPenToInProcCompleted {
            // Handlers are invoked in the order they were added. If one handler throws, the
            // handlers after it are not reached during that invocation.
            add {
                this.abga += value;
            }
            remove {
                this.abga -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<LDImport_PaymentRequestCompletedEventArgs> LDImport_PaymentRequestCompleted {
            add {
                this.abgb += value;
            }
            remove {
                this.abgb -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getIntraDayPayoutCompletedEventArgs> getIntraDayPayoutCompleted {
            add {
                this.abgc += value;
            }
            remove {
                this.abgc -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getIntraDayVerificationCompletedEventArgs> getIntraDayVerificationCompleted {
            add {
                this.abgd += value;
            }
            remove {
                this.abgd -= value;
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getIntraDaySaveCompletedEventArgs> getIntraDaySaveCompleted {
            // The three IntraDay events use separate fields abgc, abgd and abge. A handler on
            // getIntraDayPayoutCompleted is not called when a verification or save completes.
            add {
                this.abge += value;
            }
            remove {
                this.abge -= value;
            }
        }
    }
}

#pragma warning restore 1591
