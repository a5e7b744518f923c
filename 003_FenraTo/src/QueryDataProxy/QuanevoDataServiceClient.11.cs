namespace FenraTo.QueryDataProxy {
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<FenraTo.QueryDataProxy.QuanevoDataService>, FenraTo.QueryDataProxy.QuanevoDataService {
        /// <summary>
        /// Each completion event keeps its subscribers in one private delegate field like this one.
        /// The field is changed only through the compare-and-swap loops in the matching event
        /// accessors, so subscribing from several threads at once loses no handler. Any new code
        /// that writes these fields directly would bypass that rule and could silently drop a
        /// subscriber added at the same moment.
        /// </summary>
        private System.EventHandler<getPoolDetailsCompletedEventArgs> getPoolDetailsCompletedEvent;

        private System.EventHandler<DOSPoolDetailsCompletedEventArgs> DOSPoolDetailsCompletedEvent;

        private System.EventHandler<getCashBankRefreshCompletedEventArgs> getCashBankRefreshCompletedEvent;

        private System.EventHandler<getCBankSummaryDosCompletedEventArgs> getCBankSummaryDosCompletedEvent;

        private System.EventHandler<getCashBankSummarySCCompletedEventArgs> getCashBankSummarySCCompletedEvent;

        private System.EventHandler<getNotionalTransferCompletedEventArgs> getNotionalTransferCompletedEvent;

        private System.EventHandler<getNotionalTransferDosFileCompletedEventArgs> getNotionalTransferDosFileCompletedEvent;

        private System.EventHandler<ExportNotionalTransferCompletedEventArgs> ExportNotionalTransferCompletedEvent;

        private System.EventHandler<getPOAtoNBFCExportCompletedEventArgs> getPOAtoNBFCExportCompletedEvent;

        private System.EventHandler<ExportDeliveryPositionCompletedEventArgs> ExportDeliveryPositionCompletedEvent;

        private System.EventHandler<GetDpNameCompletedEventArgs> GetDpNameCompletedEvent;

        private System.EventHandler<RoleCheckforDelPosCompletedEventArgs> RoleCheckforDelPosCompletedEvent;

        private System.EventHandler<GetPledgeDetailsCompletedEventArgs> GetPledgeDetailsCompletedEvent;

        private System.EventHandler<ExportEarlyPayinCompletedEventArgs> ExportEarlyPayinCompletedEvent;

        private System.EventHandler<GetNotionalfileCompletedEventArgs> GetNotionalfileCompletedEvent;

        private System.EventHandler<getCollateralStatementCompletedEventArgs> getCollateralStatementCompletedEvent;

        private System.EventHandler<getDerBillBreakupCompletedEventArgs> getDerBillBreakupCompletedEvent;

        private System.EventHandler<getJournalacctbifurCompletedEventArgs> getJournalacctbifurCompletedEvent;

        private System.EventHandler<getAccountaddressCompletedEventArgs> getAccountaddressCompletedEvent;

        private System.EventHandler<getSEBIMTFClientlistCompletedEventArgs> getSEBIMTFClientlistCompletedEvent;

        private System.EventHandler<SebimtfclientreportCompletedEventArgs> SebimtfclientreportCompletedEvent;

        private System.EventHandler<SebimtfSaudatransferCompletedEventArgs> SebimtfSaudatransferCompletedEvent;

        private System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs> SebimtfSaudaothtransferCompletedEvent;

        /// <summary>
        /// Public event for pool details completion. It uses explicit accessors so that subscribe
        /// and unsubscribe are lock-free and thread-safe without a lock object on the client. The
        /// same pattern repeats for every completion event below, and each one touches only its own
        /// backing field, so the events never contend with each other.
        /// </summary>
        public event System.EventHandler<getPoolDetailsCompletedEventArgs> getPoolDetailsCompleted {
            add {
                // The first read is only a starting guess. Its freshness does not matter, because
                // the swap below checks it, and a stale value only costs one extra pass of the
                // loop.
                System.EventHandler<getPoolDetailsCompletedEventArgs> inverted75 = this.getPoolDetailsCompletedEvent;
                System.EventHandler<getPoolDetailsCompletedEventArgs> expected75;
                do {
                    // The loop always works from the value CompareExchange last reported, never
                    // from a fresh read of the field, so each retry starts from a list that really
                    // was in the field at that moment.
                    expected75 = inverted75;
                    // Delegates are immutable, so Combine builds a new invocation list and leaves
                    // expected75 untouched. That is why the old snapshot can still be compared by
                    // reference afterwards. With no subscribers the field is null, and
                    // Combine(null, value) returns value itself. Combine(list, null) returns the
                    // list unchanged, so adding a null handler succeeds and has no effect. Adding
                    // the same handler twice puts it in the list twice, and it would then be
                    // called twice per notice.
                    System.EventHandler<getPoolDetailsCompletedEventArgs> desired75 = ((System.EventHandler<getPoolDetailsCompletedEventArgs>)(System.Delegate.Combine(expected75, value)));
                    // CompareExchange stores the new list only if the field still holds the exact
                    // list read before the Combine. It returns what the field held just before the
                    // call. If another thread changed the field in between, the returned list
                    // differs from expected75 and the loop tries again, building on that newer
                    // list. The loop ends only when the swap succeeded against the list it was
                    // built from. A handler added concurrently is therefore never overwritten by a
                    // stale copy.
                    inverted75 = System.Threading.Interlocked.CompareExchange(ref this.getPoolDetailsCompletedEvent, desired75, expected75);
                } while ((object.ReferenceEquals(inverted75, expected75) == false));
            }
            // The remove accessor mirrors add: it builds a new list without value and swaps it in
            // only if no other thread got there first.
            remove {
                // The removal starts from a snapshot just like the add. A snapshot taken while
                // another thread is mid-update is never observed half-built, because a whole
                // delegate reference is swapped at once.
                System.EventHandler<getPoolDetailsCompletedEventArgs> inverted76 = this.getPoolDetailsCompletedEvent;
                System.EventHandler<getPoolDetailsCompletedEventArgs> expected76;
                do {
                    expected76 = inverted76;
                    // Remove takes out only the last occurrence of value in the list. For example,
                    // if a handler was added twice, one removal leaves one copy subscribed. If
                    // value is not in the list, Remove returns the same instance, the swap
                    // succeeds at once, and nothing changes. Removing the only handler yields
                    // null, which puts the field back into its empty state.
                    System.EventHandler<getPoolDetailsCompletedEventArgs> desired76 = ((System.EventHandler<getPoolDetailsCompletedEventArgs>)(System.Delegate.Remove(expected76, value)));
                    // Same compare-and-swap rule as in add. A retry recomputes the Remove against
                    // the newer list, so a handler added by another thread during the removal is
                    // kept.
                    inverted76 = System.Threading.Interlocked.CompareExchange(ref this.getPoolDetailsCompletedEvent, desired76, expected76);
                } while ((object.ReferenceEquals(inverted76, expected76) == false));
            }
        }

        /// <summary>
        /// Same lock-free add and remove as for pool details, guarding the DOS pool details
        /// subscriber list. A null or unknown handler leaves the list unchanged.
        /// </summary>
        public event System.EventHandler<DOSPoolDetailsCompletedEventArgs> DOSPoolDetailsCompleted {
            add {
                System.EventHandler<DOSPoolDetailsCompletedEventArgs> inverted77 = this.DOSPoolDetailsCompletedEvent;
                System.EventHandler<DOSPoolDetailsCompletedEventArgs> expected77;
                do {
                    expected77 = inverted77;
                    System.EventHandler<DOSPoolDetailsCompletedEventArgs> desired77 = ((System.EventHandler<DOSPoolDetailsCompletedEventArgs>)(System.Delegate.Combine(expected77, value)));
                    // The swap succeeds only when no other thread replaced the list since it was
                    // read; otherwise Combine is repeated on the newer list.
                    inverted77 = System.Threading.Interlocked.CompareExchange(ref this.DOSPoolDetailsCompletedEvent, desired77, expected77);
                } while ((object.ReferenceEquals(inverted77, expected77) == false));
            }
            remove {
                System.EventHandler<DOSPoolDetailsCompletedEventArgs> inverted78 = this.DOSPoolDetailsCompletedEvent;
                System.EventHandler<DOSPoolDetailsCompletedEventArgs> expected78;
                do {
                    expected78 = inverted78;
                    System.EventHandler<DOSPoolDetailsCompletedEventArgs> desired78 = ((System.EventHandler<DOSPoolDetailsCompletedEventArgs>)(System.Delegate.Remove(expected78, value)));
                    // On contention the loop retries Remove on the list another thread just
                    // stored, so that thread's change survives.
                    inverted78 = System.Threading.Interlocked.CompareExchange(ref this.DOSPoolDetailsCompletedEvent, desired78, expected78);
                } while ((object.ReferenceEquals(inverted78, expected78) == false));
            }
        }

        /// <summary>
        /// Cash/bank refresh completion. Same compare-and-swap subscription rules: duplicates are
        /// kept, and one removal drops one copy.
        /// </summary>
        public event System.EventHandler<getCashBankRefreshCompletedEventArgs> getCashBankRefreshCompleted {
            add {
                System.EventHandler<getCashBankRefreshCompletedEventArgs> inverted79 = this.getCashBankRefreshCompletedEvent;
                System.EventHandler<getCashBankRefreshCompletedEventArgs> expected79;
                do {
                    expected79 = inverted79;
                    System.EventHandler<getCashBankRefreshCompletedEventArgs> desired79 = ((System.EventHandler<getCashBankRefreshCompletedEventArgs>)(System.Delegate.Combine(expected79, value)));
                    inverted79 = System.Threading.Interlocked.CompareExchange(ref this.getCashBankRefreshCompletedEvent, desired79, expected79);
                } while ((object.ReferenceEquals(inverted79, expected79) == false));
            }
            remove {
                System.EventHandler<getCashBankRefreshCompletedEventArgs> inverted80 = this.getCashBankRefreshCompletedEvent;
                System.EventHandler<getCashBankRefreshCompletedEventArgs> expected80;
                do {
                    expected80 = inverted80;
                    System.EventHandler<getCashBankRefreshCompletedEventArgs> desired80 = ((System.EventHandler<getCashBankRefreshCompletedEventArgs>)(System.Delegate.Remove(expected80, value)));
                    inverted80 = System.Threading.Interlocked.CompareExchange(ref this.getCashBankRefreshCompletedEvent, desired80, expected80);
                } while ((object.ReferenceEquals(inverted80, expected80) == false));
            }
        }

        /// <summary>
        /// Bank summary completion for the DOS query. Subscribers are added and removed with the
        /// same retrying compare-and-swap.
        /// </summary>
        public event System.EventHandler<getCBankSummaryDosCompletedEventArgs> getCBankSummaryDosCompleted {
            add {
                System.EventHandler<getCBankSummaryDosCompletedEventArgs> inverted81 = this.getCBankSummaryDosCompletedEvent;
                System.EventHandler<getCBankSummaryDosCompletedEventArgs> expected81;
                do {
                    expected81 = inverted81;
                    System.EventHandler<getCBankSummaryDosCompletedEventArgs> desired81 = ((System.EventHandler<getCBankSummaryDosCompletedEventArgs>)(System.Delegate.Combine(expected81, value)));
                    inverted81 = System.Threading.Interlocked.CompareExchange(ref this.getCBankSummaryDosCompletedEvent, desired81, expected81);
                } while ((object.ReferenceEquals(inverted81, expected81) == false));
            }
            remove {
                System.EventHandler<getCBankSummaryDosCompletedEventArgs> inverted82 = this.getCBankSummaryDosCompletedEvent;
                System.EventHandler<getCBankSummaryDosCompletedEventArgs> expected82;
                do {
                    expected82 = inverted82;
                    System.EventHandler<getCBankSummaryDosCompletedEventArgs> desired82 = ((System.EventHandler<getCBankSummaryDosCompletedEventArgs>)(System.Delegate.Remove(expected82, value)));
                    inverted82 = System.Threading.Interlocked.CompareExchange(ref this.getCBankSummaryDosCompletedEvent, desired82, expected82);
                } while ((object.ReferenceEquals(inverted82, expected82) == false));
            }
        }

        /// <summary>
        /// Cash/bank summary completion, SC variant. It has its own field, so its subscribers never
        /// mix with the other summary events.
        /// </summary>
        public event System.EventHandler<getCashBankSummarySCCompletedEventArgs> getCashBankSummarySCCompleted {
            add {
                System.EventHandler<getCashBankSummarySCCompletedEventArgs> inverted83 = this.getCashBankSummarySCCompletedEvent;
                System.EventHandler<getCashBankSummarySCCompletedEventArgs> expected83;
                do {
                    expected83 = inverted83;
                    System.EventHandler<getCashBankSummarySCCompletedEventArgs> desired83 = ((System.EventHandler<getCashBankSummarySCCompletedEventArgs>)(System.Delegate.Combine(expected83, value)));
                    inverted83 = System.Threading.Interlocked.CompareExchange(ref this.getCashBankSummarySCCompletedEvent, desired83, expected83);
                } while ((object.ReferenceEquals(inverted83, expected83) == false));
            }
            remove {
                System.EventHandler<getCashBankSummarySCCompletedEventArgs> inverted84 = this.getCashBankSummarySCCompletedEvent;
                System.EventHandler<getCashBankSummarySCCompletedEventArgs> expected84;
                do {
                    expected84 = inverted84;
                    System.EventHandler<getCashBankSummarySCCompletedEventArgs> desired84 = ((System.EventHandler<getCashBankSummarySCCompletedEventArgs>)(System.Delegate.Remove(expected84, value)));
                    inverted84 = System.Threading.Interlocked.CompareExchange(ref this.getCashBankSummarySCCompletedEvent, desired84, expected84);
                } while ((object.ReferenceEquals(inverted84, expected84) == false));
            }
        }

        /// <summary>
        /// Notional transfer completion. Thread-safe subscription; removing the last handler resets
        /// the field to null.
        /// </summary>
        public event System.EventHandler<getNotionalTransferCompletedEventArgs> getNotionalTransferCompleted {
            add {
                System.EventHandler<getNotionalTransferCompletedEventArgs> inverted85 = this.getNotionalTransferCompletedEvent;
                System.EventHandler<getNotionalTransferCompletedEventArgs> expected85;
                do {
                    expected85 = inverted85;
                    System.EventHandler<getNotionalTransferCompletedEventArgs> desired85 = ((System.EventHandler<getNotionalTransferCompletedEventArgs>)(System.Delegate.Combine(expected85, value)));
                    inverted85 = System.Threading.Interlocked.CompareExchange(ref this.getNotionalTransferCompletedEvent, desired85, expected85);
                } while ((object.ReferenceEquals(inverted85, expected85) == false));
            }
            remove {
                System.EventHandler<getNotionalTransferCompletedEventArgs> inverted86 = this.getNotionalTransferCompletedEvent;
                System.EventHandler<getNotionalTransferCompletedEventArgs> expected86;
                do {
                    expected86 = inverted86;
                    System.EventHandler<getNotionalTransferCompletedEventArgs> desired86 = ((System.EventHandler<getNotionalTransferCompletedEventArgs>)(System.Delegate.Remove(expected86, value)));
                    inverted86 = System.Threading.Interlocked.CompareExchange(ref this.getNotionalTransferCompletedEvent, desired86, expected86);
                } while ((object.ReferenceEquals(inverted86, expected86) == false));
            }
        }

        /// <summary>
        /// Notional transfer file completion. Same lock-free add and remove.
        /// </summary>
        public event System.EventHandler<getNotionalTransferDosFileCompletedEventArgs> getNotionalTransferDosFileCompleted {
            add {
                System.EventHandler<getNotionalTransferDosFileCompletedEventArgs> inverted87 = this.getNotionalTransferDosFileCompletedEvent;
                System.EventHandler<getNotionalTransferDosFileCompletedEventArgs> expected87;
                do {
                    expected87 = inverted87;
                    System.EventHandler<getNotionalTransferDosFileCompletedEventArgs> desired87 = ((System.EventHandler<getNotionalTransferDosFileCompletedEventArgs>)(System.Delegate.Combine(expected87, value)));
                    inverted87 = System.Threading.Interlocked.CompareExchange(ref this.getNotionalTransferDosFileCompletedEvent, desired87, expected87);
                } while ((object.ReferenceEquals(inverted87, expected87) == false));
            }
            remove {
                System.EventHandler<getNotionalTransferDosFileCompletedEventArgs> inverted88 = this.getNotionalTransferDosFileCompletedEvent;
                System.EventHandler<getNotionalTransferDosFileCompletedEventArgs> expected88;
                do {
                    expected88 = inverted88;
                    System.EventHandler<getNotionalTransferDosFileCompletedEventArgs> desired88 = ((System.EventHandler<getNotionalTransferDosFileCompletedEventArgs>)(System.Delegate.Remove(expected88, value)));
                    inverted88 = System.Threading.Interlocked.CompareExchange(ref this.getNotionalTransferDosFileCompletedEvent, desired88, expected88);
                } while ((object.ReferenceEquals(inverted88, expected88) == false));
            }
        }

        /// <summary>
        /// Notional transfer export completion. Same compare-and-swap pattern as above.
        /// </summary>
        public event System.EventHandler<ExportNotionalTransferCompletedEventArgs> ExportNotionalTransferCompleted {
            add {
                System.EventHandler<ExportNotionalTransferCompletedEventArgs> inverted89 = this.ExportNotionalTransferCompletedEvent;
                System.EventHandler<ExportNotionalTransferCompletedEventArgs> expected89;
                do {
                    expected89 = inverted89;
                    System.EventHandler<ExportNotionalTransferCompletedEventArgs> desired89 = ((System.EventHandler<ExportNotionalTransferCompletedEventArgs>)(System.Delegate.Combine(expected89, value)));
                    inverted89 = System.Threading.Interlocked.CompareExchange(ref this.ExportNotionalTransferCompletedEvent, desired89, expected89);
                } while ((object.ReferenceEquals(inverted89, expected89) == false));
            }
            remove {
                System.EventHandler<ExportNotionalTransferCompletedEventArgs> inverted90 = this.ExportNotionalTransferCompletedEvent;
                System.EventHandler<ExportNotionalTransferCompletedEventArgs> expected90;
                do {
                    expected90 = inverted90;
                    System.EventHandler<ExportNotionalTransferCompletedEventArgs> desired90 = ((System.EventHandler<ExportNotionalTransferCompletedEventArgs>)(System.Delegate.Remove(expected90, value)));
                    inverted90 = System.Threading.Interlocked.CompareExchange(ref this.ExportNotionalTransferCompletedEvent, desired90, expected90);
                } while ((object.ReferenceEquals(inverted90, expected90) == false));
            }
        }

        /// <summary>
        /// Completion of the getPOAtoNBFCExport call. It follows the same retrying add and remove.
        /// </summary>
        public event System.EventHandler<getPOAtoNBFCExportCompletedEventArgs> getPOAtoNBFCExportCompleted {
            add {
                System.EventHandler<getPOAtoNBFCExportCompletedEventArgs> inverted91 = this.getPOAtoNBFCExportCompletedEvent;
                System.EventHandler<getPOAtoNBFCExportCompletedEventArgs> expected91;
                do {
                    expected91 = inverted91;
                    System.EventHandler<getPOAtoNBFCExportCompletedEventArgs> desired91 = ((System.EventHandler<getPOAtoNBFCExportCompletedEventArgs>)(System.Delegate.Combine(expected91, value)));
                    inverted91 = System.Threading.Interlocked.CompareExchange(ref this.getPOAtoNBFCExportCompletedEvent, desired91, expected91);
                } while ((object.ReferenceEquals(inverted91, expected91) == false));
            }
            remove {
                System.EventHandler<getPOAtoNBFCExportCompletedEventArgs> inverted92 = this.getPOAtoNBFCExportCompletedEvent;
                System.EventHandler<getPOAtoNBFCExportCompletedEventArgs> expected92;
                do {
                    expected92 = inverted92;
                    System.EventHandler<getPOAtoNBFCExportCompletedEventArgs> desired92 = ((System.EventHandler<getPOAtoNBFCExportCompletedEventArgs>)(System.Delegate.Remove(expected92, value)));
                    inverted92 = System.Threading.Interlocked.CompareExchange(ref this.getPOAtoNBFCExportCompletedEvent, desired92, expected92);
                } while ((object.ReferenceEquals(inverted92, expected92) == false));
            }
        }

        /// <summary>
        /// Delivery position export completion. Concurrent subscribers are combined without loss.
        /// </summary>
        public event System.EventHandler<ExportDeliveryPositionCompletedEventArgs> ExportDeliveryPositionCompleted {
            add {
                System.EventHandler<ExportDeliveryPositionCompletedEventArgs> inverted93 = this.ExportDeliveryPositionCompletedEvent;
                System.EventHandler<ExportDeliveryPositionCompletedEventArgs> expected93;
                do {
                    expected93 = inverted93;
                    System.EventHandler<ExportDeliveryPositionCompletedEventArgs> desired93 = ((System.EventHandler<ExportDeliveryPositionCompletedEventArgs>)(System.Delegate.Combine(expected93, value)));
                    inverted93 = System.Threading.Interlocked.CompareExchange(ref this.ExportDeliveryPositionCompletedEvent, desired93, expected93);
                } while ((object.ReferenceEquals(inverted93, expected93) == false));
            }
            remove {
                System.EventHandler<ExportDeliveryPositionCompletedEventArgs> inverted94 = this.ExportDeliveryPositionCompletedEvent;
                System.EventHandler<ExportDeliveryPositionCompletedEventArgs> expected94;
                do {
                    expected94 = inverted94;
                    System.EventHandler<ExportDeliveryPositionCompletedEventArgs> desired94 = ((System.EventHandler<ExportDeliveryPositionCompletedEventArgs>)(System.Delegate.Remove(expected94, value)));
                    inverted94 = System.Threading.Interlocked.CompareExchange(ref this.ExportDeliveryPositionCompletedEvent, desired94, expected94);
                } while ((object.ReferenceEquals(inverted94, expected94) == false));
            }
        }

        /// <summary>
        /// DP name lookup completion. Same compare-and-swap rules apply to add and remove.
        /// </summary>
        public event System.EventHandler<GetDpNameCompletedEventArgs> GetDpNameCompleted {
            add {
                System.EventHandler<GetDpNameCompletedEventArgs> inverted95 = this.GetDpNameCompletedEvent;
                System.EventHandler<GetDpNameCompletedEventArgs> expected95;
                do {
                    expected95 = inverted95;
                    System.EventHandler<GetDpNameCompletedEventArgs> desired95 = ((System.EventHandler<GetDpNameCompletedEventArgs>)(System.Delegate.Combine(expected95, value)));
                    inverted95 = System.Threading.Interlocked.CompareExchange(ref this.GetDpNameCompletedEvent, desired95, expected95);
                } while ((object.ReferenceEquals(inverted95, expected95) == false));
            }
            remove {
                System.EventHandler<GetDpNameCompletedEventArgs> inverted96 = this.GetDpNameCompletedEvent;
                System.EventHandler<GetDpNameCompletedEventArgs> expected96;
                do {
                    expected96 = inverted96;
                    System.EventHandler<GetDpNameCompletedEventArgs> desired96 = ((System.EventHandler<GetDpNameCompletedEventArgs>)(System.Delegate.Remove(expected96, value)));
                    inverted96 = System.Threading.Interlocked.CompareExchange(ref this.GetDpNameCompletedEvent, desired96, expected96);
                } while ((object.ReferenceEquals(inverted96, expected96) == false));
            }
        }

        /// <summary>
        /// Completion of the role check for delivery positions. Same lock-free subscription.
        /// </summary>
        public event System.EventHandler<RoleCheckforDelPosCompletedEventArgs> RoleCheckforDelPosCompleted {
            add {
                System.EventHandler<RoleCheckforDelPosCompletedEventArgs> inverted97 = this.RoleCheckforDelPosCompletedEvent;
                System.EventHandler<RoleCheckforDelPosCompletedEventArgs> expected97;
                do {
                    expected97 = inverted97;
                    System.EventHandler<RoleCheckforDelPosCompletedEventArgs> desired97 = ((System.EventHandler<RoleCheckforDelPosCompletedEventArgs>)(System.Delegate.Combine(expected97, value)));
                    inverted97 = System.Threading.Interlocked.CompareExchange(ref this.RoleCheckforDelPosCompletedEvent, desired97, expected97);
                } while ((object.ReferenceEquals(inverted97, expected97) == false));
            }
            remove {
                System.EventHandler<RoleCheckforDelPosCompletedEventArgs> inverted98 = this.RoleCheckforDelPosCompletedEvent;
                System.EventHandler<RoleCheckforDelPosCompletedEventArgs> expected98;
                do {
                    expected98 = inverted98;
                    System.EventHandler<RoleCheckforDelPosCompletedEventArgs> desired98 = ((System.EventHandler<RoleCheckforDelPosCompletedEventArgs>)(System.Delegate.Remove(expected98, value)));
                    inverted98 = System.Threading.Interlocked.CompareExchange(ref this.RoleCheckforDelPosCompletedEvent, desired98, expected98);
                } while ((object.ReferenceEquals(inverted98, expected98) == false));
            }
        }

        /// <summary>
        /// Pledge details completion. Handlers are combined and removed atomically.
        /// </summary>
        public event System.EventHandler<GetPledgeDetailsCompletedEventArgs> GetPledgeDetailsCompleted {
            add {
                System.EventHandler<GetPledgeDetailsCompletedEventArgs> inverted99 = this.GetPledgeDetailsCompletedEvent;
                System.EventHandler<GetPledgeDetailsCompletedEventArgs> expected99;
                do {
                    expected99 = inverted99;
                    System.EventHandler<GetPledgeDetailsCompletedEventArgs> desired99 = ((System.EventHandler<GetPledgeDetailsCompletedEventArgs>)(System.Delegate.Combine(expected99, value)));
                    inverted99 = System.Threading.Interlocked.CompareExchange(ref this.GetPledgeDetailsCompletedEvent, desired99, expected99);
                } while ((object.ReferenceEquals(inverted99, expected99) == false));
            }
            remove {
                System.EventHandler<GetPledgeDetailsCompletedEventArgs> inverted100 = this.GetPledgeDetailsCompletedEvent;
                System.EventHandler<GetPledgeDetailsCompletedEventArgs> expected100;
                do {
                    expected100 = inverted100;
                    System.EventHandler<GetPledgeDetailsCompletedEventArgs> desired100 = ((System.EventHandler<GetPledgeDetailsCompletedEventArgs>)(System.Delegate.Remove(expected100, value)));
                    inverted100 = System.Threading.Interlocked.CompareExchange(ref this.GetPledgeDetailsCompletedEvent, desired100, expected100);
                } while ((object.ReferenceEquals(inverted100, expected100) == false));
            }
        }

        /// <summary>
        /// Early pay-in export completion. Same pattern; a handler that was never added is ignored
        /// on removal.
        /// </summary>
        public event System.EventHandler<ExportEarlyPayinCompletedEventArgs> ExportEarlyPayinCompleted {
            add {
                System.EventHandler<ExportEarlyPayinCompletedEventArgs> inverted101 = this.ExportEarlyPayinCompletedEvent;
                System.EventHandler<ExportEarlyPayinCompletedEventArgs> expected101;
                do {
                    expected101 = inverted101;
                    System.EventHandler<ExportEarlyPayinCompletedEventArgs> desired101 = ((System.EventHandler<ExportEarlyPayinCompletedEventArgs>)(System.Delegate.Combine(expected101, value)));
                    inverted101 = System.Threading.Interlocked.CompareExchange(ref this.ExportEarlyPayinCompletedEvent, desired101, expected101);
                } while ((object.ReferenceEquals(inverted101, expected101) == false));
            }
            remove {
                System.EventHandler<ExportEarlyPayinCompletedEventArgs> inverted102 = this.ExportEarlyPayinCompletedEvent;
                System.EventHandler<ExportEarlyPayinCompletedEventArgs> expected102;
                do {
                    expected102 = inverted102;
                    System.EventHandler<ExportEarlyPayinCompletedEventArgs> desired102 = ((System.EventHandler<ExportEarlyPayinCompletedEventArgs>)(System.Delegate.Remove(expected102, value)));
                    inverted102 = System.Threading.Interlocked.CompareExchange(ref this.ExportEarlyPayinCompletedEvent, desired102, expected102);
                } while ((object.ReferenceEquals(inverted102, expected102) == false));
            }
        }

        /// <summary>
        /// Notional file completion. Same thread-safe accessors.
        /// </summary>
        public event System.EventHandler<GetNotionalfileCompletedEventArgs> GetNotionalfileCompleted {
            add {
                System.EventHandler<GetNotionalfileCompletedEventArgs> inverted103 = this.GetNotionalfileCompletedEvent;
                System.EventHandler<GetNotionalfileCompletedEventArgs> expected103;
                do {
                    expected103 = inverted103;
                    System.EventHandler<GetNotionalfileCompletedEventArgs> desired103 = ((System.EventHandler<GetNotionalfileCompletedEventArgs>)(System.Delegate.Combine(expected103, value)));
                    inverted103 = System.Threading.Interlocked.CompareExchange(ref this.GetNotionalfileCompletedEvent, desired103, expected103);
                } while ((object.ReferenceEquals(inverted103, expected103) == false));
            }
            remove {
                System.EventHandler<GetNotionalfileCompletedEventArgs> inverted104 = this.GetNotionalfileCompletedEvent;
                System.EventHandler<GetNotionalfileCompletedEventArgs> expected104;
                do {
                    expected104 = inverted104;
                    System.EventHandler<GetNotionalfileCompletedEventArgs> desired104 = ((System.EventHandler<GetNotionalfileCompletedEventArgs>)(System.Delegate.Remove(expected104, value)));
                    inverted104 = System.Threading.Interlocked.CompareExchange(ref this.GetNotionalfileCompletedEvent, desired104, expected104);
                } while ((object.ReferenceEquals(inverted104, expected104) == false));
            }
        }

        /// <summary>
        /// Collateral statement completion. Same retrying compare-and-swap.
        /// </summary>
        public event System.EventHandler<getCollateralStatementCompletedEventArgs> getCollateralStatementCompleted {
            add {
                System.EventHandler<getCollateralStatementCompletedEventArgs> inverted105 = this.getCollateralStatementCompletedEvent;
                System.EventHandler<getCollateralStatementCompletedEventArgs> expected105;
                do {
                    expected105 = inverted105;
                    System.EventHandler<getCollateralStatementCompletedEventArgs> desired105 = ((System.EventHandler<getCollateralStatementCompletedEventArgs>)(System.Delegate.Combine(expected105, value)));
                    inverted105 = System.Threading.Interlocked.CompareExchange(ref this.getCollateralStatementCompletedEvent, desired105, expected105);
                } while ((object.ReferenceEquals(inverted105, expected105) == false));
            }
            remove {
                System.EventHandler<getCollateralStatementCompletedEventArgs> inverted106 = this.getCollateralStatementCompletedEvent;
                System.EventHandler<getCollateralStatementCompletedEventArgs> expected106;
                do {
                    expected106 = inverted106;
                    System.EventHandler<getCollateralStatementCompletedEventArgs> desired106 = ((System.EventHandler<getCollateralStatementCompletedEventArgs>)(System.Delegate.Remove(expected106, value)));
                    inverted106 = System.Threading.Interlocked.CompareExchange(ref this.getCollateralStatementCompletedEvent, desired106, expected106);
                } while ((object.ReferenceEquals(inverted106, expected106) == false));
            }
        }

        /// <summary>
        /// Derivative bill breakup completion. Same lock-free pattern.
        /// </summary>
        public event System.EventHandler<getDerBillBreakupCompletedEventArgs> getDerBillBreakupCompleted {
            add {
                System.EventHandler<getDerBillBreakupCompletedEventArgs> inverted107 = this.getDerBillBreakupCompletedEvent;
                System.EventHandler<getDerBillBreakupCompletedEventArgs> expected107;
                do {
                    expected107 = inverted107;
                    System.EventHandler<getDerBillBreakupCompletedEventArgs> desired107 = ((System.EventHandler<getDerBillBreakupCompletedEventArgs>)(System.Delegate.Combine(expected107, value)));
                    inverted107 = System.Threading.Interlocked.CompareExchange(ref this.getDerBillBreakupCompletedEvent, desired107, expected107);
                } while ((object.ReferenceEquals(inverted107, expected107) == false));
            }
            remove {
                System.EventHandler<getDerBillBreakupCompletedEventArgs> inverted108 = this.getDerBillBreakupCompletedEvent;
                System.EventHandler<getDerBillBreakupCompletedEventArgs> expected108;
                do {
                    expected108 = inverted108;
                    System.EventHandler<getDerBillBreakupCompletedEventArgs> desired108 = ((System.EventHandler<getDerBillBreakupCompletedEventArgs>)(System.Delegate.Remove(expected108, value)));
                    inverted108 = System.Threading.Interlocked.CompareExchange(ref this.getDerBillBreakupCompletedEvent, desired108, expected108);
                } while ((object.ReferenceEquals(inverted108, expected108) == false));
            }
        }

        /// <summary>
        /// Completion of the getJournalacctbifur call. Same add and remove rules.
        /// </summary>
        public event System.EventHandler<getJournalacctbifurCompletedEventArgs> getJournalacctbifurCompleted {
            add {
                System.EventHandler<getJournalacctbifurCompletedEventArgs> inverted109 = this.getJournalacctbifurCompletedEvent;
                System.EventHandler<getJournalacctbifurCompletedEventArgs> expected109;
                do {
                    expected109 = inverted109;
                    System.EventHandler<getJournalacctbifurCompletedEventArgs> desired109 = ((System.EventHandler<getJournalacctbifurCompletedEventArgs>)(System.Delegate.Combine(expected109, value)));
                    inverted109 = System.Threading.Interlocked.CompareExchange(ref this.getJournalacctbifurCompletedEvent, desired109, expected109);
                } while ((object.ReferenceEquals(inverted109, expected109) == false));
            }
            remove {
                System.EventHandler<getJournalacctbifurCompletedEventArgs> inverted110 = this.getJournalacctbifurCompletedEvent;
                System.EventHandler<getJournalacctbifurCompletedEventArgs> expected110;
                do {
                    expected110 = inverted110;
                    System.EventHandler<getJournalacctbifurCompletedEventArgs> desired110 = ((System.EventHandler<getJournalacctbifurCompletedEventArgs>)(System.Delegate.Remove(expected110, value)));
                    inverted110 = System.Threading.Interlocked.CompareExchange(ref this.getJournalacctbifurCompletedEvent, desired110, expected110);
                } while ((object.ReferenceEquals(inverted110, expected110) == false));
            }
        }

        /// <summary>
        /// Account address completion. Same thread-safe subscription.
        /// </summary>
        public event System.EventHandler<getAccountaddressCompletedEventArgs> getAccountaddressCompleted {
            add {
                System.EventHandler<getAccountaddressCompletedEventArgs> inverted111 = this.getAccountaddressCompletedEvent;
                System.EventHandler<getAccountaddressCompletedEventArgs> expected111;
                do {
                    expected111 = inverted111;
                    System.EventHandler<getAccountaddressCompletedEventArgs> desired111 = ((System.EventHandler<getAccountaddressCompletedEventArgs>)(System.Delegate.Combine(expected111, value)));
                    inverted111 = System.Threading.Interlocked.CompareExchange(ref this.getAccountaddressCompletedEvent, desired111, expected111);
                } while ((object.ReferenceEquals(inverted111, expected111) == false));
            }
            remove {
                System.EventHandler<getAccountaddressCompletedEventArgs> inverted112 = this.getAccountaddressCompletedEvent;
                System.EventHandler<getAccountaddressCompletedEventArgs> expected112;
                do {
                    expected112 = inverted112;
                    System.EventHandler<getAccountaddressCompletedEventArgs> desired112 = ((System.EventHandler<getAccountaddressCompletedEventArgs>)(System.Delegate.Remove(expected112, value)));
                    inverted112 = System.Threading.Interlocked.CompareExchange(ref this.getAccountaddressCompletedEvent, desired112, expected112);
                } while ((object.ReferenceEquals(inverted112, expected112) == false));
            }
        }

        /// <summary>
        /// Completion of the getSEBIMTFClientlist call. Same compare-and-swap accessors.
        /// </summary>
        public event System.EventHandler<getSEBIMTFClientlistCompletedEventArgs> getSEBIMTFClientlistCompleted {
            add {
                System.EventHandler<getSEBIMTFClientlistCompletedEventArgs> inverted113 = this.getSEBIMTFClientlistCompletedEvent;
                System.EventHandler<getSEBIMTFClientlistCompletedEventArgs> expected113;
                do {
                    expected113 = inverted113;
                    System.EventHandler<getSEBIMTFClientlistCompletedEventArgs> desired113 = ((System.EventHandler<getSEBIMTFClientlistCompletedEventArgs>)(System.Delegate.Combine(expected113, value)));
                    inverted113 = System.Threading.Interlocked.CompareExchange(ref this.getSEBIMTFClientlistCompletedEvent, desired113, expected113);
                } while ((object.ReferenceEquals(inverted113, expected113) == false));
            }
            remove {
                System.EventHandler<getSEBIMTFClientlistCompletedEventArgs> inverted114 = this.getSEBIMTFClientlistCompletedEvent;
                System.EventHandler<getSEBIMTFClientlistCompletedEventArgs> expected114;
                do {
                    expected114 = inverted114;
                    System.EventHandler<getSEBIMTFClientlistCompletedEventArgs> desired114 = ((System.EventHandler<getSEBIMTFClientlistCompletedEventArgs>)(System.Delegate.Remove(expected114, value)));
                    inverted114 = System.Threading.Interlocked.CompareExchange(ref this.getSEBIMTFClientlistCompletedEvent, desired114, expected114);
                } while ((object.ReferenceEquals(inverted114, expected114) == false));
            }
        }

        /// <summary>
        /// Completion of the Sebimtfclientreport call. Same pattern.
        /// </summary>
        public event System.EventHandler<SebimtfclientreportCompletedEventArgs> SebimtfclientreportCompleted {
            add {
                System.EventHandler<SebimtfclientreportCompletedEventArgs> inverted115 = this.SebimtfclientreportCompletedEvent;
                System.EventHandler<SebimtfclientreportCompletedEventArgs> expected115;
                do {
                    expected115 = inverted115;
                    System.EventHandler<SebimtfclientreportCompletedEventArgs> desired115 = ((System.EventHandler<SebimtfclientreportCompletedEventArgs>)(System.Delegate.Combine(expected115, value)));
                    inverted115 = System.Threading.Interlocked.CompareExchange(ref this.SebimtfclientreportCompletedEvent, desired115, expected115);
                } while ((object.ReferenceEquals(inverted115, expected115) == false));
            }
            remove {
                System.EventHandler<SebimtfclientreportCompletedEventArgs> inverted116 = this.SebimtfclientreportCompletedEvent;
                System.EventHandler<SebimtfclientreportCompletedEventArgs> expected116;
                do {
                    expected116 = inverted116;
                    System.EventHandler<SebimtfclientreportCompletedEventArgs> desired116 = ((System.EventHandler<SebimtfclientreportCompletedEventArgs>)(System.Delegate.Remove(expected116, value)));
                    inverted116 = System.Threading.Interlocked.CompareExchange(ref this.SebimtfclientreportCompletedEvent, desired116, expected116);
                } while ((object.ReferenceEquals(inverted116, expected116) == false));
            }
        }

        /// <summary>
        /// Completion of the SebimtfSaudatransfer call. Same lock-free add and remove.
        /// </summary>
        public event System.EventHandler<SebimtfSaudatransferCompletedEventArgs> SebimtfSaudatransferCompleted {
            add {
                System.EventHandler<SebimtfSaudatransferCompletedEventArgs> inverted117 = this.SebimtfSaudatransferCompletedEvent;
                System.EventHandler<SebimtfSaudatransferCompletedEventArgs> expected117;
                do {
                    expected117 = inverted117;
                    System.EventHandler<SebimtfSaudatransferCompletedEventArgs> desired117 = ((System.EventHandler<SebimtfSaudatransferCompletedEventArgs>)(System.Delegate.Combine(expected117, value)));
                    inverted117 = System.Threading.Interlocked.CompareExchange(ref this.SebimtfSaudatransferCompletedEvent, desired117, expected117);
                } while ((object.ReferenceEquals(inverted117, expected117) == false));
            }
            remove {
                System.EventHandler<SebimtfSaudatransferCompletedEventArgs> inverted118 = this.SebimtfSaudatransferCompletedEvent;
                System.EventHandler<SebimtfSaudatransferCompletedEventArgs> expected118;
                do {
                    expected118 = inverted118;
                    System.EventHandler<SebimtfSaudatransferCompletedEventArgs> desired118 = ((System.EventHandler<SebimtfSaudatransferCompletedEventArgs>)(System.Delegate.Remove(expected118, value)));
                    inverted118 = System.Threading.Interlocked.CompareExchange(ref this.SebimtfSaudatransferCompletedEvent, desired118, expected118);
                } while ((object.ReferenceEquals(inverted118, expected118) == false));
            }
        }

        /// <summary>
        /// Completion of the SebimtfSaudaothtransfer call. Same pattern, and the last of these
        /// events.
        /// </summary>
        public event System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs> SebimtfSaudaothtransferCompleted {
            add {
                System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs> inverted119 = this.SebimtfSaudaothtransferCompletedEvent;
                System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs> expected119;
                do {
                    expected119 = inverted119;
                    System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs> desired119 = ((System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs>)(System.Delegate.Combine(expected119, value)));
                    inverted119 = System.Threading.Interlocked.CompareExchange(ref this.SebimtfSaudaothtransferCompletedEvent, desired119, expected119);
                } while ((object.ReferenceEquals(inverted119, expected119) == false));
            }
            remove {
                System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs> inverted120 = this.SebimtfSaudaothtransferCompletedEvent;
                System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs> expected120;
                do {
                    expected120 = inverted120;
                    System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs> desired120 = ((System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs>)(System.Delegate.Remove(expected120, value)));
                    inverted120 = System.Threading.Interlocked.CompareExchange(ref this.SebimtfSaudaothtransferCompletedEvent, desired120, expected120);
                } while ((object.ReferenceEquals(inverted120, expected120) == false));
            }
        }
    }
}
