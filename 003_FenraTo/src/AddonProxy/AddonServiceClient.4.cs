#pragma warning disable 1591

namespace FenraTo.AddonProxy {
    using System;
    
    
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<FenraTo.AddonProxy.AddonService>, FenraTo.AddonProxy.AddonService {
        
        /// <summary>
        /// Subscribing and unsubscribing are lock-free. Each accessor reads the backing field abag,
        /// builds a new delegate and publishes it with a compare-and-swap. It retries if another
        /// thread changed the field in between, so concurrent subscribers are never lost.
        /// </summary>
        public event System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs> GetCompanyMastertDetailsCompleted {
            add {
                // Take one snapshot of the field. Every attempt works from this value, not from a
                // fresh read, so the compare-and-swap can detect a concurrent change.
                System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs> inValue = this.abag;
                System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Delegates are immutable, so Combine returns a new invocation list and leaves
                    // comparand untouched. If the swap fails, the list just built is discarded
                    // without side effects. With a null comparand (no subscribers yet), Combine
                    // returns value itself. Adding the same handler twice puts it in the list
                    // twice, so it will be invoked twice.
                    System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs> value2 = ((System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    // Writes value2 only if abag still holds comparand. Either way it returns what
                    // abag held, so the loop can tell whether this thread's write took effect.
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs>>(ref this.abag, value2, comparand);
                }
                    // The cast to object forces a reference comparison. Delegate equality would
                    // compare invocation lists by content, and a different list with equal content
                    // could wrongly end the loop. Example: thread A reads list L and thread B
                    // swaps in L+h. A's exchange returns L+h, which is not L, so A retries from
                    // L+h and keeps B's handler.
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            // Mirrors add. Removal is retried under the same compare-and-swap rule, so a
            // concurrent add is not overwritten.
            remove {
                System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs> inValue = this.abag;
                System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Remove drops the last occurrence of value only. A handler subscribed twice
                    // must be removed twice. If value is not subscribed, Remove returns comparand
                    // unchanged, the swap writes the same reference, and the loop exits on the
                    // first pass. Removing the only handler leaves abag null.
                    System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs> value2 = ((System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs>>(ref this.abag, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same lock-free compare-and-swap pattern as the other events, over the backing field
        /// abah. Any change to the pattern should be made to every event together.
        /// </summary>
        public event System.EventHandler<GetReportSettingsCompletedEventArgs> GetReportSettingsCompleted {
            add {
                System.EventHandler<GetReportSettingsCompletedEventArgs> inValue = this.abah;
                System.EventHandler<GetReportSettingsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Combine with a null list yields value alone. The new list is only published
                    // if abah has not moved.
                    System.EventHandler<GetReportSettingsCompletedEventArgs> value2 = ((System.EventHandler<GetReportSettingsCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<GetReportSettingsCompletedEventArgs>>(ref this.abah, value2, comparand);
                }
                    // The reference comparison, not delegate equality, is what decides whether to
                    // retry.
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<GetReportSettingsCompletedEventArgs> inValue = this.abah;
                System.EventHandler<GetReportSettingsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // A handler that was never added leaves the list as it was. Only the last
                    // matching entry is removed.
                    System.EventHandler<GetReportSettingsCompletedEventArgs> value2 = ((System.EventHandler<GetReportSettingsCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<GetReportSettingsCompletedEventArgs>>(ref this.abah, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Uses the plain AsyncCompletedEventArgs, so handlers get only error, cancel and user
        /// state, with no result value. The backing field is abai.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateSelectedTemplateCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> inValue = this.abai;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // The list is rebuilt from the snapshot on every attempt, never from a re-read
                    // of abai, which keeps the compare-and-swap meaningful.
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> value2 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>>(ref this.abai, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> inValue = this.abai;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Removing the only subscriber sets abai to null.
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> value2 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>>(ref this.abai, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Lock-free subscription over abaj, following the same retry rule as above.
        /// </summary>
        public event System.EventHandler<GetAllTemplatesCompletedEventArgs> GetAllTemplatesCompleted {
            add {
                System.EventHandler<GetAllTemplatesCompletedEventArgs> inValue = this.abaj;
                System.EventHandler<GetAllTemplatesCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<GetAllTemplatesCompletedEventArgs> value2 = ((System.EventHandler<GetAllTemplatesCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    // Publishes only if abaj still equals the snapshot. Otherwise the returned
                    // current value becomes the next snapshot.
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<GetAllTemplatesCompletedEventArgs>>(ref this.abaj, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<GetAllTemplatesCompletedEventArgs> inValue = this.abaj;
                System.EventHandler<GetAllTemplatesCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Removing an absent handler is a no-op that still completes in one pass.
                    System.EventHandler<GetAllTemplatesCompletedEventArgs> value2 = ((System.EventHandler<GetAllTemplatesCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<GetAllTemplatesCompletedEventArgs>>(ref this.abaj, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abak. Duplicate subscriptions are kept and fire once per entry.
        /// </summary>
        public event System.EventHandler<LD_GetNorkomMastCompletedEventArgs> LD_GetNorkomMastCompleted {
            add {
                System.EventHandler<LD_GetNorkomMastCompletedEventArgs> inValue = this.abak;
                System.EventHandler<LD_GetNorkomMastCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Combine keeps subscription order, so handlers run in the order they were
                    // added.
                    System.EventHandler<LD_GetNorkomMastCompletedEventArgs> value2 = ((System.EventHandler<LD_GetNorkomMastCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<LD_GetNorkomMastCompletedEventArgs>>(ref this.abak, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<LD_GetNorkomMastCompletedEventArgs> inValue = this.abak;
                System.EventHandler<LD_GetNorkomMastCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Remove takes out the most recently added matching entry.
                    System.EventHandler<LD_GetNorkomMastCompletedEventArgs> value2 = ((System.EventHandler<LD_GetNorkomMastCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<LD_GetNorkomMastCompletedEventArgs>>(ref this.abak, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abal.
        /// </summary>
        public event System.EventHandler<getNorkomMasterDetailsCompletedEventArgs> getNorkomMasterDetailsCompleted {
            add {
                System.EventHandler<getNorkomMasterDetailsCompletedEventArgs> inValue = this.abal;
                System.EventHandler<getNorkomMasterDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getNorkomMasterDetailsCompletedEventArgs> value2 = ((System.EventHandler<getNorkomMasterDetailsCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    // Retry continues until no other thread wrote abal between the read and the
                    // exchange.
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getNorkomMasterDetailsCompletedEventArgs>>(ref this.abal, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<getNorkomMasterDetailsCompletedEventArgs> inValue = this.abal;
                System.EventHandler<getNorkomMasterDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Removing when abal is null returns null, and the loop ends at once.
                    System.EventHandler<getNorkomMasterDetailsCompletedEventArgs> value2 = ((System.EventHandler<getNorkomMasterDetailsCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getNorkomMasterDetailsCompletedEventArgs>>(ref this.abal, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abam.
        /// </summary>
        public event System.EventHandler<getMasterDetailsCompletedEventArgs> getMasterDetailsCompleted {
            add {
                System.EventHandler<getMasterDetailsCompletedEventArgs> inValue = this.abam;
                System.EventHandler<getMasterDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getMasterDetailsCompletedEventArgs> value2 = ((System.EventHandler<getMasterDetailsCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    // A failed exchange returns the newer list, which becomes the next comparand.
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getMasterDetailsCompletedEventArgs>>(ref this.abam, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<getMasterDetailsCompletedEventArgs> inValue = this.abam;
                System.EventHandler<getMasterDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Unsubscribing a handler added twice leaves one copy in place.
                    System.EventHandler<getMasterDetailsCompletedEventArgs> value2 = ((System.EventHandler<getMasterDetailsCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getMasterDetailsCompletedEventArgs>>(ref this.abam, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over aban.
        /// </summary>
        public event System.EventHandler<fnClientValidateCompletedEventArgs> fnClientValidateCompleted {
            add {
                System.EventHandler<fnClientValidateCompletedEventArgs> inValue = this.aban;
                System.EventHandler<fnClientValidateCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Adding a null handler returns comparand unchanged, so subscribing null
                    // changes nothing.
                    System.EventHandler<fnClientValidateCompletedEventArgs> value2 = ((System.EventHandler<fnClientValidateCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<fnClientValidateCompletedEventArgs>>(ref this.aban, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<fnClientValidateCompletedEventArgs> inValue = this.aban;
                System.EventHandler<fnClientValidateCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Only reference identity of the whole list is checked, so a concurrent change
                    // by another thread forces a recompute.
                    System.EventHandler<fnClientValidateCompletedEventArgs> value2 = ((System.EventHandler<fnClientValidateCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<fnClientValidateCompletedEventArgs>>(ref this.aban, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abao.
        /// </summary>
        public event System.EventHandler<getClientDetailsCompletedEventArgs> getClientDetailsCompleted {
            add {
                System.EventHandler<getClientDetailsCompletedEventArgs> inValue = this.abao;
                System.EventHandler<getClientDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getClientDetailsCompletedEventArgs> value2 = ((System.EventHandler<getClientDetailsCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    // The snapshot and the exchange must use the same field. Pointing them at
                    // different fields would break the retry rule.
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getClientDetailsCompletedEventArgs>>(ref this.abao, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<getClientDetailsCompletedEventArgs> inValue = this.abao;
                System.EventHandler<getClientDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getClientDetailsCompletedEventArgs> value2 = ((System.EventHandler<getClientDetailsCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getClientDetailsCompletedEventArgs>>(ref this.abao, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abap.
        /// </summary>
        public event System.EventHandler<getChequeDetailsCompletedEventArgs> getChequeDetailsCompleted {
            add {
                System.EventHandler<getChequeDetailsCompletedEventArgs> inValue = this.abap;
                System.EventHandler<getChequeDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // Handlers are kept in subscription order, with duplicates allowed.
                    System.EventHandler<getChequeDetailsCompletedEventArgs> value2 = ((System.EventHandler<getChequeDetailsCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getChequeDetailsCompletedEventArgs>>(ref this.abap, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<getChequeDetailsCompletedEventArgs> inValue = this.abap;
                System.EventHandler<getChequeDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getChequeDetailsCompletedEventArgs> value2 = ((System.EventHandler<getChequeDetailsCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getChequeDetailsCompletedEventArgs>>(ref this.abap, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abaq.
        /// </summary>
        public event System.EventHandler<getClientFilterCompletedEventArgs> getClientFilterCompleted {
            add {
                System.EventHandler<getClientFilterCompletedEventArgs> inValue = this.abaq;
                System.EventHandler<getClientFilterCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getClientFilterCompletedEventArgs> value2 = ((System.EventHandler<getClientFilterCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    // Concurrent adds from several threads all survive, because each loser of the
                    // swap retries on the winner's list.
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getClientFilterCompletedEventArgs>>(ref this.abaq, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<getClientFilterCompletedEventArgs> inValue = this.abaq;
                System.EventHandler<getClientFilterCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getClientFilterCompletedEventArgs> value2 = ((System.EventHandler<getClientFilterCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getClientFilterCompletedEventArgs>>(ref this.abaq, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abar.
        /// </summary>
        public event System.EventHandler<UpdateAutoCashBankCompletedEventArgs> UpdateAutoCashBankCompleted {
            add {
                System.EventHandler<UpdateAutoCashBankCompletedEventArgs> inValue = this.abar;
                System.EventHandler<UpdateAutoCashBankCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<UpdateAutoCashBankCompletedEventArgs> value2 = ((System.EventHandler<UpdateAutoCashBankCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<UpdateAutoCashBankCompletedEventArgs>>(ref this.abar, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<UpdateAutoCashBankCompletedEventArgs> inValue = this.abar;
                System.EventHandler<UpdateAutoCashBankCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    // After the last handler is removed, abar is null until the next add.
                    System.EventHandler<UpdateAutoCashBankCompletedEventArgs> value2 = ((System.EventHandler<UpdateAutoCashBankCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<UpdateAutoCashBankCompletedEventArgs>>(ref this.abar, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abas.
        /// </summary>
        public event System.EventHandler<getDigitalContractCompletedEventArgs> getDigitalContractCompleted {
            add {
                System.EventHandler<getDigitalContractCompletedEventArgs> inValue = this.abas;
                System.EventHandler<getDigitalContractCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getDigitalContractCompletedEventArgs> value2 = ((System.EventHandler<getDigitalContractCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getDigitalContractCompletedEventArgs>>(ref this.abas, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<getDigitalContractCompletedEventArgs> inValue = this.abas;
                System.EventHandler<getDigitalContractCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getDigitalContractCompletedEventArgs> value2 = ((System.EventHandler<getDigitalContractCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getDigitalContractCompletedEventArgs>>(ref this.abas, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abat.
        /// </summary>
        public event System.EventHandler<getDigitalContractClientCompletedEventArgs> getDigitalContractClientCompleted {
            add {
                System.EventHandler<getDigitalContractClientCompletedEventArgs> inValue = this.abat;
                System.EventHandler<getDigitalContractClientCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getDigitalContractClientCompletedEventArgs> value2 = ((System.EventHandler<getDigitalContractClientCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getDigitalContractClientCompletedEventArgs>>(ref this.abat, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<getDigitalContractClientCompletedEventArgs> inValue = this.abat;
                System.EventHandler<getDigitalContractClientCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getDigitalContractClientCompletedEventArgs> value2 = ((System.EventHandler<getDigitalContractClientCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getDigitalContractClientCompletedEventArgs>>(ref this.abat, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abau.
        /// </summary>
        public event System.EventHandler<DigtalContractCompletedEventArgs> DigtalContractCompleted {
            add {
                System.EventHandler<DigtalContractCompletedEventArgs> inValue = this.abau;
                System.EventHandler<DigtalContractCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<DigtalContractCompletedEventArgs> value2 = ((System.EventHandler<DigtalContractCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<DigtalContractCompletedEventArgs>>(ref this.abau, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<DigtalContractCompletedEventArgs> inValue = this.abau;
                System.EventHandler<DigtalContractCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<DigtalContractCompletedEventArgs> value2 = ((System.EventHandler<DigtalContractCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<DigtalContractCompletedEventArgs>>(ref this.abau, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abav.
        /// </summary>
        public event System.EventHandler<DigtalContractSaveCompletedEventArgs> DigtalContractSaveCompleted {
            add {
                System.EventHandler<DigtalContractSaveCompletedEventArgs> inValue = this.abav;
                System.EventHandler<DigtalContractSaveCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<DigtalContractSaveCompletedEventArgs> value2 = ((System.EventHandler<DigtalContractSaveCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<DigtalContractSaveCompletedEventArgs>>(ref this.abav, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<DigtalContractSaveCompletedEventArgs> inValue = this.abav;
                System.EventHandler<DigtalContractSaveCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<DigtalContractSaveCompletedEventArgs> value2 = ((System.EventHandler<DigtalContractSaveCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<DigtalContractSaveCompletedEventArgs>>(ref this.abav, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abaw.
        /// </summary>
        public event System.EventHandler<CommonRolesDetailsCompletedEventArgs> CommonRolesDetailsCompleted {
            add {
                System.EventHandler<CommonRolesDetailsCompletedEventArgs> inValue = this.abaw;
                System.EventHandler<CommonRolesDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<CommonRolesDetailsCompletedEventArgs> value2 = ((System.EventHandler<CommonRolesDetailsCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<CommonRolesDetailsCompletedEventArgs>>(ref this.abaw, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<CommonRolesDetailsCompletedEventArgs> inValue = this.abaw;
                System.EventHandler<CommonRolesDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<CommonRolesDetailsCompletedEventArgs> value2 = ((System.EventHandler<CommonRolesDetailsCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<CommonRolesDetailsCompletedEventArgs>>(ref this.abaw, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abax.
        /// </summary>
        public event System.EventHandler<SPBulkVouchDelCompletedEventArgs> SPBulkVouchDelCompleted {
            add {
                System.EventHandler<SPBulkVouchDelCompletedEventArgs> inValue = this.abax;
                System.EventHandler<SPBulkVouchDelCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<SPBulkVouchDelCompletedEventArgs> value2 = ((System.EventHandler<SPBulkVouchDelCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<SPBulkVouchDelCompletedEventArgs>>(ref this.abax, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<SPBulkVouchDelCompletedEventArgs> inValue = this.abax;
                System.EventHandler<SPBulkVouchDelCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<SPBulkVouchDelCompletedEventArgs> value2 = ((System.EventHandler<SPBulkVouchDelCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<SPBulkVouchDelCompletedEventArgs>>(ref this.abax, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abay.
        /// </summary>
        public event System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs> PaymentRequest_Britevan_ClientListCompleted {
            add {
                System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs> inValue = this.abay;
                System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs> value2 = ((System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs>>(ref this.abay, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs> inValue = this.abay;
                System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs> value2 = ((System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs>>(ref this.abay, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abaz.
        /// </summary>
        public event System.EventHandler<PaymentRequest_BritevanCompletedEventArgs> PaymentRequest_BritevanCompleted {
            add {
                System.EventHandler<PaymentRequest_BritevanCompletedEventArgs> inValue = this.abaz;
                System.EventHandler<PaymentRequest_BritevanCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<PaymentRequest_BritevanCompletedEventArgs> value2 = ((System.EventHandler<PaymentRequest_BritevanCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<PaymentRequest_BritevanCompletedEventArgs>>(ref this.abaz, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<PaymentRequest_BritevanCompletedEventArgs> inValue = this.abaz;
                System.EventHandler<PaymentRequest_BritevanCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<PaymentRequest_BritevanCompletedEventArgs> value2 = ((System.EventHandler<PaymentRequest_BritevanCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<PaymentRequest_BritevanCompletedEventArgs>>(ref this.abaz, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abba.
        /// </summary>
        public event System.EventHandler<ExecYearSpanreverseCompletedEventArgs> ExecYearSpanreverseCompleted {
            add {
                System.EventHandler<ExecYearSpanreverseCompletedEventArgs> inValue = this.abba;
                System.EventHandler<ExecYearSpanreverseCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<ExecYearSpanreverseCompletedEventArgs> value2 = ((System.EventHandler<ExecYearSpanreverseCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<ExecYearSpanreverseCompletedEventArgs>>(ref this.abba, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<ExecYearSpanreverseCompletedEventArgs> inValue = this.abba;
                System.EventHandler<ExecYearSpanreverseCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<ExecYearSpanreverseCompletedEventArgs> value2 = ((System.EventHandler<ExecYearSpanreverseCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<ExecYearSpanreverseCompletedEventArgs>>(ref this.abba, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abbb.
        /// </summary>
        public event System.EventHandler<getChqRetDetailsCompletedEventArgs> getChqRetDetailsCompleted {
            add {
                System.EventHandler<getChqRetDetailsCompletedEventArgs> inValue = this.abbb;
                System.EventHandler<getChqRetDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getChqRetDetailsCompletedEventArgs> value2 = ((System.EventHandler<getChqRetDetailsCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getChqRetDetailsCompletedEventArgs>>(ref this.abbb, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<getChqRetDetailsCompletedEventArgs> inValue = this.abbb;
                System.EventHandler<getChqRetDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getChqRetDetailsCompletedEventArgs> value2 = ((System.EventHandler<getChqRetDetailsCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getChqRetDetailsCompletedEventArgs>>(ref this.abbb, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
        
        /// <summary>
        /// Same pattern over abbc. Each event owns its own backing field. Sharing one field between
        /// two events would mix their subscribers.
        /// </summary>
        public event System.EventHandler<getStatusMemoDetailsCompletedEventArgs> getStatusMemoDetailsCompleted {
            add {
                System.EventHandler<getStatusMemoDetailsCompletedEventArgs> inValue = this.abbc;
                System.EventHandler<getStatusMemoDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getStatusMemoDetailsCompletedEventArgs> value2 = ((System.EventHandler<getStatusMemoDetailsCompletedEventArgs>)(global::System.Delegate.Combine(comparand, value)));
                    // Publishes only if abbc is unchanged since the snapshot. Otherwise the loop
                    // retries with the current list.
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getStatusMemoDetailsCompletedEventArgs>>(ref this.abbc, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
            remove {
                System.EventHandler<getStatusMemoDetailsCompletedEventArgs> inValue = this.abbc;
                System.EventHandler<getStatusMemoDetailsCompletedEventArgs> comparand;
                do {
                    comparand = inValue;
                    System.EventHandler<getStatusMemoDetailsCompletedEventArgs> value2 = ((System.EventHandler<getStatusMemoDetailsCompletedEventArgs>)(global::System.Delegate.Remove(comparand, value)));
                    // A handler not in the list leaves abbc unchanged. Removing the last one
                    // leaves it null.
                    inValue = global::System.Threading.Interlocked.CompareExchange<System.EventHandler<getStatusMemoDetailsCompletedEventArgs>>(ref this.abbc, value2, comparand);
                }
                    while (((object)(inValue)
                                != (object)(comparand)));
            }
        }
    }
}

#pragma warning restore 1591
