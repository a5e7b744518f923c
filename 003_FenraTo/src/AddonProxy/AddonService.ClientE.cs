namespace FenraTo.AddonProxy {
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {
        /// <summary>
        /// Backing store for GetTotalVoucherCompleted. It holds the combined invocation list and is
        /// null while nothing is subscribed. It is written only through Interlocked.CompareExchange
        /// in the accessors below, so a plain assignment elsewhere could drop a concurrent add or
        /// remove.
        /// </summary>
        private System.EventHandler<GetTotalVoucherCompletedEventArgs> GetTotalVoucherCompleted_field;

        /// <summary>
        /// Same rule as the other backing fields: null when empty, replaced only by a
        /// compare-and-swap in the event accessors.
        /// </summary>
        private System.EventHandler<GetHavalaCopySCCompletedEventArgs> GetHavalaCopySCCompleted_field;

        private System.EventHandler<GetCommodityDeliverySCCompletedEventArgs> GetCommodityDeliverySCCompleted_field;

        private System.EventHandler<ProductStockMovementCompletedEventArgs> ProductStockMovementCompleted_field;

        private System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs> EffectiveLedgerBalSCCompleted_field;

        private System.EventHandler<BankResponseFileSCCompletedEventArgs> BankResponseFileSCCompleted_field;

        private System.EventHandler<NoDmtDeliverySCCompletedEventArgs> NoDmtDeliverySCCompleted_field;

        private System.EventHandler<RefreshMisMarketRateScCompletedEventArgs> RefreshMisMarketRateScCompleted_field;

        private System.EventHandler<SaveMarketRateCompletedEventArgs> SaveMarketRateCompleted_field;

        private System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs> GetCALTATRAContractSpecificationCompleted_field;

        private System.EventHandler<GetSolvazaScripCompletedEventArgs> GetSolvazaScripCompleted_field;

        private System.EventHandler<AuditNotionalMFScCompletedEventArgs> AuditNotionalMFScCompleted_field;

        private System.EventHandler<GetBranchDetailsCompletedEventArgs> GetBranchDetailsCompleted_field;

        private System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs> SebiMtfOffsetdrcrCompleted_field;

        private System.EventHandler<getHRTEntryDetailsCompletedEventArgs> getHRTEntryDetailsCompleted_field;

        private System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs> UpdateHRTEntryDetailsCompleted_field;

        private System.EventHandler<InsertAutoDetailsCompletedEventArgs> InsertAutoDetailsCompleted_field;

        private System.EventHandler<GetHirerchyDetailsCompletedEventArgs> GetHirerchyDetailsCompleted_field;

        private System.EventHandler<AddHirerchyMasterCompletedEventArgs> AddHirerchyMasterCompleted_field;

        private System.EventHandler<GetHierarchy_DataCompletedEventArgs> GetHierarchy_DataCompleted_field;

        private System.EventHandler<HierarchyExcelDetCompletedEventArgs> HierarchyExcelDetCompleted_field;

        /// <summary>
        /// Last backing field. Each field pairs with exactly one event below and must keep that
        /// event's argument type, or the cast in the accessor fails to compile.
        /// </summary>
        private System.EventHandler<SaveDataCompletedEventArgs> SaveDataCompleted_field;
        
        /// <summary>
        /// Lock-free add and remove over GetTotalVoucherCompleted_field. Any number of threads may
        /// subscribe or unsubscribe at once, and each call loops until its own swap wins. Under
        /// contention a thread can retry several times. For example, if two adds race, one wins on
        /// the first pass and the other retries once and ends up with both handlers.
        /// </summary>
        public event System.EventHandler<GetTotalVoucherCompletedEventArgs> GetTotalVoucherCompleted {
            add {
                // The field is read once before the loop. After that, each pass takes the value
                // CompareExchange reports, so a retry needs no second plain read.
                System.EventHandler<GetTotalVoucherCompletedEventArgs> handler = this.GetTotalVoucherCompleted_field;
                System.EventHandler<GetTotalVoucherCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    // Delegates are immutable, so Combine builds a new list and never changes
                    // handler2. A failed retry therefore just discards handler3, and readers
                    // holding the old list keep a consistent snapshot. A null value returns
                    // handler2 itself. Adding the same handler twice puts it in the list twice, so
                    // it runs twice per completion.
                    System.EventHandler<GetTotalVoucherCompletedEventArgs> handler3 = ((System.EventHandler<GetTotalVoucherCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // CompareExchange stores handler3 only if the field still holds handler2, and
                    // it always returns the value it found. If another thread changed the field
                    // after the read, the swap is skipped and the loop retries with the newer
                    // list. This way no concurrent subscription is lost and no lock is taken.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetTotalVoucherCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Mirror of add. Unsubscribing a handler that was added twice leaves one copy in
            // place, so callers must remove it as many times as they added it.
            remove {
                System.EventHandler<GetTotalVoucherCompletedEventArgs> handler = this.GetTotalVoucherCompleted_field;
                System.EventHandler<GetTotalVoucherCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    // Remove takes out the last occurrence of value's invocation list and returns
                    // a new delegate. If value is not subscribed, or is null, handler2 comes back
                    // unchanged and the swap succeeds as a no-op. Removing the only subscriber
                    // yields null, so the field goes back to its empty state.
                    System.EventHandler<GetTotalVoucherCompletedEventArgs> handler3 = ((System.EventHandler<GetTotalVoucherCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetTotalVoucherCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Same compare-and-swap pattern as GetTotalVoucherCompleted, over
        /// GetHavalaCopySCCompleted_field. A null field means no subscribers.
        /// </summary>
        public event System.EventHandler<GetHavalaCopySCCompletedEventArgs> GetHavalaCopySCCompleted {
            add {
                System.EventHandler<GetHavalaCopySCCompletedEventArgs> handler = this.GetHavalaCopySCCompleted_field;
                System.EventHandler<GetHavalaCopySCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetHavalaCopySCCompletedEventArgs> handler3 = ((System.EventHandler<GetHavalaCopySCCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Retries only when another thread replaced the list between the read and this
                    // swap.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetHavalaCopySCCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Removes the last matching entry. An absent handler leaves the list as it is.
            remove {
                System.EventHandler<GetHavalaCopySCCompletedEventArgs> handler = this.GetHavalaCopySCCompleted_field;
                System.EventHandler<GetHavalaCopySCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetHavalaCopySCCompletedEventArgs> handler3 = ((System.EventHandler<GetHavalaCopySCCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetHavalaCopySCCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for GetCommodityDeliverySCCompleted, following the same rules as
        /// the events above.
        /// </summary>
        public event System.EventHandler<GetCommodityDeliverySCCompletedEventArgs> GetCommodityDeliverySCCompleted {
            add {
                System.EventHandler<GetCommodityDeliverySCCompletedEventArgs> handler = this.GetCommodityDeliverySCCompleted_field;
                System.EventHandler<GetCommodityDeliverySCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetCommodityDeliverySCCompletedEventArgs> handler3 = ((System.EventHandler<GetCommodityDeliverySCCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The swap succeeds only against the list this pass was built from.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetCommodityDeliverySCCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // An unsubscribe that empties the list sets the field back to null.
            remove {
                System.EventHandler<GetCommodityDeliverySCCompletedEventArgs> handler = this.GetCommodityDeliverySCCompleted_field;
                System.EventHandler<GetCommodityDeliverySCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetCommodityDeliverySCCompletedEventArgs> handler3 = ((System.EventHandler<GetCommodityDeliverySCCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetCommodityDeliverySCCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for ProductStockMovementCompleted. Add and remove must both go
        /// through CompareExchange on the same field, or a racing update can be overwritten.
        /// </summary>
        public event System.EventHandler<ProductStockMovementCompletedEventArgs> ProductStockMovementCompleted {
            add {
                System.EventHandler<ProductStockMovementCompletedEventArgs> handler = this.ProductStockMovementCompleted_field;
                System.EventHandler<ProductStockMovementCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<ProductStockMovementCompletedEventArgs> handler3 = ((System.EventHandler<ProductStockMovementCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // On failure the loop reruns Combine against the list returned here.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.ProductStockMovementCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Removing a handler that was never added is a no-op, not an error.
            remove {
                System.EventHandler<ProductStockMovementCompletedEventArgs> handler = this.ProductStockMovementCompleted_field;
                System.EventHandler<ProductStockMovementCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<ProductStockMovementCompletedEventArgs> handler3 = ((System.EventHandler<ProductStockMovementCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.ProductStockMovementCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for EffectiveLedgerBalSCCompleted, with the same rules as the
        /// other events.
        /// </summary>
        public event System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs> EffectiveLedgerBalSCCompleted {
            add {
                System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs> handler = this.EffectiveLedgerBalSCCompleted_field;
                System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs> handler3 = ((System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Publishes the new list only if no other thread got there first.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.EffectiveLedgerBalSCCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Removes one occurrence per call. Duplicates need matching removes.
            remove {
                System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs> handler = this.EffectiveLedgerBalSCCompleted_field;
                System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs> handler3 = ((System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.EffectiveLedgerBalSCCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for BankResponseFileSCCompleted.
        /// </summary>
        public event System.EventHandler<BankResponseFileSCCompletedEventArgs> BankResponseFileSCCompleted {
            add {
                System.EventHandler<BankResponseFileSCCompletedEventArgs> handler = this.BankResponseFileSCCompleted_field;
                System.EventHandler<BankResponseFileSCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<BankResponseFileSCCompletedEventArgs> handler3 = ((System.EventHandler<BankResponseFileSCCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The returned value drives the retry check in the while condition.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.BankResponseFileSCCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Mirror of add, and it can leave the field null.
            remove {
                System.EventHandler<BankResponseFileSCCompletedEventArgs> handler = this.BankResponseFileSCCompleted_field;
                System.EventHandler<BankResponseFileSCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<BankResponseFileSCCompletedEventArgs> handler3 = ((System.EventHandler<BankResponseFileSCCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.BankResponseFileSCCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for NoDmtDeliverySCCompleted.
        /// </summary>
        public event System.EventHandler<NoDmtDeliverySCCompletedEventArgs> NoDmtDeliverySCCompleted {
            add {
                System.EventHandler<NoDmtDeliverySCCompletedEventArgs> handler = this.NoDmtDeliverySCCompleted_field;
                System.EventHandler<NoDmtDeliverySCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<NoDmtDeliverySCCompletedEventArgs> handler3 = ((System.EventHandler<NoDmtDeliverySCCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // A lost race costs one more Combine; nothing is mutated in place.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.NoDmtDeliverySCCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Removing the only handler returns the field to null.
            remove {
                System.EventHandler<NoDmtDeliverySCCompletedEventArgs> handler = this.NoDmtDeliverySCCompleted_field;
                System.EventHandler<NoDmtDeliverySCCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<NoDmtDeliverySCCompletedEventArgs> handler3 = ((System.EventHandler<NoDmtDeliverySCCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.NoDmtDeliverySCCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for RefreshMisMarketRateScCompleted.
        /// </summary>
        public event System.EventHandler<RefreshMisMarketRateScCompletedEventArgs> RefreshMisMarketRateScCompleted {
            add {
                System.EventHandler<RefreshMisMarketRateScCompletedEventArgs> handler = this.RefreshMisMarketRateScCompleted_field;
                System.EventHandler<RefreshMisMarketRateScCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<RefreshMisMarketRateScCompletedEventArgs> handler3 = ((System.EventHandler<RefreshMisMarketRateScCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Swaps only against the exact list instance read on this pass.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.RefreshMisMarketRateScCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Removes the last occurrence. A handler that is absent or null leaves the list
            // unchanged.
            remove {
                System.EventHandler<RefreshMisMarketRateScCompletedEventArgs> handler = this.RefreshMisMarketRateScCompleted_field;
                System.EventHandler<RefreshMisMarketRateScCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<RefreshMisMarketRateScCompletedEventArgs> handler3 = ((System.EventHandler<RefreshMisMarketRateScCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.RefreshMisMarketRateScCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for SaveMarketRateCompleted.
        /// </summary>
        public event System.EventHandler<SaveMarketRateCompletedEventArgs> SaveMarketRateCompleted {
            add {
                System.EventHandler<SaveMarketRateCompletedEventArgs> handler = this.SaveMarketRateCompleted_field;
                System.EventHandler<SaveMarketRateCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SaveMarketRateCompletedEventArgs> handler3 = ((System.EventHandler<SaveMarketRateCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Retried until no other thread changed the field in between.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.SaveMarketRateCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Each call removes at most one copy of value.
            remove {
                System.EventHandler<SaveMarketRateCompletedEventArgs> handler = this.SaveMarketRateCompleted_field;
                System.EventHandler<SaveMarketRateCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SaveMarketRateCompletedEventArgs> handler3 = ((System.EventHandler<SaveMarketRateCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.SaveMarketRateCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for GetCALTATRAContractSpecificationCompleted.
        /// </summary>
        public event System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs> GetCALTATRAContractSpecificationCompleted {
            add {
                System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs> handler = this.GetCALTATRAContractSpecificationCompleted_field;
                System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs> handler3 = ((System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // CompareExchange returns the prior value whether or not the swap happened.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetCALTATRAContractSpecificationCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Mirror of add. The field becomes null when the list empties.
            remove {
                System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs> handler = this.GetCALTATRAContractSpecificationCompleted_field;
                System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs> handler3 = ((System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetCALTATRAContractSpecificationCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for GetSolvazaScripCompleted.
        /// </summary>
        public event System.EventHandler<GetSolvazaScripCompletedEventArgs> GetSolvazaScripCompleted {
            add {
                System.EventHandler<GetSolvazaScripCompletedEventArgs> handler = this.GetSolvazaScripCompleted_field;
                System.EventHandler<GetSolvazaScripCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetSolvazaScripCompletedEventArgs> handler3 = ((System.EventHandler<GetSolvazaScripCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // The swap only succeeds if the field still holds handler2.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetSolvazaScripCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Unsubscribing something never added is a silent no-op.
            remove {
                System.EventHandler<GetSolvazaScripCompletedEventArgs> handler = this.GetSolvazaScripCompleted_field;
                System.EventHandler<GetSolvazaScripCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetSolvazaScripCompletedEventArgs> handler3 = ((System.EventHandler<GetSolvazaScripCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetSolvazaScripCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for AuditNotionalMFScCompleted.
        /// </summary>
        public event System.EventHandler<AuditNotionalMFScCompletedEventArgs> AuditNotionalMFScCompleted {
            add {
                System.EventHandler<AuditNotionalMFScCompletedEventArgs> handler = this.AuditNotionalMFScCompleted_field;
                System.EventHandler<AuditNotionalMFScCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<AuditNotionalMFScCompletedEventArgs> handler3 = ((System.EventHandler<AuditNotionalMFScCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // On contention the loop rebuilds from the newer list, so neither update is
                    // lost.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.AuditNotionalMFScCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Removes one occurrence. An empty result leaves null.
            remove {
                System.EventHandler<AuditNotionalMFScCompletedEventArgs> handler = this.AuditNotionalMFScCompleted_field;
                System.EventHandler<AuditNotionalMFScCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<AuditNotionalMFScCompletedEventArgs> handler3 = ((System.EventHandler<AuditNotionalMFScCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.AuditNotionalMFScCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for GetBranchDetailsCompleted.
        /// </summary>
        public event System.EventHandler<GetBranchDetailsCompletedEventArgs> GetBranchDetailsCompleted {
            add {
                System.EventHandler<GetBranchDetailsCompletedEventArgs> handler = this.GetBranchDetailsCompleted_field;
                System.EventHandler<GetBranchDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetBranchDetailsCompletedEventArgs> handler3 = ((System.EventHandler<GetBranchDetailsCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Publishes the combined list atomically.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetBranchDetailsCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Mirror of add. Duplicates need one remove each.
            remove {
                System.EventHandler<GetBranchDetailsCompletedEventArgs> handler = this.GetBranchDetailsCompleted_field;
                System.EventHandler<GetBranchDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetBranchDetailsCompletedEventArgs> handler3 = ((System.EventHandler<GetBranchDetailsCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetBranchDetailsCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for SebiMtfOffsetdrcrCompleted.
        /// </summary>
        public event System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs> SebiMtfOffsetdrcrCompleted {
            add {
                System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs> handler = this.SebiMtfOffsetdrcrCompleted_field;
                System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs> handler3 = ((System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // A stale snapshot fails the swap and is rebuilt.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.SebiMtfOffsetdrcrCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Removing an absent handler leaves the field untouched in content.
            remove {
                System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs> handler = this.SebiMtfOffsetdrcrCompleted_field;
                System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs> handler3 = ((System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.SebiMtfOffsetdrcrCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for getHRTEntryDetailsCompleted. The lowercase name is part of
        /// the public surface and is kept as it stands.
        /// </summary>
        public event System.EventHandler<getHRTEntryDetailsCompletedEventArgs> getHRTEntryDetailsCompleted {
            add {
                System.EventHandler<getHRTEntryDetailsCompletedEventArgs> handler = this.getHRTEntryDetailsCompleted_field;
                System.EventHandler<getHRTEntryDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getHRTEntryDetailsCompletedEventArgs> handler3 = ((System.EventHandler<getHRTEntryDetailsCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Swaps only if no concurrent change happened after handler2 was taken.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getHRTEntryDetailsCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Removes the last matching entry, or changes nothing.
            remove {
                System.EventHandler<getHRTEntryDetailsCompletedEventArgs> handler = this.getHRTEntryDetailsCompleted_field;
                System.EventHandler<getHRTEntryDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<getHRTEntryDetailsCompletedEventArgs> handler3 = ((System.EventHandler<getHRTEntryDetailsCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getHRTEntryDetailsCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for UpdateHRTEntryDetailsCompleted.
        /// </summary>
        public event System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs> UpdateHRTEntryDetailsCompleted {
            add {
                System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs> handler = this.UpdateHRTEntryDetailsCompleted_field;
                System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs> handler3 = ((System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Retries until this thread's Combine is the one stored.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.UpdateHRTEntryDetailsCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Mirror of add. The field can return to null.
            remove {
                System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs> handler = this.UpdateHRTEntryDetailsCompleted_field;
                System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs> handler3 = ((System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.UpdateHRTEntryDetailsCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for InsertAutoDetailsCompleted.
        /// </summary>
        public event System.EventHandler<InsertAutoDetailsCompletedEventArgs> InsertAutoDetailsCompleted {
            add {
                System.EventHandler<InsertAutoDetailsCompletedEventArgs> handler = this.InsertAutoDetailsCompleted_field;
                System.EventHandler<InsertAutoDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<InsertAutoDetailsCompletedEventArgs> handler3 = ((System.EventHandler<InsertAutoDetailsCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Atomic publish of the new invocation list.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.InsertAutoDetailsCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // One occurrence removed per call.
            remove {
                System.EventHandler<InsertAutoDetailsCompletedEventArgs> handler = this.InsertAutoDetailsCompleted_field;
                System.EventHandler<InsertAutoDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<InsertAutoDetailsCompletedEventArgs> handler3 = ((System.EventHandler<InsertAutoDetailsCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.InsertAutoDetailsCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for GetHirerchyDetailsCompleted. The spelling matches the event
        /// argument type and must stay in step with it.
        /// </summary>
        public event System.EventHandler<GetHirerchyDetailsCompletedEventArgs> GetHirerchyDetailsCompleted {
            add {
                System.EventHandler<GetHirerchyDetailsCompletedEventArgs> handler = this.GetHirerchyDetailsCompleted_field;
                System.EventHandler<GetHirerchyDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetHirerchyDetailsCompletedEventArgs> handler3 = ((System.EventHandler<GetHirerchyDetailsCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Swaps only against the snapshot held in handler2.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetHirerchyDetailsCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Removing the last handler clears the field to null.
            remove {
                System.EventHandler<GetHirerchyDetailsCompletedEventArgs> handler = this.GetHirerchyDetailsCompleted_field;
                System.EventHandler<GetHirerchyDetailsCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetHirerchyDetailsCompletedEventArgs> handler3 = ((System.EventHandler<GetHirerchyDetailsCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetHirerchyDetailsCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for AddHirerchyMasterCompleted.
        /// </summary>
        public event System.EventHandler<AddHirerchyMasterCompletedEventArgs> AddHirerchyMasterCompleted {
            add {
                System.EventHandler<AddHirerchyMasterCompletedEventArgs> handler = this.AddHirerchyMasterCompleted_field;
                System.EventHandler<AddHirerchyMasterCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<AddHirerchyMasterCompletedEventArgs> handler3 = ((System.EventHandler<AddHirerchyMasterCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // On a lost race the loop retries with the returned list.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.AddHirerchyMasterCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Absent handlers are ignored. Duplicates need one remove each.
            remove {
                System.EventHandler<AddHirerchyMasterCompletedEventArgs> handler = this.AddHirerchyMasterCompleted_field;
                System.EventHandler<AddHirerchyMasterCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<AddHirerchyMasterCompletedEventArgs> handler3 = ((System.EventHandler<AddHirerchyMasterCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.AddHirerchyMasterCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for GetHierarchy_DataCompleted.
        /// </summary>
        public event System.EventHandler<GetHierarchy_DataCompletedEventArgs> GetHierarchy_DataCompleted {
            add {
                System.EventHandler<GetHierarchy_DataCompletedEventArgs> handler = this.GetHierarchy_DataCompleted_field;
                System.EventHandler<GetHierarchy_DataCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetHierarchy_DataCompletedEventArgs> handler3 = ((System.EventHandler<GetHierarchy_DataCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Publishes only if the field is unchanged since the read.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetHierarchy_DataCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Mirror of add, and it may leave null.
            remove {
                System.EventHandler<GetHierarchy_DataCompletedEventArgs> handler = this.GetHierarchy_DataCompleted_field;
                System.EventHandler<GetHierarchy_DataCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<GetHierarchy_DataCompletedEventArgs> handler3 = ((System.EventHandler<GetHierarchy_DataCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetHierarchy_DataCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for HierarchyExcelDetCompleted.
        /// </summary>
        public event System.EventHandler<HierarchyExcelDetCompletedEventArgs> HierarchyExcelDetCompleted {
            add {
                System.EventHandler<HierarchyExcelDetCompletedEventArgs> handler = this.HierarchyExcelDetCompleted_field;
                System.EventHandler<HierarchyExcelDetCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<HierarchyExcelDetCompletedEventArgs> handler3 = ((System.EventHandler<HierarchyExcelDetCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Combine never alters handler2, so a failed swap leaves no partial state.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.HierarchyExcelDetCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Removes at most one copy per call.
            remove {
                System.EventHandler<HierarchyExcelDetCompletedEventArgs> handler = this.HierarchyExcelDetCompleted_field;
                System.EventHandler<HierarchyExcelDetCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<HierarchyExcelDetCompletedEventArgs> handler3 = ((System.EventHandler<HierarchyExcelDetCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.HierarchyExcelDetCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
        
        /// <summary>
        /// Lock-free subscription for SaveDataCompleted, with the same rules as every event in this
        /// class.
        /// </summary>
        public event System.EventHandler<SaveDataCompletedEventArgs> SaveDataCompleted {
            add {
                System.EventHandler<SaveDataCompletedEventArgs> handler = this.SaveDataCompleted_field;
                System.EventHandler<SaveDataCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SaveDataCompletedEventArgs> handler3 = ((System.EventHandler<SaveDataCompletedEventArgs>)(System.Delegate.Combine(handler2, value)));
                    // Retried until this thread's list is the one stored.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.SaveDataCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
            // Removing the only handler returns the field to null. An absent handler is a no-op.
            remove {
                System.EventHandler<SaveDataCompletedEventArgs> handler = this.SaveDataCompleted_field;
                System.EventHandler<SaveDataCompletedEventArgs> handler2;
                do {
                    handler2 = handler;
                    System.EventHandler<SaveDataCompletedEventArgs> handler3 = ((System.EventHandler<SaveDataCompletedEventArgs>)(System.Delegate.Remove(handler2, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.SaveDataCompleted_field, handler3, handler2);
                }
                while ((object)handler != (object)handler2);
            }
        }
    }
}
