namespace FenraTo.MasterProxy {
    using System;

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {

        /// <summary>
        /// Lock-free add or remove of one handler on a delegate field shared by many threads.
        /// Delegates never change once made, so each pass builds a new delegate from a snapshot and
        /// publishes it only if the field still holds that snapshot.
        /// </summary>
        private static void UpdateHandler<T>(ref System.EventHandler<T> handler, System.EventHandler<T> value, bool subscribe) {
            // Plain read of the field as the first snapshot. If it is already stale, the first
            // CompareExchange fails and returns the fresher value, so one extra pass is the only
            // cost.
            System.EventHandler<T> current = handler;
            System.EventHandler<T> previous;
            do {
                previous = current;
                // Combine with a null value returns the list unchanged. Remove takes off only the
                // last matching occurrence and returns null when the last handler goes, so a
                // handler added twice stays subscribed after one removal. Removing a handler that
                // was never added leaves the list as it was.
                System.EventHandler<T> updated = subscribe
                    ? (System.EventHandler<T>)System.Delegate.Combine(previous, value)
                    : (System.EventHandler<T>)System.Delegate.Remove(previous, value);
                // Writes updated only if handler still equals previous, and always returns what
                // the field held. The loop ends when that return is the snapshot this pass was
                // built from, meaning the write went through; otherwise another thread changed the
                // field and the pass runs again on its value.
                current = System.Threading.Interlocked.CompareExchange(ref handler, updated, previous);
            } while ((object)current != (object)previous);
        }

        /// <summary>
        /// Every event below follows the same pattern, each over its own backing field. Subscribe
        /// and unsubscribe go through UpdateHandler, so screens on different threads can attach or
        /// detach at the same time without losing a handler. The matching remove must name the same
        /// field as its add, or detaching would miss the handler.
        /// </summary>
        public event System.EventHandler<GetBeneficiaryMasterCompletedEventArgs> GetBeneficiaryMasterCompleted {
            add {
                // The subscribe flag picks Combine. Swapping it with the remove accessor's flag
                // would turn subscribing into unsubscribing.
                UpdateHandler(ref this.acft, value, true);
            }
            remove {
                UpdateHandler(ref this.acft, value, false);
            }
        }

        public event System.EventHandler<BeneficiaryMasterDetailsCompletedEventArgs> BeneficiaryMasterDetailsCompleted {
            add {
                UpdateHandler(ref this.acfu, value, true);
            }
            remove {
                UpdateHandler(ref this.acfu, value, false);
            }
        }

        public event System.EventHandler<GetBeneficiaryDetailsCompletedEventArgs> GetBeneficiaryDetailsCompleted {
            add {
                UpdateHandler(ref this.acfv, value, true);
            }
            remove {
                UpdateHandler(ref this.acfv, value, false);
            }
        }

        public event System.EventHandler<SearchBeneficiaryMasterCompletedEventArgs> SearchBeneficiaryMasterCompleted {
            add {
                UpdateHandler(ref this.acfw, value, true);
            }
            remove {
                UpdateHandler(ref this.acfw, value, false);
            }
        }

        public event System.EventHandler<getCTCLterminalDetailsCompletedEventArgs> getCTCLterminalDetailsCompleted {
            add {
                UpdateHandler(ref this.acfx, value, true);
            }
            remove {
                UpdateHandler(ref this.acfx, value, false);
            }
        }

        public event System.EventHandler<ExProcCTCLterminalCompletedEventArgs> ExProcCTCLterminalCompleted {
            add {
                UpdateHandler(ref this.acfy, value, true);
            }
            remove {
                UpdateHandler(ref this.acfy, value, false);
            }
        }

        public event System.EventHandler<GetDosCTCLTerminalCompletedEventArgs> GetDosCTCLTerminalCompleted {
            add {
                UpdateHandler(ref this.acfz, value, true);
            }
            remove {
                UpdateHandler(ref this.acfz, value, false);
            }
        }

        public event System.EventHandler<getDirectClientMasterDetailsCompletedEventArgs> getDirectClientMasterDetailsCompleted {
            add {
                UpdateHandler(ref this.acga, value, true);
            }
            remove {
                UpdateHandler(ref this.acga, value, false);
            }
        }

        public event System.EventHandler<GetDiectDPmasterCompletedEventArgs> GetDiectDPmasterCompleted {
            add {
                UpdateHandler(ref this.acgb, value, true);
            }
            remove {
                UpdateHandler(ref this.acgb, value, false);
            }
        }

        public event System.EventHandler<GetMainClientCompletedEventArgs> GetMainClientCompleted {
            add {
                UpdateHandler(ref this.acgc, value, true);
            }
            remove {
                UpdateHandler(ref this.acgc, value, false);
            }
        }

        public event System.EventHandler<GetInstitutionalClientCompletedEventArgs> GetInstitutionalClientCompleted {
            add {
                UpdateHandler(ref this.acgd, value, true);
            }
            remove {
                UpdateHandler(ref this.acgd, value, false);
            }
        }

        public event System.EventHandler<ExProcDirectClientMastCompletedEventArgs> ExProcDirectClientMastCompleted {
            add {
                UpdateHandler(ref this.acge, value, true);
            }
            remove {
                UpdateHandler(ref this.acge, value, false);
            }
        }

        public event System.EventHandler<GetDosDirectClientMasterCompletedEventArgs> GetDosDirectClientMasterCompleted {
            add {
                UpdateHandler(ref this.acgf, value, true);
            }
            remove {
                UpdateHandler(ref this.acgf, value, false);
            }
        }

        public event System.EventHandler<GetCommodityTurnOverViewCompletedEventArgs> GetCommodityTurnOverViewCompleted {
            add {
                UpdateHandler(ref this.acgg, value, true);
            }
            remove {
                UpdateHandler(ref this.acgg, value, false);
            }
        }

        public event System.EventHandler<GetCommodityTurnOverBrowseCompletedEventArgs> GetCommodityTurnOverBrowseCompleted {
            add {
                UpdateHandler(ref this.acgh, value, true);
            }
            remove {
                UpdateHandler(ref this.acgh, value, false);
            }
        }

        public event System.EventHandler<GetCommodityTurnOverExtraDetailCompletedEventArgs> GetCommodityTurnOverExtraDetailCompleted {
            add {
                UpdateHandler(ref this.acgi, value, true);
            }
            remove {
                UpdateHandler(ref this.acgi, value, false);
            }
        }

        public event System.EventHandler<GetCommodityTurnOverUpdateCompletedEventArgs> GetCommodityTurnOverUpdateCompleted {
            add {
                UpdateHandler(ref this.acgj, value, true);
            }
            remove {
                UpdateHandler(ref this.acgj, value, false);
            }
        }

        public event System.EventHandler<GetCommoditySpecificViewCompletedEventArgs> GetCommoditySpecificViewCompleted {
            add {
                UpdateHandler(ref this.acgk, value, true);
            }
            remove {
                UpdateHandler(ref this.acgk, value, false);
            }
        }

        public event System.EventHandler<GetCommoditySpecificBrowseCompletedEventArgs> GetCommoditySpecificBrowseCompleted {
            add {
                UpdateHandler(ref this.acgl, value, true);
            }
            remove {
                UpdateHandler(ref this.acgl, value, false);
            }
        }

        public event System.EventHandler<GetCommoditySpecificExtraDetailCompletedEventArgs> GetCommoditySpecificExtraDetailCompleted {
            add {
                UpdateHandler(ref this.acgm, value, true);
            }
            remove {
                UpdateHandler(ref this.acgm, value, false);
            }
        }

        public event System.EventHandler<GetCommoditySpecificUpdateCompletedEventArgs> GetCommoditySpecificUpdateCompleted {
            add {
                UpdateHandler(ref this.acgn, value, true);
            }
            remove {
                UpdateHandler(ref this.acgn, value, false);
            }
        }
    }
}
