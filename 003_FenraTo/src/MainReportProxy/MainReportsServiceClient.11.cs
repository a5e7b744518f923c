namespace FenraTo.MainReportProxy {
    using System;
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// Holds the current invocation list for this completion event, or null when nobody is
        /// subscribed. It is only ever replaced as a whole by the event accessors, never edited in
        /// place, so a reference read from it stays a consistent snapshot.
        /// </summary>
        private System.EventHandler<ProvisionalauctiondrCompletedEventArgs> onProvisionalauctiondrCompleted;
        
        /// <summary>
        /// Handler list behind SaveProvauctiondrCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<SaveProvauctiondrCompletedEventArgs> onSaveProvauctiondrCompleted;
        
        /// <summary>
        /// Handler list behind getreportdetailsCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<getreportdetailsCompletedEventArgs> ongetreportdetailsCompleted;

        /// <summary>
        /// Handler list behind getUserProfDownldLoctnCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<getUserProfDownldLoctnCompletedEventArgs> ongetUserProfDownldLoctnCompleted;
        
        /// <summary>
        /// Handler list behind CheckCommodityFirmCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<CheckCommodityFirmCompletedEventArgs> onCheckCommodityFirmCompleted;
        
        /// <summary>
        /// Handler list behind CombineDatFilesServCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<CombineDatFilesServCompletedEventArgs> onCombineDatFilesServCompleted;
        
        /// <summary>
        /// Handler list behind OpenPositionLimitCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<OpenPositionLimitCompletedEventArgs> onOpenPositionLimitCompleted;
        
        /// <summary>
        /// Handler list behind GetExchangeCompleted. It is null while empty and replaced atomically
        /// on each change.
        /// </summary>
        private System.EventHandler<GetExchangeCompletedEventArgs> onGetExchangeCompleted;
        
        /// <summary>
        /// Handler list behind GetCALTATRAContractScCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<GetCALTATRAContractScCompletedEventArgs> onGetCALTATRAContractScCompleted;
        
        /// <summary>
        /// Handler list behind PoaTransferCompleted. It is null while empty and replaced atomically
        /// on each change.
        /// </summary>
        private System.EventHandler<PoaTransferCompletedEventArgs> onPoaTransferCompleted;
        
        /// <summary>
        /// Handler list behind PoaTransferaddCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<PoaTransferaddCompletedEventArgs> onPoaTransferaddCompleted;
        
        /// <summary>
        /// Handler list behind InsertDebarredEntiryCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<InsertDebarredEntiryCompletedEventArgs> onInsertDebarredEntiryCompleted;
        
        /// <summary>
        /// Handler list behind getImportPinDtlsCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<getImportPinDtlsCompletedEventArgs> ongetImportPinDtlsCompleted;
        
        /// <summary>
        /// Handler list behind AutoholdsettlementinstructionCompleted. It is null while empty and
        /// replaced atomically on each change.
        /// </summary>
        private System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs> onAutoholdsettlementinstructionCompleted;
        
        /// <summary>
        /// Handler list behind getInterSettleDeliveryCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<getInterSettleDeliveryCompletedEventArgs> ongetInterSettleDeliveryCompleted;
        
        /// <summary>
        /// Handler list behind SaveAutoholdtransferCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<SaveAutoholdtransferCompletedEventArgs> onSaveAutoholdtransferCompleted;
        
        /// <summary>
        /// Handler list behind IntersettlementinstructionCompleted. It is null while empty and
        /// replaced atomically on each change.
        /// </summary>
        private System.EventHandler<IntersettlementinstructionCompletedEventArgs> onIntersettlementinstructionCompleted;
        
        /// <summary>
        /// Handler list behind FoTradeconfirmationCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<FoTradeconfirmationCompletedEventArgs> onFoTradeconfirmationCompleted;
        
        /// <summary>
        /// Handler list behind ImportInactScripCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<ImportInactScripCompletedEventArgs> onImportInactScripCompleted;
        
        /// <summary>
        /// Handler list behind getBudgetDetailsCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<getBudgetDetailsCompletedEventArgs> ongetBudgetDetailsCompleted;
        
        /// <summary>
        /// Handler list behind SaveBudgetCompleted. It is null while empty and replaced atomically
        /// on each change.
        /// </summary>
        private System.EventHandler<SaveBudgetCompletedEventArgs> onSaveBudgetCompleted;
        
        /// <summary>
        /// Handler list behind SaveAutointersettleinstCompleted. It is null while empty and
        /// replaced atomically on each change.
        /// </summary>
        private System.EventHandler<SaveAutointersettleinstCompletedEventArgs> onSaveAutointersettleinstCompleted;
        
        /// <summary>
        /// Handler list behind getMutFundNotRegisterCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<getMutFundNotRegisterCompletedEventArgs> ongetMutFundNotRegisterCompleted;
        
        /// <summary>
        /// Lets callers subscribe and unsubscribe while other threads do the same, without any
        /// lock. Each add or remove replaces the whole handler list in one atomic step, and a list
        /// already in use is never modified. Code that copies the field into a local before
        /// invoking it sees a stable set of handlers, even if a subscription changes at the same
        /// moment.
        /// </summary>
        public event System.EventHandler<ProvisionalauctiondrCompletedEventArgs> ProvisionalauctiondrCompleted {
            add {
                // The field is read once outside the loop. After that, each failed exchange hands
                // back the current list, so no second read is needed. The loop ends only when the
                // exchange confirms the field was not replaced between this read and the write.
                System.EventHandler<ProvisionalauctiondrCompletedEventArgs> inValue = this.onProvisionalauctiondrCompleted;
                System.EventHandler<ProvisionalauctiondrCompletedEventArgs> resumeValue;
                do {
                    // resumeValue records the exact list this attempt starts from. The loop
                    // condition compares by reference, not by contents. Two different lists with
                    // the same handlers still count as a change and force one more retry, which
                    // costs nothing beyond repeating the combine.
                    resumeValue = inValue;
                    // Delegate.Combine never changes resumeValue. It returns a new invocation list
                    // with value appended at the end. When the field is still null, the result is
                    // value itself. When value is null, the result is resumeValue unchanged, so
                    // the exchange below writes back the same reference. Handlers run in the order
                    // they were added, and adding the same handler twice makes it run twice.
                    System.EventHandler<ProvisionalauctiondrCompletedEventArgs> newValue = ((System.EventHandler<ProvisionalauctiondrCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    // CompareExchange writes newValue only if the field still holds resumeValue,
                    // the list this attempt was built from. It always returns what the field held
                    // just before the call. If another thread added or removed a handler in the
                    // meantime, the returned list differs, nothing is written, and the loop
                    // retries with that fresher list as its base. Without the compare step, two
                    // concurrent subscriptions could each build on the same old list, and
                    // whichever wrote last would silently drop the other's handler.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onProvisionalauctiondrCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                // Same retry pattern as the add accessor. Unsubscribing from an empty event, or
                // with a handler that was never added, completes on the first pass and leaves the
                // field as it was.
                System.EventHandler<ProvisionalauctiondrCompletedEventArgs> inValue = this.onProvisionalauctiondrCompleted;
                System.EventHandler<ProvisionalauctiondrCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    // Delegate.Remove deletes only the last occurrence of value. If a handler was
                    // added twice, one remove leaves one copy still subscribed. When value is not
                    // in the list, or is null, the same list comes back, and the exchange succeeds
                    // without changing anything. Removing the only handler gives null, so the
                    // field returns to its empty state.
                    System.EventHandler<ProvisionalauctiondrCompletedEventArgs> newValue = ((System.EventHandler<ProvisionalauctiondrCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    // Retries whenever another thread replaced the list after it was read. This
                    // keeps a concurrent add from being lost by a removal that was built from an
                    // older list, and the reverse.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onProvisionalauctiondrCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted. Each accessor must
        /// exchange against its own field, so when copying this block, the ref argument has to name
        /// the matching field.
        /// </summary>
        public event System.EventHandler<SaveProvauctiondrCompletedEventArgs> SaveProvauctiondrCompleted {
            add {
                System.EventHandler<SaveProvauctiondrCompletedEventArgs> inValue = this.onSaveProvauctiondrCompleted;
                System.EventHandler<SaveProvauctiondrCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<SaveProvauctiondrCompletedEventArgs> newValue = ((System.EventHandler<SaveProvauctiondrCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onSaveProvauctiondrCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<SaveProvauctiondrCompletedEventArgs> inValue = this.onSaveProvauctiondrCompleted;
                System.EventHandler<SaveProvauctiondrCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<SaveProvauctiondrCompletedEventArgs> newValue = ((System.EventHandler<SaveProvauctiondrCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onSaveProvauctiondrCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// ongetreportdetailsCompleted. Duplicate adds run the handler twice, and a remove takes
        /// out only the last copy.
        /// </summary>
        public event System.EventHandler<getreportdetailsCompletedEventArgs> getreportdetailsCompleted {
            add {
                System.EventHandler<getreportdetailsCompletedEventArgs> inValue = this.ongetreportdetailsCompleted;
                System.EventHandler<getreportdetailsCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getreportdetailsCompletedEventArgs> newValue = ((System.EventHandler<getreportdetailsCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetreportdetailsCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<getreportdetailsCompletedEventArgs> inValue = this.ongetreportdetailsCompleted;
                System.EventHandler<getreportdetailsCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getreportdetailsCompletedEventArgs> newValue = ((System.EventHandler<getreportdetailsCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetreportdetailsCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// ongetUserProfDownldLoctnCompleted.
        /// </summary>
        public event System.EventHandler<getUserProfDownldLoctnCompletedEventArgs> getUserProfDownldLoctnCompleted {
            add {
                System.EventHandler<getUserProfDownldLoctnCompletedEventArgs> inValue = this.ongetUserProfDownldLoctnCompleted;
                System.EventHandler<getUserProfDownldLoctnCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getUserProfDownldLoctnCompletedEventArgs> newValue = ((System.EventHandler<getUserProfDownldLoctnCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetUserProfDownldLoctnCompleted, newValue, resumeValue);
                }
                while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<getUserProfDownldLoctnCompletedEventArgs> inValue = this.ongetUserProfDownldLoctnCompleted;
                System.EventHandler<getUserProfDownldLoctnCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getUserProfDownldLoctnCompletedEventArgs> newValue = ((System.EventHandler<getUserProfDownldLoctnCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetUserProfDownldLoctnCompleted, newValue, resumeValue);
                }
                while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onCheckCommodityFirmCompleted.
        /// </summary>
        public event System.EventHandler<CheckCommodityFirmCompletedEventArgs> CheckCommodityFirmCompleted {
            add {
                System.EventHandler<CheckCommodityFirmCompletedEventArgs> inValue = this.onCheckCommodityFirmCompleted;
                System.EventHandler<CheckCommodityFirmCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<CheckCommodityFirmCompletedEventArgs> newValue = ((System.EventHandler<CheckCommodityFirmCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onCheckCommodityFirmCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<CheckCommodityFirmCompletedEventArgs> inValue = this.onCheckCommodityFirmCompleted;
                System.EventHandler<CheckCommodityFirmCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<CheckCommodityFirmCompletedEventArgs> newValue = ((System.EventHandler<CheckCommodityFirmCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onCheckCommodityFirmCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onCombineDatFilesServCompleted.
        /// </summary>
        public event System.EventHandler<CombineDatFilesServCompletedEventArgs> CombineDatFilesServCompleted {
            add {
                System.EventHandler<CombineDatFilesServCompletedEventArgs> inValue = this.onCombineDatFilesServCompleted;
                System.EventHandler<CombineDatFilesServCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<CombineDatFilesServCompletedEventArgs> newValue = ((System.EventHandler<CombineDatFilesServCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onCombineDatFilesServCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<CombineDatFilesServCompletedEventArgs> inValue = this.onCombineDatFilesServCompleted;
                System.EventHandler<CombineDatFilesServCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<CombineDatFilesServCompletedEventArgs> newValue = ((System.EventHandler<CombineDatFilesServCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onCombineDatFilesServCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onOpenPositionLimitCompleted.
        /// </summary>
        public event System.EventHandler<OpenPositionLimitCompletedEventArgs> OpenPositionLimitCompleted {
            add {
                System.EventHandler<OpenPositionLimitCompletedEventArgs> inValue = this.onOpenPositionLimitCompleted;
                System.EventHandler<OpenPositionLimitCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<OpenPositionLimitCompletedEventArgs> newValue = ((System.EventHandler<OpenPositionLimitCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onOpenPositionLimitCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<OpenPositionLimitCompletedEventArgs> inValue = this.onOpenPositionLimitCompleted;
                System.EventHandler<OpenPositionLimitCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<OpenPositionLimitCompletedEventArgs> newValue = ((System.EventHandler<OpenPositionLimitCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onOpenPositionLimitCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onGetExchangeCompleted.
        /// </summary>
        public event System.EventHandler<GetExchangeCompletedEventArgs> GetExchangeCompleted {
            add {
                System.EventHandler<GetExchangeCompletedEventArgs> inValue = this.onGetExchangeCompleted;
                System.EventHandler<GetExchangeCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<GetExchangeCompletedEventArgs> newValue = ((System.EventHandler<GetExchangeCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onGetExchangeCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<GetExchangeCompletedEventArgs> inValue = this.onGetExchangeCompleted;
                System.EventHandler<GetExchangeCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<GetExchangeCompletedEventArgs> newValue = ((System.EventHandler<GetExchangeCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onGetExchangeCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onGetCALTATRAContractScCompleted.
        /// </summary>
        public event System.EventHandler<GetCALTATRAContractScCompletedEventArgs> GetCALTATRAContractScCompleted {
            add {
                System.EventHandler<GetCALTATRAContractScCompletedEventArgs> inValue = this.onGetCALTATRAContractScCompleted;
                System.EventHandler<GetCALTATRAContractScCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<GetCALTATRAContractScCompletedEventArgs> newValue = ((System.EventHandler<GetCALTATRAContractScCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onGetCALTATRAContractScCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<GetCALTATRAContractScCompletedEventArgs> inValue = this.onGetCALTATRAContractScCompleted;
                System.EventHandler<GetCALTATRAContractScCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<GetCALTATRAContractScCompletedEventArgs> newValue = ((System.EventHandler<GetCALTATRAContractScCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onGetCALTATRAContractScCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onPoaTransferCompleted.
        /// </summary>
        public event System.EventHandler<PoaTransferCompletedEventArgs> PoaTransferCompleted {
            add {
                System.EventHandler<PoaTransferCompletedEventArgs> inValue = this.onPoaTransferCompleted;
                System.EventHandler<PoaTransferCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<PoaTransferCompletedEventArgs> newValue = ((System.EventHandler<PoaTransferCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onPoaTransferCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<PoaTransferCompletedEventArgs> inValue = this.onPoaTransferCompleted;
                System.EventHandler<PoaTransferCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<PoaTransferCompletedEventArgs> newValue = ((System.EventHandler<PoaTransferCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onPoaTransferCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onPoaTransferaddCompleted.
        /// </summary>
        public event System.EventHandler<PoaTransferaddCompletedEventArgs> PoaTransferaddCompleted {
            add {
                System.EventHandler<PoaTransferaddCompletedEventArgs> inValue = this.onPoaTransferaddCompleted;
                System.EventHandler<PoaTransferaddCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<PoaTransferaddCompletedEventArgs> newValue = ((System.EventHandler<PoaTransferaddCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onPoaTransferaddCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<PoaTransferaddCompletedEventArgs> inValue = this.onPoaTransferaddCompleted;
                System.EventHandler<PoaTransferaddCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<PoaTransferaddCompletedEventArgs> newValue = ((System.EventHandler<PoaTransferaddCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onPoaTransferaddCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onInsertDebarredEntiryCompleted.
        /// </summary>
        public event System.EventHandler<InsertDebarredEntiryCompletedEventArgs> InsertDebarredEntiryCompleted {
            add {
                System.EventHandler<InsertDebarredEntiryCompletedEventArgs> inValue = this.onInsertDebarredEntiryCompleted;
                System.EventHandler<InsertDebarredEntiryCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<InsertDebarredEntiryCompletedEventArgs> newValue = ((System.EventHandler<InsertDebarredEntiryCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onInsertDebarredEntiryCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<InsertDebarredEntiryCompletedEventArgs> inValue = this.onInsertDebarredEntiryCompleted;
                System.EventHandler<InsertDebarredEntiryCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<InsertDebarredEntiryCompletedEventArgs> newValue = ((System.EventHandler<InsertDebarredEntiryCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onInsertDebarredEntiryCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// ongetImportPinDtlsCompleted.
        /// </summary>
        public event System.EventHandler<getImportPinDtlsCompletedEventArgs> getImportPinDtlsCompleted {
            add {
                System.EventHandler<getImportPinDtlsCompletedEventArgs> inValue = this.ongetImportPinDtlsCompleted;
                System.EventHandler<getImportPinDtlsCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getImportPinDtlsCompletedEventArgs> newValue = ((System.EventHandler<getImportPinDtlsCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetImportPinDtlsCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<getImportPinDtlsCompletedEventArgs> inValue = this.ongetImportPinDtlsCompleted;
                System.EventHandler<getImportPinDtlsCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getImportPinDtlsCompletedEventArgs> newValue = ((System.EventHandler<getImportPinDtlsCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetImportPinDtlsCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onAutoholdsettlementinstructionCompleted.
        /// </summary>
        public event System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs> AutoholdsettlementinstructionCompleted {
            add {
                System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs> inValue = this.onAutoholdsettlementinstructionCompleted;
                System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs> newValue = ((System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onAutoholdsettlementinstructionCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs> inValue = this.onAutoholdsettlementinstructionCompleted;
                System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs> newValue = ((System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onAutoholdsettlementinstructionCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// ongetInterSettleDeliveryCompleted.
        /// </summary>
        public event System.EventHandler<getInterSettleDeliveryCompletedEventArgs> getInterSettleDeliveryCompleted {
            add {
                System.EventHandler<getInterSettleDeliveryCompletedEventArgs> inValue = this.ongetInterSettleDeliveryCompleted;
                System.EventHandler<getInterSettleDeliveryCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getInterSettleDeliveryCompletedEventArgs> newValue = ((System.EventHandler<getInterSettleDeliveryCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetInterSettleDeliveryCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<getInterSettleDeliveryCompletedEventArgs> inValue = this.ongetInterSettleDeliveryCompleted;
                System.EventHandler<getInterSettleDeliveryCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getInterSettleDeliveryCompletedEventArgs> newValue = ((System.EventHandler<getInterSettleDeliveryCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetInterSettleDeliveryCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onSaveAutoholdtransferCompleted.
        /// </summary>
        public event System.EventHandler<SaveAutoholdtransferCompletedEventArgs> SaveAutoholdtransferCompleted {
            add {
                System.EventHandler<SaveAutoholdtransferCompletedEventArgs> inValue = this.onSaveAutoholdtransferCompleted;
                System.EventHandler<SaveAutoholdtransferCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<SaveAutoholdtransferCompletedEventArgs> newValue = ((System.EventHandler<SaveAutoholdtransferCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onSaveAutoholdtransferCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<SaveAutoholdtransferCompletedEventArgs> inValue = this.onSaveAutoholdtransferCompleted;
                System.EventHandler<SaveAutoholdtransferCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<SaveAutoholdtransferCompletedEventArgs> newValue = ((System.EventHandler<SaveAutoholdtransferCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onSaveAutoholdtransferCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onIntersettlementinstructionCompleted.
        /// </summary>
        public event System.EventHandler<IntersettlementinstructionCompletedEventArgs> IntersettlementinstructionCompleted {
            add {
                System.EventHandler<IntersettlementinstructionCompletedEventArgs> inValue = this.onIntersettlementinstructionCompleted;
                System.EventHandler<IntersettlementinstructionCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<IntersettlementinstructionCompletedEventArgs> newValue = ((System.EventHandler<IntersettlementinstructionCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onIntersettlementinstructionCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<IntersettlementinstructionCompletedEventArgs> inValue = this.onIntersettlementinstructionCompleted;
                System.EventHandler<IntersettlementinstructionCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<IntersettlementinstructionCompletedEventArgs> newValue = ((System.EventHandler<IntersettlementinstructionCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onIntersettlementinstructionCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onFoTradeconfirmationCompleted.
        /// </summary>
        public event System.EventHandler<FoTradeconfirmationCompletedEventArgs> FoTradeconfirmationCompleted {
            add {
                System.EventHandler<FoTradeconfirmationCompletedEventArgs> inValue = this.onFoTradeconfirmationCompleted;
                System.EventHandler<FoTradeconfirmationCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<FoTradeconfirmationCompletedEventArgs> newValue = ((System.EventHandler<FoTradeconfirmationCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onFoTradeconfirmationCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<FoTradeconfirmationCompletedEventArgs> inValue = this.onFoTradeconfirmationCompleted;
                System.EventHandler<FoTradeconfirmationCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<FoTradeconfirmationCompletedEventArgs> newValue = ((System.EventHandler<FoTradeconfirmationCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onFoTradeconfirmationCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onImportInactScripCompleted.
        /// </summary>
        public event System.EventHandler<ImportInactScripCompletedEventArgs> ImportInactScripCompleted {
            add {
                System.EventHandler<ImportInactScripCompletedEventArgs> inValue = this.onImportInactScripCompleted;
                System.EventHandler<ImportInactScripCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<ImportInactScripCompletedEventArgs> newValue = ((System.EventHandler<ImportInactScripCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onImportInactScripCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<ImportInactScripCompletedEventArgs> inValue = this.onImportInactScripCompleted;
                System.EventHandler<ImportInactScripCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<ImportInactScripCompletedEventArgs> newValue = ((System.EventHandler<ImportInactScripCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onImportInactScripCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// ongetBudgetDetailsCompleted.
        /// </summary>
        public event System.EventHandler<getBudgetDetailsCompletedEventArgs> getBudgetDetailsCompleted {
            add {
                System.EventHandler<getBudgetDetailsCompletedEventArgs> inValue = this.ongetBudgetDetailsCompleted;
                System.EventHandler<getBudgetDetailsCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getBudgetDetailsCompletedEventArgs> newValue = ((System.EventHandler<getBudgetDetailsCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetBudgetDetailsCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<getBudgetDetailsCompletedEventArgs> inValue = this.ongetBudgetDetailsCompleted;
                System.EventHandler<getBudgetDetailsCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getBudgetDetailsCompletedEventArgs> newValue = ((System.EventHandler<getBudgetDetailsCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetBudgetDetailsCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onSaveBudgetCompleted.
        /// </summary>
        public event System.EventHandler<SaveBudgetCompletedEventArgs> SaveBudgetCompleted {
            add {
                System.EventHandler<SaveBudgetCompletedEventArgs> inValue = this.onSaveBudgetCompleted;
                System.EventHandler<SaveBudgetCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<SaveBudgetCompletedEventArgs> newValue = ((System.EventHandler<SaveBudgetCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onSaveBudgetCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<SaveBudgetCompletedEventArgs> inValue = this.onSaveBudgetCompleted;
                System.EventHandler<SaveBudgetCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<SaveBudgetCompletedEventArgs> newValue = ((System.EventHandler<SaveBudgetCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onSaveBudgetCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onSaveAutointersettleinstCompleted.
        /// </summary>
        public event System.EventHandler<SaveAutointersettleinstCompletedEventArgs> SaveAutointersettleinstCompleted {
            add {
                System.EventHandler<SaveAutointersettleinstCompletedEventArgs> inValue = this.onSaveAutointersettleinstCompleted;
                System.EventHandler<SaveAutointersettleinstCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<SaveAutointersettleinstCompletedEventArgs> newValue = ((System.EventHandler<SaveAutointersettleinstCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onSaveAutointersettleinstCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<SaveAutointersettleinstCompletedEventArgs> inValue = this.onSaveAutointersettleinstCompleted;
                System.EventHandler<SaveAutointersettleinstCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<SaveAutointersettleinstCompletedEventArgs> newValue = ((System.EventHandler<SaveAutointersettleinstCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.onSaveAutointersettleinstCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// ongetMutFundNotRegisterCompleted.
        /// </summary>
        public event System.EventHandler<getMutFundNotRegisterCompletedEventArgs> getMutFundNotRegisterCompleted {
            add {
                System.EventHandler<getMutFundNotRegisterCompletedEventArgs> inValue = this.ongetMutFundNotRegisterCompleted;
                System.EventHandler<getMutFundNotRegisterCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getMutFundNotRegisterCompletedEventArgs> newValue = ((System.EventHandler<getMutFundNotRegisterCompletedEventArgs>)(System.Delegate.Combine(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetMutFundNotRegisterCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
            remove {
                System.EventHandler<getMutFundNotRegisterCompletedEventArgs> inValue = this.ongetMutFundNotRegisterCompleted;
                System.EventHandler<getMutFundNotRegisterCompletedEventArgs> resumeValue;
                do {
                    resumeValue = inValue;
                    System.EventHandler<getMutFundNotRegisterCompletedEventArgs> newValue = ((System.EventHandler<getMutFundNotRegisterCompletedEventArgs>)(System.Delegate.Remove(resumeValue, value)));
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.ongetMutFundNotRegisterCompleted, newValue, resumeValue);
                }
                    while ((object.ReferenceEquals(inValue, resumeValue) == false));
            }
        }
    }
}
