namespace FenraTo.MainReportProxy {
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MainReportProxy.MainReportsService>, FenraTo.MainReportProxy.MainReportsService {
        
        /// <summary>
        /// Each backing field holds an immutable delegate chain that starts out null, so with no
        /// subscribers the field stays null. Any code that raises an event must copy the field to a
        /// local and test it for null before invoking it.
        /// </summary>
        private System.EventHandler<getFinancialStatementGridCompletedEventArgs> getFinancialStatementGridCompleted_1;
        
        private System.EventHandler<getClientSubInfoCompletedEventArgs> getClientSubInfoCompleted_1;
        
        private System.EventHandler<getFirmNumbersAccCodeCompletedEventArgs> getFirmNumbersAccCodeCompleted_1;
        
        private System.EventHandler<getFinalSumAccCriteriaCompletedEventArgs> getFinalSumAccCriteriaCompleted_1;
        
        private System.EventHandler<getFirmWithoutCurrentCompletedEventArgs> getFirmWithoutCurrentCompleted_1;
        
        private System.EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompleted_1;
        
        private System.EventHandler<getClientListDOSCompletedEventArgs> getClientListDOSCompleted_1;
        
        private System.EventHandler<getDOSFinConfirmCompletedEventArgs> getDOSFinConfirmCompleted_1;
        
        private System.EventHandler<getOpeningBalanceCompletedEventArgs> getOpeningBalanceCompleted_1;
        
        /// <summary>
        /// SendEmail returns no result, so its completion uses the plain AsyncCompletedEventArgs.
        /// Subscribers can inspect only Error, Cancelled and UserState.
        /// </summary>
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SendEmailCompleted_1;
        
        private System.EventHandler<GetFinancialReportNameCompletedEventArgs> GetFinancialReportNameCompleted_1;
        
        private System.EventHandler<getConfirmStatementDosFileCompletedEventArgs> getConfirmStatementDosFileCompleted_1;
        
        private System.EventHandler<GetConfirmReportNameCompletedEventArgs> GetConfirmReportNameCompleted_1;
        
        private System.EventHandler<getoleBilldisplayCompletedEventArgs> getoleBilldisplayCompleted_1;
        
        private System.EventHandler<ClientListDetCompletedEventArgs> ClientListDetCompleted_1;
        
        private System.EventHandler<DPIDMasterDetCompletedEventArgs> DPIDMasterDetCompleted_1;
        
        private System.EventHandler<BranchMasterCompletedEventArgs> BranchMasterCompleted_1;

        private System.EventHandler<StockRegLoadDataCompletedEventArgs> StockRegLoadDataCompleted_1;
        
        private System.EventHandler<SetPOATransitCompletedEventArgs> SetPOATransitCompleted_1;
        
        private System.EventHandler<BasketCompletedEventArgs> BasketCompleted_1;
        
        private System.EventHandler<getDosBasketCompletedEventArgs> getDosBasketCompleted_1;
        
        private System.EventHandler<getTransactionDetailsCompletedEventArgs> getTransactionDetailsCompleted_1;
        
        private System.EventHandler<getSaudaregisterRefreshCompletedEventArgs> getSaudaregisterRefreshCompleted_1;
        
        /// <remarks/>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SendEmailCompleted {
            // This is the lock-free subscribe for the e-mail completion. The event carries no
            // result, only the status fields.
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> inValue = this.SendEmailCompleted_1;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> value2 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>>(ref this.SendEmailCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the e-mail completion. It removes one
            // occurrence per call.
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> inValue = this.SendEmailCompleted_1;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> value2 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>>(ref this.SendEmailCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetFinancialReportNameCompletedEventArgs> GetFinancialReportNameCompleted {
            // This is the lock-free subscribe for the financial report name lookup. It retries
            // until its combined chain is stored.
            add {
                System.EventHandler<GetFinancialReportNameCompletedEventArgs> inValue = this.GetFinancialReportNameCompleted_1;
                System.EventHandler<GetFinancialReportNameCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<GetFinancialReportNameCompletedEventArgs> value2 = ((System.EventHandler<GetFinancialReportNameCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetFinancialReportNameCompletedEventArgs>>(ref this.GetFinancialReportNameCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the financial report name lookup. It retries
            // until its reduced chain is stored.
            remove {
                System.EventHandler<GetFinancialReportNameCompletedEventArgs> inValue = this.GetFinancialReportNameCompleted_1;
                System.EventHandler<GetFinancialReportNameCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<GetFinancialReportNameCompletedEventArgs> value2 = ((System.EventHandler<GetFinancialReportNameCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetFinancialReportNameCompletedEventArgs>>(ref this.GetFinancialReportNameCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getConfirmStatementDosFileCompletedEventArgs> getConfirmStatementDosFileCompleted {
            // This is the lock-free subscribe for the confirmation statement DOS file. It uses the
            // same compare-exchange loop.
            add {
                System.EventHandler<getConfirmStatementDosFileCompletedEventArgs> inValue = this.getConfirmStatementDosFileCompleted_1;
                System.EventHandler<getConfirmStatementDosFileCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getConfirmStatementDosFileCompletedEventArgs> value2 = ((System.EventHandler<getConfirmStatementDosFileCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<getConfirmStatementDosFileCompletedEventArgs>>(ref this.getConfirmStatementDosFileCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the confirmation statement DOS file. It uses
            // the same compare-exchange loop.
            remove {
                System.EventHandler<getConfirmStatementDosFileCompletedEventArgs> inValue = this.getConfirmStatementDosFileCompleted_1;
                System.EventHandler<getConfirmStatementDosFileCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getConfirmStatementDosFileCompletedEventArgs> value2 = ((System.EventHandler<getConfirmStatementDosFileCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<getConfirmStatementDosFileCompletedEventArgs>>(ref this.getConfirmStatementDosFileCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetConfirmReportNameCompletedEventArgs> GetConfirmReportNameCompleted {
            // This is the lock-free subscribe for the confirmation report name lookup. Duplicate
            // subscriptions are kept, not merged.
            add {
                System.EventHandler<GetConfirmReportNameCompletedEventArgs> inValue = this.GetConfirmReportNameCompleted_1;
                System.EventHandler<GetConfirmReportNameCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<GetConfirmReportNameCompletedEventArgs> value2 = ((System.EventHandler<GetConfirmReportNameCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetConfirmReportNameCompletedEventArgs>>(ref this.GetConfirmReportNameCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the confirmation report name lookup. It
            // removes the last matching occurrence only.
            remove {
                System.EventHandler<GetConfirmReportNameCompletedEventArgs> inValue = this.GetConfirmReportNameCompleted_1;
                System.EventHandler<GetConfirmReportNameCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<GetConfirmReportNameCompletedEventArgs> value2 = ((System.EventHandler<GetConfirmReportNameCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<GetConfirmReportNameCompletedEventArgs>>(ref this.GetConfirmReportNameCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getoleBilldisplayCompletedEventArgs> getoleBilldisplayCompleted {
            // This is the lock-free subscribe for getoleBilldisplay. It combines against a fresh
            // snapshot on every pass.
            add {
                System.EventHandler<getoleBilldisplayCompletedEventArgs> inValue = this.getoleBilldisplayCompleted_1;
                System.EventHandler<getoleBilldisplayCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getoleBilldisplayCompletedEventArgs> value2 = ((System.EventHandler<getoleBilldisplayCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<getoleBilldisplayCompletedEventArgs>>(ref this.getoleBilldisplayCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for getoleBilldisplay. An unknown handler leaves
            // the chain unchanged.
            remove {
                System.EventHandler<getoleBilldisplayCompletedEventArgs> inValue = this.getoleBilldisplayCompleted_1;
                System.EventHandler<getoleBilldisplayCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getoleBilldisplayCompletedEventArgs> value2 = ((System.EventHandler<getoleBilldisplayCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<getoleBilldisplayCompletedEventArgs>>(ref this.getoleBilldisplayCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<ClientListDetCompletedEventArgs> ClientListDetCompleted {
            // This is the lock-free subscribe for the client list detail. It retries on a
            // concurrent change.
            add {
                System.EventHandler<ClientListDetCompletedEventArgs> inValue = this.ClientListDetCompleted_1;
                System.EventHandler<ClientListDetCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<ClientListDetCompletedEventArgs> value2 = ((System.EventHandler<ClientListDetCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<ClientListDetCompletedEventArgs>>(ref this.ClientListDetCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the client list detail. It retries on a
            // concurrent change.
            remove {
                System.EventHandler<ClientListDetCompletedEventArgs> inValue = this.ClientListDetCompleted_1;
                System.EventHandler<ClientListDetCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<ClientListDetCompletedEventArgs> value2 = ((System.EventHandler<ClientListDetCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<ClientListDetCompletedEventArgs>>(ref this.ClientListDetCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<DPIDMasterDetCompletedEventArgs> DPIDMasterDetCompleted {
            // This is the lock-free subscribe for the DPID master detail. It follows the same
            // pattern as the rest.
            add {
                System.EventHandler<DPIDMasterDetCompletedEventArgs> inValue = this.DPIDMasterDetCompleted_1;
                System.EventHandler<DPIDMasterDetCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<DPIDMasterDetCompletedEventArgs> value2 = ((System.EventHandler<DPIDMasterDetCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<DPIDMasterDetCompletedEventArgs>>(ref this.DPIDMasterDetCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the DPID master detail. Removing the last
            // handler leaves null.
            remove {
                System.EventHandler<DPIDMasterDetCompletedEventArgs> inValue = this.DPIDMasterDetCompleted_1;
                System.EventHandler<DPIDMasterDetCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<DPIDMasterDetCompletedEventArgs> value2 = ((System.EventHandler<DPIDMasterDetCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<DPIDMasterDetCompletedEventArgs>>(ref this.DPIDMasterDetCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<BranchMasterCompletedEventArgs> BranchMasterCompleted {
            // This is the lock-free subscribe for the branch master list. Each add appends to the
            // end of the invocation order.
            add {
                System.EventHandler<BranchMasterCompletedEventArgs> inValue = this.BranchMasterCompleted_1;
                System.EventHandler<BranchMasterCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<BranchMasterCompletedEventArgs> value2 = ((System.EventHandler<BranchMasterCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<BranchMasterCompletedEventArgs>>(ref this.BranchMasterCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the branch master list. It takes out the
            // latest matching occurrence.
            remove {
                System.EventHandler<BranchMasterCompletedEventArgs> inValue = this.BranchMasterCompleted_1;
                System.EventHandler<BranchMasterCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<BranchMasterCompletedEventArgs> value2 = ((System.EventHandler<BranchMasterCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<BranchMasterCompletedEventArgs>>(ref this.BranchMasterCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<StockRegLoadDataCompletedEventArgs> StockRegLoadDataCompleted {
            // This is the lock-free subscribe for the stock register load. It combines and
            // exchanges until it succeeds.
            add {
                System.EventHandler<StockRegLoadDataCompletedEventArgs> inValue = this.StockRegLoadDataCompleted_1;
                System.EventHandler<StockRegLoadDataCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<StockRegLoadDataCompletedEventArgs> value2 = ((System.EventHandler<StockRegLoadDataCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<StockRegLoadDataCompletedEventArgs>>(ref this.StockRegLoadDataCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the stock register load. It removes and
            // exchanges until it succeeds.
            remove {
                System.EventHandler<StockRegLoadDataCompletedEventArgs> inValue = this.StockRegLoadDataCompleted_1;
                System.EventHandler<StockRegLoadDataCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<StockRegLoadDataCompletedEventArgs> value2 = ((System.EventHandler<StockRegLoadDataCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<StockRegLoadDataCompletedEventArgs>>(ref this.StockRegLoadDataCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<SetPOATransitCompletedEventArgs> SetPOATransitCompleted {
            // This is the lock-free subscribe for the POA transit update. It uses the same retry
            // rule.
            add {
                System.EventHandler<SetPOATransitCompletedEventArgs> inValue = this.SetPOATransitCompleted_1;
                System.EventHandler<SetPOATransitCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<SetPOATransitCompletedEventArgs> value2 = ((System.EventHandler<SetPOATransitCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetPOATransitCompletedEventArgs>>(ref this.SetPOATransitCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the POA transit update. An absent handler
            // leaves the chain unchanged.
            remove {
                System.EventHandler<SetPOATransitCompletedEventArgs> inValue = this.SetPOATransitCompleted_1;
                System.EventHandler<SetPOATransitCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<SetPOATransitCompletedEventArgs> value2 = ((System.EventHandler<SetPOATransitCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<SetPOATransitCompletedEventArgs>>(ref this.SetPOATransitCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<BasketCompletedEventArgs> BasketCompleted {
            // This is the lock-free subscribe for the basket completion. Handlers run in the order
            // they were added.
            add {
                System.EventHandler<BasketCompletedEventArgs> inValue = this.BasketCompleted_1;
                System.EventHandler<BasketCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<BasketCompletedEventArgs> value2 = ((System.EventHandler<BasketCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<BasketCompletedEventArgs>>(ref this.BasketCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the basket completion. It removes one
            // occurrence per call.
            remove {
                System.EventHandler<BasketCompletedEventArgs> inValue = this.BasketCompleted_1;
                System.EventHandler<BasketCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<BasketCompletedEventArgs> value2 = ((System.EventHandler<BasketCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<BasketCompletedEventArgs>>(ref this.BasketCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getDosBasketCompletedEventArgs> getDosBasketCompleted {
            // This is the lock-free subscribe for the DOS basket completion. It combines against a
            // fresh snapshot.
            add {
                System.EventHandler<getDosBasketCompletedEventArgs> inValue = this.getDosBasketCompleted_1;
                System.EventHandler<getDosBasketCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getDosBasketCompletedEventArgs> value2 = ((System.EventHandler<getDosBasketCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosBasketCompletedEventArgs>>(ref this.getDosBasketCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the DOS basket completion. The chain returns
            // to null when emptied.
            remove {
                System.EventHandler<getDosBasketCompletedEventArgs> inValue = this.getDosBasketCompleted_1;
                System.EventHandler<getDosBasketCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getDosBasketCompletedEventArgs> value2 = ((System.EventHandler<getDosBasketCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<getDosBasketCompletedEventArgs>>(ref this.getDosBasketCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getTransactionDetailsCompletedEventArgs> getTransactionDetailsCompleted {
            // This is the lock-free subscribe for the transaction details. It retries until no
            // other thread intervenes.
            add {
                System.EventHandler<getTransactionDetailsCompletedEventArgs> inValue = this.getTransactionDetailsCompleted_1;
                System.EventHandler<getTransactionDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getTransactionDetailsCompletedEventArgs> value2 = ((System.EventHandler<getTransactionDetailsCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<getTransactionDetailsCompletedEventArgs>>(ref this.getTransactionDetailsCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for the transaction details. It retries until no
            // other thread intervenes.
            remove {
                System.EventHandler<getTransactionDetailsCompletedEventArgs> inValue = this.getTransactionDetailsCompleted_1;
                System.EventHandler<getTransactionDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getTransactionDetailsCompletedEventArgs> value2 = ((System.EventHandler<getTransactionDetailsCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<getTransactionDetailsCompletedEventArgs>>(ref this.getTransactionDetailsCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<getSaudaregisterRefreshCompletedEventArgs> getSaudaregisterRefreshCompleted {
            // This is the lock-free subscribe for getSaudaregisterRefresh. Repeated subscriptions
            // cause repeated calls.
            add {
                System.EventHandler<getSaudaregisterRefreshCompletedEventArgs> inValue = this.getSaudaregisterRefreshCompleted_1;
                System.EventHandler<getSaudaregisterRefreshCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getSaudaregisterRefreshCompletedEventArgs> value2 = ((System.EventHandler<getSaudaregisterRefreshCompletedEventArgs>)(System.Delegate.Combine(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<getSaudaregisterRefreshCompletedEventArgs>>(ref this.getSaudaregisterRefreshCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
            // This is the lock-free unsubscribe for getSaudaregisterRefresh. It removes the last
            // matching handler, if present.
            remove {
                System.EventHandler<getSaudaregisterRefreshCompletedEventArgs> inValue = this.getSaudaregisterRefreshCompleted_1;
                System.EventHandler<getSaudaregisterRefreshCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getSaudaregisterRefreshCompletedEventArgs> value2 = ((System.EventHandler<getSaudaregisterRefreshCompletedEventArgs>)(System.Delegate.Remove(comparand, value)));
                    inValue = System.Threading.Interlocked.CompareExchange<System.EventHandler<getSaudaregisterRefreshCompletedEventArgs>>(ref this.getSaudaregisterRefreshCompleted_1, value2, comparand);
                }
                while ((object)inValue != (object)comparand);
            }
        }
    }
}
