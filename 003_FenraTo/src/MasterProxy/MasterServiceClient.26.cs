namespace FenraTo.MasterProxy {
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
		/// <summary>
		/// This backing field holds the whole invocation list. Subscribers are only ever added or
		/// removed by swapping in a new delegate through Interlocked.CompareExchange, never by
		/// plain assignment, so add and remove can run on different threads without taking a lock.
		/// </summary>
		private System.EventHandler<getSubBrokFillMasterCompletedEventArgs> getSubBrokFillMasterCompletedHandler;
        /// <summary>
        /// These custom accessors do the same thing as the ones the compiler generates for a
        /// field-like event. If they are replaced with a simple "field += value", concurrent
        /// subscriptions may overwrite each other.
        /// </summary>
        public event System.EventHandler<getSubBrokFillMasterCompletedEventArgs> getSubBrokFillMasterCompleted {
			add{
				// Take one snapshot of the backing field. Every later step works on this local
				// copy, never on the field directly, so a racing writer cannot change the list in
				// the middle of the combine.
				System.EventHandler<getSubBrokFillMasterCompletedEventArgs> d1 = getSubBrokFillMasterCompletedHandler;
				System.EventHandler<getSubBrokFillMasterCompletedEventArgs> d2;
				do {
					d2 = d1;
					// Delegate.Combine never changes d2. It builds a new invocation list with
					// value appended. A null value returns d2 unchanged, so the exchange below
					// succeeds at once and nothing is subscribed.
					System.EventHandler<getSubBrokFillMasterCompletedEventArgs> d3 = (System.EventHandler<getSubBrokFillMasterCompletedEventArgs>) System.Delegate.Combine(d2, value);
					// Publish the combined list only if the field still holds the snapshot d2. If
					// another thread changed the field meanwhile, CompareExchange returns that
					// newer list, and the loop retries with it. This way no concurrent
					// subscription is lost.
					d1 = System.Threading.Interlocked.CompareExchange(ref getSubBrokFillMasterCompletedHandler, d3, d2);
				} while ((d1 != d2));
			}
			// Unsubscribing mirrors subscribing. It has the same snapshot, build and exchange
			// steps, with Remove in place of Combine.
			remove{
				System.EventHandler<getSubBrokFillMasterCompletedEventArgs> d1 = getSubBrokFillMasterCompletedHandler;
				System.EventHandler<getSubBrokFillMasterCompletedEventArgs> d2;
				do {
					d2 = d1;
					// Delegate.Remove drops the last occurrence of value from the list. If value
					// was added twice, one removal leaves one copy still subscribed. If value is
					// not in the list, d2 comes back unchanged and the exchange is a no-op write.
					System.EventHandler<getSubBrokFillMasterCompletedEventArgs> d3 = (System.EventHandler<getSubBrokFillMasterCompletedEventArgs>) System.Delegate.Remove(d2, value);
					// The same compare-and-swap rule as in add. Removing the only handler leaves
					// null in the field, which means there are no subscribers.
					d1 = System.Threading.Interlocked.CompareExchange(ref getSubBrokFillMasterCompletedHandler, d3, d2);
				} while ((d1 != d2));
			}
		}
		
		/// <summary>
		/// Backing list for GetSubBrokVariationCompleted. It is changed only through the
		/// compare-and-swap loops below.
		/// </summary>
		private System.EventHandler<GetSubBrokVariationCompletedEventArgs> GetSubBrokVariationCompletedHandler;

		public event System.EventHandler<GetSubBrokVariationCompletedEventArgs> GetSubBrokVariationCompleted {
			add {
				System.EventHandler<GetSubBrokVariationCompletedEventArgs> handler =
					this.GetSubBrokVariationCompletedHandler;
				System.EventHandler<GetSubBrokVariationCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<GetSubBrokVariationCompletedEventArgs> tmpHandler =
						(System.EventHandler<GetSubBrokVariationCompletedEventArgs>) System.Delegate.Combine(newHandler, value);
					// The loop ends only when the field still equaled newHandler at the moment of
					// the swap. Comparison is by reference, so an equal but distinct delegate
					// would force another retry rather than a wrong overwrite.
					handler =
						System.Threading.Interlocked.CompareExchange(
							ref this.GetSubBrokVariationCompletedHandler, tmpHandler, newHandler);
				} while (handler != newHandler);
			}
			remove {
				System.EventHandler<GetSubBrokVariationCompletedEventArgs> handler =
					this.GetSubBrokVariationCompletedHandler;
				System.EventHandler<GetSubBrokVariationCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<GetSubBrokVariationCompletedEventArgs> tmpHandler =
						(System.EventHandler<GetSubBrokVariationCompletedEventArgs>) System.Delegate.Remove(newHandler, value);
					handler =
						System.Threading.Interlocked.CompareExchange(
							ref this.GetSubBrokVariationCompletedHandler, tmpHandler, newHandler);
				} while (handler != newHandler);
			}
		}
		
		/// <summary>
		/// Backing list for GetGlobalSelectionDetailsCompleted. It uses the same lock-free add and
		/// remove pattern as the events above.
		/// </summary>
		private System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs> GetGlobalSelectionDetailsCompletedHandler;

		public event System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs> GetGlobalSelectionDetailsCompleted {
			add {
				System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs> handler =
					this.GetGlobalSelectionDetailsCompletedHandler;
				System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs> tmpHandler =
						(System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>) System.Delegate.Combine(newHandler, value);
					// On a lost race, handler receives the current field value and the combine is
					// redone on top of it.
					handler =
						System.Threading.Interlocked.CompareExchange(
							ref this.GetGlobalSelectionDetailsCompletedHandler, tmpHandler, newHandler);
				} while (handler != newHandler);
			}
			remove {
				System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs> handler =
					this.GetGlobalSelectionDetailsCompletedHandler;
				System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs> tmpHandler =
						(System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>) System.Delegate.Remove(newHandler, value);
					// If this removes the last handler, the field becomes null.
					handler =
						System.Threading.Interlocked.CompareExchange(
							ref this.GetGlobalSelectionDetailsCompletedHandler, tmpHandler, newHandler);
				} while (handler != newHandler);
			}
		}
		
		/// <summary>
		/// Backing list for GetMarginDetailsCompleted. Writes happen only through CompareExchange.
		/// </summary>
		private System.EventHandler<GetMarginDetailsCompletedEventArgs> GetMarginDetailsCompletedHandler;
        
        public event System.EventHandler<GetMarginDetailsCompletedEventArgs> GetMarginDetailsCompleted {
            add {
                System.EventHandler<GetMarginDetailsCompletedEventArgs> handler = this.GetMarginDetailsCompletedHandler;
                System.EventHandler<GetMarginDetailsCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    // Subscribing the same handler twice puts two entries in the list, so it will
                    // be invoked twice per notice.
                    System.EventHandler<GetMarginDetailsCompletedEventArgs> tmpHandler = ((System.EventHandler<GetMarginDetailsCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
                    // Retry until the swap sees the snapshot it was built from.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetMarginDetailsCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
            remove {
                System.EventHandler<GetMarginDetailsCompletedEventArgs> handler = this.GetMarginDetailsCompletedHandler;
                System.EventHandler<GetMarginDetailsCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    // One call removes only one entry, even if the handler appears more than once.
                    System.EventHandler<GetMarginDetailsCompletedEventArgs> tmpHandler = ((System.EventHandler<GetMarginDetailsCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetMarginDetailsCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
        }
        
        /// <summary>
        /// Backing list for InsertMarginDetailsCompleted. It uses the same lock-free pattern.
        /// </summary>
        private System.EventHandler<InsertMarginDetailsCompletedEventArgs> InsertMarginDetailsCompletedHandler;
        
        public event System.EventHandler<InsertMarginDetailsCompletedEventArgs> InsertMarginDetailsCompleted {
            add {
                System.EventHandler<InsertMarginDetailsCompletedEventArgs> handler = this.InsertMarginDetailsCompletedHandler;
                System.EventHandler<InsertMarginDetailsCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<InsertMarginDetailsCompletedEventArgs> tmpHandler = ((System.EventHandler<InsertMarginDetailsCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
                    // A failed exchange hands back the newer list to retry against, so a
                    // concurrent add or remove is kept.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.InsertMarginDetailsCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
            remove {
                System.EventHandler<InsertMarginDetailsCompletedEventArgs> handler = this.InsertMarginDetailsCompletedHandler;
                System.EventHandler<InsertMarginDetailsCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<InsertMarginDetailsCompletedEventArgs> tmpHandler = ((System.EventHandler<InsertMarginDetailsCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
                    // A null value, or one that is not subscribed, leaves the list unchanged.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.InsertMarginDetailsCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
        }
        
        /// <summary>
        /// Backing list for GetPeriodicityCompleted.
        /// </summary>
        private System.EventHandler<GetPeriodicityCompletedEventArgs> GetPeriodicityCompletedHandler;
        
        public event System.EventHandler<GetPeriodicityCompletedEventArgs> GetPeriodicityCompleted {
            add {
                System.EventHandler<GetPeriodicityCompletedEventArgs> handler = this.GetPeriodicityCompletedHandler;
                System.EventHandler<GetPeriodicityCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<GetPeriodicityCompletedEventArgs> tmpHandler = ((System.EventHandler<GetPeriodicityCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
                    // Publish only if no other thread replaced the list since the snapshot was
                    // taken.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetPeriodicityCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
            remove {
                System.EventHandler<GetPeriodicityCompletedEventArgs> handler = this.GetPeriodicityCompletedHandler;
                System.EventHandler<GetPeriodicityCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<GetPeriodicityCompletedEventArgs> tmpHandler = ((System.EventHandler<GetPeriodicityCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
                    // Removing the final subscriber stores null.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetPeriodicityCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
        }
        
        /// <summary>
        /// Backing list for QuickSaveMarginDetailsCompleted.
        /// </summary>
        private System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs> QuickSaveMarginDetailsCompletedHandler;
        
        public event System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs> QuickSaveMarginDetailsCompleted {
            add {
                System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs> handler = this.QuickSaveMarginDetailsCompletedHandler;
                System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs> tmpHandler = ((System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
                    // Compare-and-swap with retry, as in the other accessors.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.QuickSaveMarginDetailsCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
            remove {
                System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs> handler = this.QuickSaveMarginDetailsCompletedHandler;
                System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs> tmpHandler = ((System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
                    // Removes the last matching entry; any earlier duplicate stays subscribed.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.QuickSaveMarginDetailsCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
        }
        
        /// <summary>
        /// Backing list for getRegionalDetailsCompleted. It is replaced whole on each change and
        /// never edited in place.
        /// </summary>
        private System.EventHandler<getRegionalDetailsCompletedEventArgs> getRegionalDetailsCompletedHandler;
		
		public event System.EventHandler<getRegionalDetailsCompletedEventArgs> getRegionalDetailsCompleted {
			add{
				System.EventHandler<getRegionalDetailsCompletedEventArgs> d1 = getRegionalDetailsCompletedHandler;
				System.EventHandler<getRegionalDetailsCompletedEventArgs> d2;
				do {
					d2 = d1;
					System.EventHandler<getRegionalDetailsCompletedEventArgs> d3 = (System.EventHandler<getRegionalDetailsCompletedEventArgs>) System.Delegate.Combine(d2, value);
					// Retry while another thread has swapped the field since d1 was read.
					d1 = System.Threading.Interlocked.CompareExchange(ref getRegionalDetailsCompletedHandler, d3, d2);
				} while ((d1 != d2));
			}
			remove{
				System.EventHandler<getRegionalDetailsCompletedEventArgs> d1 = getRegionalDetailsCompletedHandler;
				System.EventHandler<getRegionalDetailsCompletedEventArgs> d2;
				do {
					d2 = d1;
					System.EventHandler<getRegionalDetailsCompletedEventArgs> d3 = (System.EventHandler<getRegionalDetailsCompletedEventArgs>) System.Delegate.Remove(d2, value);
					// The same retry rule applies on removal. The result is null once the list is
					// empty.
					d1 = System.Threading.Interlocked.CompareExchange(ref getRegionalDetailsCompletedHandler, d3, d2);
				} while ((d1 != d2));
			}
		}
		
		/// <summary>
		/// Backing list for ExProcRegionalMastCompleted.
		/// </summary>
		private System.EventHandler<ExProcRegionalMastCompletedEventArgs> ExProcRegionalMastCompletedHandler;

		public event System.EventHandler<ExProcRegionalMastCompletedEventArgs> ExProcRegionalMastCompleted {
			add {
				System.EventHandler<ExProcRegionalMastCompletedEventArgs> handler =
					this.ExProcRegionalMastCompletedHandler;
				System.EventHandler<ExProcRegionalMastCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<ExProcRegionalMastCompletedEventArgs> tmpHandler =
						(System.EventHandler<ExProcRegionalMastCompletedEventArgs>) System.Delegate.Combine(newHandler, value);
					// The swap succeeds only against the exact snapshot used to build tmpHandler.
					handler =
						System.Threading.Interlocked.CompareExchange(
							ref this.ExProcRegionalMastCompletedHandler, tmpHandler, newHandler);
				} while (handler != newHandler);
			}
			remove {
				System.EventHandler<ExProcRegionalMastCompletedEventArgs> handler =
					this.ExProcRegionalMastCompletedHandler;
				System.EventHandler<ExProcRegionalMastCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<ExProcRegionalMastCompletedEventArgs> tmpHandler =
						(System.EventHandler<ExProcRegionalMastCompletedEventArgs>) System.Delegate.Remove(newHandler, value);
					// A handler that is not in the list leaves the field as it was.
					handler =
						System.Threading.Interlocked.CompareExchange(
							ref this.ExProcRegionalMastCompletedHandler, tmpHandler, newHandler);
				} while (handler != newHandler);
			}
		}
		
		/// <summary>
		/// Backing list for get2or3dpdetailsCompleted.
		/// </summary>
		private System.EventHandler<get2or3dpdetailsCompletedEventArgs> get2or3dpdetailsCompletedHandler;
		
		public event System.EventHandler<get2or3dpdetailsCompletedEventArgs> get2or3dpdetailsCompleted {
			add {
				System.EventHandler<get2or3dpdetailsCompletedEventArgs> handler = this.get2or3dpdetailsCompletedHandler;
				System.EventHandler<get2or3dpdetailsCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<get2or3dpdetailsCompletedEventArgs> tmpHandler = ((System.EventHandler<get2or3dpdetailsCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
					// On contention, rebuild from the value returned here and try again.
					handler = System.Threading.Interlocked.CompareExchange(ref this.get2or3dpdetailsCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
			remove {
				System.EventHandler<get2or3dpdetailsCompletedEventArgs> handler = this.get2or3dpdetailsCompletedHandler;
				System.EventHandler<get2or3dpdetailsCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<get2or3dpdetailsCompletedEventArgs> tmpHandler = ((System.EventHandler<get2or3dpdetailsCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
					// Removal keeps the same lock-free guarantee as subscription.
					handler = System.Threading.Interlocked.CompareExchange(ref this.get2or3dpdetailsCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
		}
		
		/// <summary>
		/// Backing list for WMSUpdateDataCompleted.
		/// </summary>
		private System.EventHandler<WMSUpdateDataCompletedEventArgs> WMSUpdateDataCompletedHandler;

		public event System.EventHandler<WMSUpdateDataCompletedEventArgs> WMSUpdateDataCompleted {
			add {
				System.EventHandler<WMSUpdateDataCompletedEventArgs> handler =
					this.WMSUpdateDataCompletedHandler;
				System.EventHandler<WMSUpdateDataCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<WMSUpdateDataCompletedEventArgs> tmpHandler =
						(System.EventHandler<WMSUpdateDataCompletedEventArgs>) System.Delegate.Combine(newHandler, value);
					// Loop until this thread's combined list is the one stored.
					handler =
						System.Threading.Interlocked.CompareExchange(
							ref this.WMSUpdateDataCompletedHandler, tmpHandler, newHandler);
				} while (handler != newHandler);
			}
			remove {
				System.EventHandler<WMSUpdateDataCompletedEventArgs> handler =
					this.WMSUpdateDataCompletedHandler;
				System.EventHandler<WMSUpdateDataCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<WMSUpdateDataCompletedEventArgs> tmpHandler =
						(System.EventHandler<WMSUpdateDataCompletedEventArgs>) System.Delegate.Remove(newHandler, value);
					// Empties to null when the last handler is removed.
					handler =
						System.Threading.Interlocked.CompareExchange(
							ref this.WMSUpdateDataCompletedHandler, tmpHandler, newHandler);
				} while (handler != newHandler);
			}
		}
		
		/// <summary>
		/// Backing list for getWMSClientlisttableCompleted.
		/// </summary>
		private System.EventHandler<getWMSClientlisttableCompletedEventArgs> getWMSClientlisttableCompletedHandler;
		
		public event System.EventHandler<getWMSClientlisttableCompletedEventArgs> getWMSClientlisttableCompleted {
			add {
				System.EventHandler<getWMSClientlisttableCompletedEventArgs> handler = this.getWMSClientlisttableCompletedHandler;
				System.EventHandler<getWMSClientlisttableCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<getWMSClientlisttableCompletedEventArgs> tmpHandler = ((System.EventHandler<getWMSClientlisttableCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
					// Retry on a lost race so that concurrent subscriptions are not dropped.
					handler = System.Threading.Interlocked.CompareExchange(ref this.getWMSClientlisttableCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
			remove {
				System.EventHandler<getWMSClientlisttableCompletedEventArgs> handler = this.getWMSClientlisttableCompletedHandler;
				System.EventHandler<getWMSClientlisttableCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<getWMSClientlisttableCompletedEventArgs> tmpHandler = ((System.EventHandler<getWMSClientlisttableCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
					// Removes one occurrence per call.
					handler = System.Threading.Interlocked.CompareExchange(ref this.getWMSClientlisttableCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
		}
		
		/// <summary>
		/// Backing list for getClientViewCompleted.
		/// </summary>
		private System.EventHandler<getClientViewCompletedEventArgs> getClientViewCompletedHandler;
		
		public event System.EventHandler<getClientViewCompletedEventArgs> getClientViewCompleted {
			add {
				System.EventHandler<getClientViewCompletedEventArgs> handler = this.getClientViewCompletedHandler;
				System.EventHandler<getClientViewCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<getClientViewCompletedEventArgs> tmpHandler = ((System.EventHandler<getClientViewCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
					// Compare-and-swap publish with retry.
					handler = System.Threading.Interlocked.CompareExchange(ref this.getClientViewCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
			remove {
				System.EventHandler<getClientViewCompletedEventArgs> handler = this.getClientViewCompletedHandler;
				System.EventHandler<getClientViewCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<getClientViewCompletedEventArgs> tmpHandler = ((System.EventHandler<getClientViewCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
					// Unsubscribing an absent handler is harmless and leaves the list unchanged.
					handler = System.Threading.Interlocked.CompareExchange(ref this.getClientViewCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
		}
		
		/// <summary>
		/// Backing list for getClientDetailViewCompleted.
		/// </summary>
		private System.EventHandler<getClientDetailViewCompletedEventArgs> getClientDetailViewCompletedHandler;
		
		public event System.EventHandler<getClientDetailViewCompletedEventArgs> getClientDetailViewCompleted {
			add {
				System.EventHandler<getClientDetailViewCompletedEventArgs> handler = this.getClientDetailViewCompletedHandler;
				System.EventHandler<getClientDetailViewCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<getClientDetailViewCompletedEventArgs> tmpHandler = ((System.EventHandler<getClientDetailViewCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
					// Swap in the new list only if the field is still newHandler.
					handler = System.Threading.Interlocked.CompareExchange(ref this.getClientDetailViewCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
			remove {
				System.EventHandler<getClientDetailViewCompletedEventArgs> handler = this.getClientDetailViewCompletedHandler;
				System.EventHandler<getClientDetailViewCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<getClientDetailViewCompletedEventArgs> tmpHandler = ((System.EventHandler<getClientDetailViewCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
					// The list becomes null after the last removal.
					handler = System.Threading.Interlocked.CompareExchange(ref this.getClientDetailViewCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
		}
		
		/// <summary>
		/// Backing list for getPreferenceDataCompleted.
		/// </summary>
		private System.EventHandler<getPreferenceDataCompletedEventArgs> getPreferenceDataCompletedHandler;

		public event System.EventHandler<getPreferenceDataCompletedEventArgs> getPreferenceDataCompleted {
			add {
				System.EventHandler<getPreferenceDataCompletedEventArgs> d1 = getPreferenceDataCompletedHandler;
				System.EventHandler<getPreferenceDataCompletedEventArgs> d2;
				do {
					d2 = d1;
					System.EventHandler<getPreferenceDataCompletedEventArgs> d3 = (System.EventHandler<getPreferenceDataCompletedEventArgs>) System.Delegate.Combine(d2, value);
					// Retry until no other writer has intervened.
					d1 = System.Threading.Interlocked.CompareExchange(ref getPreferenceDataCompletedHandler, d3, d2);
				} while ((d1 != d2));
			}
			remove {
				System.EventHandler<getPreferenceDataCompletedEventArgs> d1 = getPreferenceDataCompletedHandler;
				System.EventHandler<getPreferenceDataCompletedEventArgs> d2;
				do {
					d2 = d1;
					System.EventHandler<getPreferenceDataCompletedEventArgs> d3 = (System.EventHandler<getPreferenceDataCompletedEventArgs>) System.Delegate.Remove(d2, value);
					// Removal follows the same compare-and-swap rule.
					d1 = System.Threading.Interlocked.CompareExchange(ref getPreferenceDataCompletedHandler, d3, d2);
				} while ((d1 != d2));
			}
		}
		
		/// <summary>
		/// Backing list for InsertPreferenceDetailsCompleted.
		/// </summary>
		private System.EventHandler<InsertPreferenceDetailsCompletedEventArgs> InsertPreferenceDetailsCompletedHandler;
        
        public event System.EventHandler<InsertPreferenceDetailsCompletedEventArgs> InsertPreferenceDetailsCompleted {
            add {
                System.EventHandler<InsertPreferenceDetailsCompletedEventArgs> handler = this.InsertPreferenceDetailsCompletedHandler;
                System.EventHandler<InsertPreferenceDetailsCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<InsertPreferenceDetailsCompletedEventArgs> tmpHandler = ((System.EventHandler<InsertPreferenceDetailsCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
                    // A lost race returns the newer list, and the combine is redone on it.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.InsertPreferenceDetailsCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
            remove {
                System.EventHandler<InsertPreferenceDetailsCompletedEventArgs> handler = this.InsertPreferenceDetailsCompletedHandler;
                System.EventHandler<InsertPreferenceDetailsCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<InsertPreferenceDetailsCompletedEventArgs> tmpHandler = ((System.EventHandler<InsertPreferenceDetailsCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
                    // Duplicates are removed one at a time, last occurrence first.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.InsertPreferenceDetailsCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
        }
        
        /// <summary>
        /// Backing list for getInstrumentDataCompleted.
        /// </summary>
        private System.EventHandler<getInstrumentDataCompletedEventArgs> getInstrumentDataCompletedHandler;
        
        public event System.EventHandler<getInstrumentDataCompletedEventArgs> getInstrumentDataCompleted {
            add {
                System.EventHandler<getInstrumentDataCompletedEventArgs> handler = this.getInstrumentDataCompletedHandler;
                System.EventHandler<getInstrumentDataCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<getInstrumentDataCompletedEventArgs> tmpHandler = ((System.EventHandler<getInstrumentDataCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
                    // The stored list changes only through this exchange.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getInstrumentDataCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
            remove {
                System.EventHandler<getInstrumentDataCompletedEventArgs> handler = this.getInstrumentDataCompletedHandler;
                System.EventHandler<getInstrumentDataCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<getInstrumentDataCompletedEventArgs> tmpHandler = ((System.EventHandler<getInstrumentDataCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
                    // Removing the sole handler leaves null.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getInstrumentDataCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
        }
        
        /// <summary>
        /// Backing list for GetRelifrontendprefCompleted.
        /// </summary>
        private System.EventHandler<GetRelifrontendprefCompletedEventArgs> GetRelifrontendprefCompletedHandler;
        
        public event System.EventHandler<GetRelifrontendprefCompletedEventArgs> GetRelifrontendprefCompleted {
            add {
                System.EventHandler<GetRelifrontendprefCompletedEventArgs> handler = this.GetRelifrontendprefCompletedHandler;
                System.EventHandler<GetRelifrontendprefCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<GetRelifrontendprefCompletedEventArgs> tmpHandler = ((System.EventHandler<GetRelifrontendprefCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
                    // Retry on contention, as elsewhere in this class.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetRelifrontendprefCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
            remove {
                System.EventHandler<GetRelifrontendprefCompletedEventArgs> handler = this.GetRelifrontendprefCompletedHandler;
                System.EventHandler<GetRelifrontendprefCompletedEventArgs> newHandler;
                do {
                    newHandler = handler;
                    System.EventHandler<GetRelifrontendprefCompletedEventArgs> tmpHandler = ((System.EventHandler<GetRelifrontendprefCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
                    // An unknown handler leaves the list as it was.
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetRelifrontendprefCompletedHandler, tmpHandler, newHandler);
                }
                while ((handler != newHandler));
            }
        }
        
        /// <summary>
        /// Backing list for getExchRuleCompleted.
        /// </summary>
        private System.EventHandler<getExchRuleCompletedEventArgs> getExchRuleCompletedHandler;
		
		public event System.EventHandler<getExchRuleCompletedEventArgs> getExchRuleCompleted {
			add{
				System.EventHandler<getExchRuleCompletedEventArgs> d1 = getExchRuleCompletedHandler;
				System.EventHandler<getExchRuleCompletedEventArgs> d2;
				do {
					d2 = d1;
					System.EventHandler<getExchRuleCompletedEventArgs> d3 = (System.EventHandler<getExchRuleCompletedEventArgs>) System.Delegate.Combine(d2, value);
					// Publish d3 only against the unchanged snapshot d2.
					d1 = System.Threading.Interlocked.CompareExchange(ref getExchRuleCompletedHandler, d3, d2);
				} while ((d1 != d2));
			}
			remove{
				System.EventHandler<getExchRuleCompletedEventArgs> d1 = getExchRuleCompletedHandler;
				System.EventHandler<getExchRuleCompletedEventArgs> d2;
				do {
					d2 = d1;
					System.EventHandler<getExchRuleCompletedEventArgs> d3 = (System.EventHandler<getExchRuleCompletedEventArgs>) System.Delegate.Remove(d2, value);
					// Same retry rule; the list becomes null when empty.
					d1 = System.Threading.Interlocked.CompareExchange(ref getExchRuleCompletedHandler, d3, d2);
				} while ((d1 != d2));
			}
		}
		
		/// <summary>
		/// Backing list for UpdatefrontndprefCompleted.
		/// </summary>
		private System.EventHandler<UpdatefrontndprefCompletedEventArgs> UpdatefrontndprefCompletedHandler;
		
		public event System.EventHandler<UpdatefrontndprefCompletedEventArgs> UpdatefrontndprefCompleted {
			add {
				System.EventHandler<UpdatefrontndprefCompletedEventArgs> handler = this.UpdatefrontndprefCompletedHandler;
				System.EventHandler<UpdatefrontndprefCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<UpdatefrontndprefCompletedEventArgs> tmpHandler = ((System.EventHandler<UpdatefrontndprefCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
					// Compare-and-swap loop; concurrent adds are not lost.
					handler = System.Threading.Interlocked.CompareExchange(ref this.UpdatefrontndprefCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
			remove {
				System.EventHandler<UpdatefrontndprefCompletedEventArgs> handler = this.UpdatefrontndprefCompletedHandler;
				System.EventHandler<UpdatefrontndprefCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<UpdatefrontndprefCompletedEventArgs> tmpHandler = ((System.EventHandler<UpdatefrontndprefCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
					// Removes the last matching entry only.
					handler = System.Threading.Interlocked.CompareExchange(ref this.UpdatefrontndprefCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
		}
		
		/// <summary>
		/// Backing list for ExportFrontendprefCompleted.
		/// </summary>
		private System.EventHandler<ExportFrontendprefCompletedEventArgs> ExportFrontendprefCompletedHandler;
		
		public event System.EventHandler<ExportFrontendprefCompletedEventArgs> ExportFrontendprefCompleted {
			add {
				System.EventHandler<ExportFrontendprefCompletedEventArgs> handler = this.ExportFrontendprefCompletedHandler;
				System.EventHandler<ExportFrontendprefCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<ExportFrontendprefCompletedEventArgs> tmpHandler = ((System.EventHandler<ExportFrontendprefCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
					// Retry until the swap sees the snapshot it was built from.
					handler = System.Threading.Interlocked.CompareExchange(ref this.ExportFrontendprefCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
			remove {
				System.EventHandler<ExportFrontendprefCompletedEventArgs> handler = this.ExportFrontendprefCompletedHandler;
				System.EventHandler<ExportFrontendprefCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<ExportFrontendprefCompletedEventArgs> tmpHandler = ((System.EventHandler<ExportFrontendprefCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
					// A null value or an absent handler leaves the list unchanged.
					handler = System.Threading.Interlocked.CompareExchange(ref this.ExportFrontendprefCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
		}
		
		/// <summary>
		/// Backing list for getScripexbooktypeCompleted.
		/// </summary>
		private System.EventHandler<getScripexbooktypeCompletedEventArgs> getScripexbooktypeCompletedHandler;
		
		public event System.EventHandler<getScripexbooktypeCompletedEventArgs> getScripexbooktypeCompleted {
			add {
				System.EventHandler<getScripexbooktypeCompletedEventArgs> handler = this.getScripexbooktypeCompletedHandler;
				System.EventHandler<getScripexbooktypeCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<getScripexbooktypeCompletedEventArgs> tmpHandler = ((System.EventHandler<getScripexbooktypeCompletedEventArgs>)(System.Delegate.Combine(newHandler, value)));
					// On a lost race, rebuild the list from the returned value.
					handler = System.Threading.Interlocked.CompareExchange(ref this.getScripexbooktypeCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
			remove {
				System.EventHandler<getScripexbooktypeCompletedEventArgs> handler = this.getScripexbooktypeCompletedHandler;
				System.EventHandler<getScripexbooktypeCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<getScripexbooktypeCompletedEventArgs> tmpHandler = ((System.EventHandler<getScripexbooktypeCompletedEventArgs>)(System.Delegate.Remove(newHandler, value)));
					// Removing the final handler stores null.
					handler = System.Threading.Interlocked.CompareExchange(ref this.getScripexbooktypeCompletedHandler, tmpHandler, newHandler);
				}
				while ((handler != newHandler));
			}
		}
		
		/// <summary>
		/// Backing list for getScripCodedetailsCompleted. It uses the same lock-free add and remove
		/// pattern.
		/// </summary>
		private System.EventHandler<getScripCodedetailsCompletedEventArgs> getScripCodedetailsCompletedHandler;

		public event System.EventHandler<getScripCodedetailsCompletedEventArgs> getScripCodedetailsCompleted {
			add {
				System.EventHandler<getScripCodedetailsCompletedEventArgs> handler =
					this.getScripCodedetailsCompletedHandler;
				System.EventHandler<getScripCodedetailsCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<getScripCodedetailsCompletedEventArgs> tmpHandler =
						(System.EventHandler<getScripCodedetailsCompletedEventArgs>) System.Delegate.Combine(newHandler, value);
					// The loop exits only after this thread's list has been stored.
					handler =
						System.Threading.Interlocked.CompareExchange(
							ref this.getScripCodedetailsCompletedHandler, tmpHandler, newHandler);
				} while (handler != newHandler);
			}
			remove {
				System.EventHandler<getScripCodedetailsCompletedEventArgs> handler =
					this.getScripCodedetailsCompletedHandler;
				System.EventHandler<getScripCodedetailsCompletedEventArgs> newHandler;
				do {
					newHandler = handler;
					System.EventHandler<getScripCodedetailsCompletedEventArgs> tmpHandler =
						(System.EventHandler<getScripCodedetailsCompletedEventArgs>) System.Delegate.Remove(newHandler, value);
					// Removal uses the same compare-and-swap retry as subscription.
					handler =
						System.Threading.Interlocked.CompareExchange(
							ref this.getScripCodedetailsCompletedHandler, tmpHandler, newHandler);
				} while (handler != newHandler);
			}
		}
    }
}
