namespace FenraTo.SystemSupportProxy {
    using System;
    
    
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {

        /// <summary>
        /// Each Completed event below keeps its handlers in its own private delegate field and
        /// replaces that field only through Interlocked.CompareExchange. Subscribers can attach or
        /// detach from any thread without a lock, and no change made by a racing thread is lost.
        /// </summary>
        public event System.EventHandler<SaveInvalidBenfecRecCompletedEventArgs> SaveInvalidBenfecRecCompleted {
            add {
                // The field is read once before the loop. Every retry then works from the value
                // CompareExchange returned, so no second plain read is needed inside the loop.
                System.EventHandler<SaveInvalidBenfecRecCompletedEventArgs> inValue = this.aeab;
                System.EventHandler<SaveInvalidBenfecRecCompletedEventArgs> resVal4;
                do {
                    resVal4 = inValue;
                    // Delegate.Combine never alters its arguments and always builds a new chain.
                    // Any thread already invoking the old chain keeps a complete, consistent list.
                    // Combining with a null value returns the snapshot unchanged, so adding null
                    // has no effect. Adding the same handler twice puts it in the chain twice, and
                    // it runs twice per completion.
                    System.EventHandler<SaveInvalidBenfecRecCompletedEventArgs> combined = (System.EventHandler<SaveInvalidBenfecRecCompletedEventArgs>)System.Delegate.Combine(resVal4, value);
                    // CompareExchange writes combined only if the field still holds the snapshot
                    // in resVal4. It always returns the value it found, so a different return
                    // value means another thread got in first and the loop must run again.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeab, combined, resVal4);
                }
                while (!object.ReferenceEquals(resVal4, inValue));
            }
            remove {
                // The remove path mirrors add, with Delegate.Remove in place of Combine. It has
                // the same single read before the loop and the same reference check after it.
                System.EventHandler<SaveInvalidBenfecRecCompletedEventArgs> inValue = this.aeab;
                System.EventHandler<SaveInvalidBenfecRecCompletedEventArgs> resVal5;
                do {
                    resVal5 = inValue;
                    // Delegate.Remove takes out only the last occurrence of value. A handler added
                    // twice needs two removals. If value is not in the chain, or is null, the
                    // snapshot comes back unchanged; the swap then stores the same reference and
                    // the loop ends on the first pass.
                    System.EventHandler<SaveInvalidBenfecRecCompletedEventArgs> reduced = (System.EventHandler<SaveInvalidBenfecRecCompletedEventArgs>)System.Delegate.Remove(resVal5, value);
                    // When the last handler is removed, Remove yields null, and null is stored
                    // back into the field. Whatever raises this event must allow for a null field.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeab, reduced, resVal5);
                }
                while (!object.ReferenceEquals(resVal5, inValue));
            }
        }

        /// <summary>
        /// This event uses the same lock-free add and remove pattern as
        /// SaveInvalidBenfecRecCompleted. Only the event-args type and the backing field differ.
        /// </summary>
        public event System.EventHandler<CheckClientCodeCompletedEventArgs> CheckClientCodeCompleted {
            add {
                System.EventHandler<CheckClientCodeCompletedEventArgs> inValue = this.aeac;
                System.EventHandler<CheckClientCodeCompletedEventArgs> resVal6;
                do {
                    resVal6 = inValue;
                    System.EventHandler<CheckClientCodeCompletedEventArgs> combined = (System.EventHandler<CheckClientCodeCompletedEventArgs>)System.Delegate.Combine(resVal6, value);
                    // The swap succeeds only while the field still holds resVal6. Otherwise
                    // inValue takes the newer chain and the loop combines again on top of it.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeac, combined, resVal6);
                }
                while (!object.ReferenceEquals(resVal6, inValue));
            }
            remove {
                System.EventHandler<CheckClientCodeCompletedEventArgs> inValue = this.aeac;
                System.EventHandler<CheckClientCodeCompletedEventArgs> resVal7;
                do {
                    resVal7 = inValue;
                    System.EventHandler<CheckClientCodeCompletedEventArgs> reduced = (System.EventHandler<CheckClientCodeCompletedEventArgs>)System.Delegate.Remove(resVal7, value);
                    // If value is not subscribed, the field is left as it was. Removal is a no-op,
                    // not an error.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeac, reduced, resVal7);
                }
                while (!object.ReferenceEquals(resVal7, inValue));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap subscription scheme. Handlers are kept in the
        /// order they were added, and a completion invokes them in that order.
        /// </summary>
        public event System.EventHandler<GetCompDetailsCompletedEventArgs> GetCompDetailsCompleted {
            add {
                System.EventHandler<GetCompDetailsCompletedEventArgs> inValue = this.aead;
                System.EventHandler<GetCompDetailsCompletedEventArgs> resVal8;
                do {
                    resVal8 = inValue;
                    System.EventHandler<GetCompDetailsCompletedEventArgs> combined = (System.EventHandler<GetCompDetailsCompletedEventArgs>)System.Delegate.Combine(resVal8, value);
                    // A lost race only costs another Combine on the fresh snapshot. The loop ends
                    // once no other thread changes the field between the read and the swap.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aead, combined, resVal8);
                }
                while (!object.ReferenceEquals(resVal8, inValue));
            }
            remove {
                System.EventHandler<GetCompDetailsCompletedEventArgs> inValue = this.aead;
                System.EventHandler<GetCompDetailsCompletedEventArgs> resVal9;
                do {
                    resVal9 = inValue;
                    System.EventHandler<GetCompDetailsCompletedEventArgs> reduced = (System.EventHandler<GetCompDetailsCompletedEventArgs>)System.Delegate.Remove(resVal9, value);
                    // Removing the only handler leaves the field null, not an empty delegate.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aead, reduced, resVal9);
                }
                while (!object.ReferenceEquals(resVal9, inValue));
            }
        }

        /// <summary>
        /// This event uses the same lock-free pattern. The lower-case event name is part of the
        /// public member name, so renaming it breaks every subscriber.
        /// </summary>
        public event System.EventHandler<getUserDetailsCompletedEventArgs> getUserDetailsCompleted {
            add {
                System.EventHandler<getUserDetailsCompletedEventArgs> inValue = this.aeae;
                System.EventHandler<getUserDetailsCompletedEventArgs> resVal10;
                do {
                    resVal10 = inValue;
                    System.EventHandler<getUserDetailsCompletedEventArgs> combined = (System.EventHandler<getUserDetailsCompletedEventArgs>)System.Delegate.Combine(resVal10, value);
                    // The new chain is published in one atomic step, so a concurrent reader never
                    // sees a half-built list.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeae, combined, resVal10);
                }
                while (!object.ReferenceEquals(resVal10, inValue));
            }
            remove {
                System.EventHandler<getUserDetailsCompletedEventArgs> inValue = this.aeae;
                System.EventHandler<getUserDetailsCompletedEventArgs> resVal11;
                do {
                    resVal11 = inValue;
                    System.EventHandler<getUserDetailsCompletedEventArgs> reduced = (System.EventHandler<getUserDetailsCompletedEventArgs>)System.Delegate.Remove(resVal11, value);
                    // Remove matches by target and method. A lambda written again at the detach
                    // site is a new delegate with a different target and will not match the one
                    // that was added.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeae, reduced, resVal11);
                }
                while (!object.ReferenceEquals(resVal11, inValue));
            }
        }

        /// <summary>
        /// This event follows the same pattern: a private field swapped through CompareExchange on
        /// every add and remove.
        /// </summary>
        public event System.EventHandler<getRoleGridDetailsCompletedEventArgs> getRoleGridDetailsCompleted {
            add {
                System.EventHandler<getRoleGridDetailsCompletedEventArgs> inValue = this.aeaf;
                System.EventHandler<getRoleGridDetailsCompletedEventArgs> resVal12;
                do {
                    resVal12 = inValue;
                    System.EventHandler<getRoleGridDetailsCompletedEventArgs> combined = (System.EventHandler<getRoleGridDetailsCompletedEventArgs>)System.Delegate.Combine(resVal12, value);
                    // The reference check below decides whether this swap took effect. Do not
                    // replace it with an equality check.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeaf, combined, resVal12);
                }
                while (!object.ReferenceEquals(resVal12, inValue));
            }
            remove {
                System.EventHandler<getRoleGridDetailsCompletedEventArgs> inValue = this.aeaf;
                System.EventHandler<getRoleGridDetailsCompletedEventArgs> resVal13;
                do {
                    resVal13 = inValue;
                    System.EventHandler<getRoleGridDetailsCompletedEventArgs> reduced = (System.EventHandler<getRoleGridDetailsCompletedEventArgs>)System.Delegate.Remove(resVal13, value);
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeaf, reduced, resVal13);
                }
                while (!object.ReferenceEquals(resVal13, inValue));
            }
        }

        /// <summary>
        /// This event follows the same lock-free subscription pattern, with
        /// ExProcMenuLvlSecCompletedEventArgs as the payload type.
        /// </summary>
        public event System.EventHandler<ExProcMenuLvlSecCompletedEventArgs> ExProcMenuLvlSecCompleted {
            add {
                System.EventHandler<ExProcMenuLvlSecCompletedEventArgs> inValue = this.aeag;
                System.EventHandler<ExProcMenuLvlSecCompletedEventArgs> resVal14;
                do {
                    resVal14 = inValue;
                    System.EventHandler<ExProcMenuLvlSecCompletedEventArgs> combined = (System.EventHandler<ExProcMenuLvlSecCompletedEventArgs>)System.Delegate.Combine(resVal14, value);
                    // Retries are bounded only by contention. Each pass does one Combine and one
                    // CompareExchange, with no blocking.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeag, combined, resVal14);
                }
                while (!object.ReferenceEquals(resVal14, inValue));
            }
            remove {
                System.EventHandler<ExProcMenuLvlSecCompletedEventArgs> inValue = this.aeag;
                System.EventHandler<ExProcMenuLvlSecCompletedEventArgs> resVal15;
                do {
                    resVal15 = inValue;
                    System.EventHandler<ExProcMenuLvlSecCompletedEventArgs> reduced = (System.EventHandler<ExProcMenuLvlSecCompletedEventArgs>)System.Delegate.Remove(resVal15, value);
                    // Removing a handler that was never added stores back the same reference and
                    // leaves the chain unchanged.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeag, reduced, resVal15);
                }
                while (!object.ReferenceEquals(resVal15, inValue));
            }
        }

        /// <summary>
        /// This event follows the same pattern. Subscribing more than once without removing leads
        /// to repeated handler calls.
        /// </summary>
        public event System.EventHandler<UpdateInsertMenusCompletedEventArgs> UpdateInsertMenusCompleted {
            add {
                System.EventHandler<UpdateInsertMenusCompletedEventArgs> inValue = this.aeah;
                System.EventHandler<UpdateInsertMenusCompletedEventArgs> resVal16;
                do {
                    resVal16 = inValue;
                    System.EventHandler<UpdateInsertMenusCompletedEventArgs> combined = (System.EventHandler<UpdateInsertMenusCompletedEventArgs>)System.Delegate.Combine(resVal16, value);
                    // Atomic publish of the combined chain. The previous chain object is not
                    // modified.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeah, combined, resVal16);
                }
                while (!object.ReferenceEquals(resVal16, inValue));
            }
            remove {
                System.EventHandler<UpdateInsertMenusCompletedEventArgs> inValue = this.aeah;
                System.EventHandler<UpdateInsertMenusCompletedEventArgs> resVal17;
                do {
                    resVal17 = inValue;
                    System.EventHandler<UpdateInsertMenusCompletedEventArgs> reduced = (System.EventHandler<UpdateInsertMenusCompletedEventArgs>)System.Delegate.Remove(resVal17, value);
                    // Only the last matching entry is removed, so earlier duplicates stay
                    // subscribed.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeah, reduced, resVal17);
                }
                while (!object.ReferenceEquals(resVal17, inValue));
            }
        }

        /// <summary>
        /// This event follows the same lock-free pattern as the events above.
        /// </summary>
        public event System.EventHandler<getDPIDdetailsCompletedEventArgs> getDPIDdetailsCompleted {
            add {
                System.EventHandler<getDPIDdetailsCompletedEventArgs> inValue = this.aeai;
                System.EventHandler<getDPIDdetailsCompletedEventArgs> resVal18;
                do {
                    resVal18 = inValue;
                    System.EventHandler<getDPIDdetailsCompletedEventArgs> combined = (System.EventHandler<getDPIDdetailsCompletedEventArgs>)System.Delegate.Combine(resVal18, value);
                    // The loop repeats until the field still equals the snapshot at the moment of
                    // the swap.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeai, combined, resVal18);
                }
                while (!object.ReferenceEquals(resVal18, inValue));
            }
            remove {
                System.EventHandler<getDPIDdetailsCompletedEventArgs> inValue = this.aeai;
                System.EventHandler<getDPIDdetailsCompletedEventArgs> resVal19;
                do {
                    resVal19 = inValue;
                    System.EventHandler<getDPIDdetailsCompletedEventArgs> reduced = (System.EventHandler<getDPIDdetailsCompletedEventArgs>)System.Delegate.Remove(resVal19, value);
                    // Removal leaves null behind when the chain becomes empty.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeai, reduced, resVal19);
                }
                while (!object.ReferenceEquals(resVal19, inValue));
            }
        }

        /// <summary>
        /// This event follows the same compare-and-swap pattern, with PoaBenimpoCompletedEventArgs
        /// as the payload type.
        /// </summary>
        public event System.EventHandler<PoaBenimpoCompletedEventArgs> PoaBenimpoCompleted {
            add {
                System.EventHandler<PoaBenimpoCompletedEventArgs> inValue = this.aeaj;
                System.EventHandler<PoaBenimpoCompletedEventArgs> resVal20;
                do {
                    resVal20 = inValue;
                    System.EventHandler<PoaBenimpoCompletedEventArgs> combined = (System.EventHandler<PoaBenimpoCompletedEventArgs>)System.Delegate.Combine(resVal20, value);
                    // Adding null leaves the chain unchanged, and the loop still ends after one
                    // successful swap.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeaj, combined, resVal20);
                }
                while (!object.ReferenceEquals(resVal20, inValue));
            }
            remove {
                System.EventHandler<PoaBenimpoCompletedEventArgs> inValue = this.aeaj;
                System.EventHandler<PoaBenimpoCompletedEventArgs> resVal21;
                do {
                    resVal21 = inValue;
                    System.EventHandler<PoaBenimpoCompletedEventArgs> reduced = (System.EventHandler<PoaBenimpoCompletedEventArgs>)System.Delegate.Remove(resVal21, value);
                    // A concurrent add made during this removal is kept, because the retry
                    // recomputes from the newer chain.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeaj, reduced, resVal21);
                }
                while (!object.ReferenceEquals(resVal21, inValue));
            }
        }

        /// <summary>
        /// This event follows the same lock-free subscription pattern.
        /// </summary>
        public event System.EventHandler<getGroupDetailsCompletedEventArgs> getGroupDetailsCompleted {
            add {
                System.EventHandler<getGroupDetailsCompletedEventArgs> inValue = this.aeak;
                System.EventHandler<getGroupDetailsCompletedEventArgs> resVal22;
                do {
                    resVal22 = inValue;
                    System.EventHandler<getGroupDetailsCompletedEventArgs> combined = (System.EventHandler<getGroupDetailsCompletedEventArgs>)System.Delegate.Combine(resVal22, value);
                    // The swap is guarded by the snapshot in resVal22.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeak, combined, resVal22);
                }
                while (!object.ReferenceEquals(resVal22, inValue));
            }
            remove {
                System.EventHandler<getGroupDetailsCompletedEventArgs> inValue = this.aeak;
                System.EventHandler<getGroupDetailsCompletedEventArgs> resVal23;
                do {
                    resVal23 = inValue;
                    System.EventHandler<getGroupDetailsCompletedEventArgs> reduced = (System.EventHandler<getGroupDetailsCompletedEventArgs>)System.Delegate.Remove(resVal23, value);
                    // Removing an absent handler is a no-op.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeak, reduced, resVal23);
                }
                while (!object.ReferenceEquals(resVal23, inValue));
            }
        }

        /// <summary>
        /// This event follows the same pattern. Event accessors like these run on the subscribing
        /// thread, not on the thread that completes the call.
        /// </summary>
        public event System.EventHandler<getMenuRoleDetailsCompletedEventArgs> getMenuRoleDetailsCompleted {
            add {
                System.EventHandler<getMenuRoleDetailsCompletedEventArgs> inValue = this.aeal;
                System.EventHandler<getMenuRoleDetailsCompletedEventArgs> resVal24;
                do {
                    resVal24 = inValue;
                    System.EventHandler<getMenuRoleDetailsCompletedEventArgs> combined = (System.EventHandler<getMenuRoleDetailsCompletedEventArgs>)System.Delegate.Combine(resVal24, value);
                    // The combined chain is a new immutable object, published atomically.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeal, combined, resVal24);
                }
                while (!object.ReferenceEquals(resVal24, inValue));
            }
            remove {
                System.EventHandler<getMenuRoleDetailsCompletedEventArgs> inValue = this.aeal;
                System.EventHandler<getMenuRoleDetailsCompletedEventArgs> resVal25;
                do {
                    resVal25 = inValue;
                    System.EventHandler<getMenuRoleDetailsCompletedEventArgs> reduced = (System.EventHandler<getMenuRoleDetailsCompletedEventArgs>)System.Delegate.Remove(resVal25, value);
                    // A null field after removal means no subscribers remain.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeal, reduced, resVal25);
                }
                while (!object.ReferenceEquals(resVal25, inValue));
            }
        }

        /// <summary>
        /// This event follows the same lock-free subscription pattern for group insert and update
        /// completion.
        /// </summary>
        public event System.EventHandler<UpdateInsertGroupCompletedEventArgs> UpdateInsertGroupCompleted {
            add {
                System.EventHandler<UpdateInsertGroupCompletedEventArgs> inValue = this.aeam;
                System.EventHandler<UpdateInsertGroupCompletedEventArgs> resVal26;
                do {
                    resVal26 = inValue;
                    System.EventHandler<UpdateInsertGroupCompletedEventArgs> combined = (System.EventHandler<UpdateInsertGroupCompletedEventArgs>)System.Delegate.Combine(resVal26, value);
                    // A failed swap hands back the current chain, and the loop builds on that.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeam, combined, resVal26);
                }
                while (!object.ReferenceEquals(resVal26, inValue));
            }
            remove {
                System.EventHandler<UpdateInsertGroupCompletedEventArgs> inValue = this.aeam;
                System.EventHandler<UpdateInsertGroupCompletedEventArgs> resVal27;
                do {
                    resVal27 = inValue;
                    System.EventHandler<UpdateInsertGroupCompletedEventArgs> reduced = (System.EventHandler<UpdateInsertGroupCompletedEventArgs>)System.Delegate.Remove(resVal27, value);
                    // Only the last occurrence of value is removed.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeam, reduced, resVal27);
                }
                while (!object.ReferenceEquals(resVal27, inValue));
            }
        }

        /// <summary>
        /// This event follows the same compare-and-swap subscription scheme.
        /// </summary>
        public event System.EventHandler<getUserGroupRoleDetailsCompletedEventArgs> getUserGroupRoleDetailsCompleted {
            add {
                System.EventHandler<getUserGroupRoleDetailsCompletedEventArgs> inValue = this.aean;
                System.EventHandler<getUserGroupRoleDetailsCompletedEventArgs> resVal28;
                do {
                    resVal28 = inValue;
                    System.EventHandler<getUserGroupRoleDetailsCompletedEventArgs> combined = (System.EventHandler<getUserGroupRoleDetailsCompletedEventArgs>)System.Delegate.Combine(resVal28, value);
                    // The loop exits only when the snapshot and the returned value are the same
                    // reference.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aean, combined, resVal28);
                }
                while (!object.ReferenceEquals(resVal28, inValue));
            }
            remove {
                System.EventHandler<getUserGroupRoleDetailsCompletedEventArgs> inValue = this.aean;
                System.EventHandler<getUserGroupRoleDetailsCompletedEventArgs> resVal29;
                do {
                    resVal29 = inValue;
                    System.EventHandler<getUserGroupRoleDetailsCompletedEventArgs> reduced = (System.EventHandler<getUserGroupRoleDetailsCompletedEventArgs>)System.Delegate.Remove(resVal29, value);
                    // The field may become null here.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aean, reduced, resVal29);
                }
                while (!object.ReferenceEquals(resVal29, inValue));
            }
        }

        /// <summary>
        /// This event follows the same pattern for the user detail update completion.
        /// </summary>
        public event System.EventHandler<UserDetailsUpdateCompletedEventArgs> UserDetailsUpdateCompleted {
            add {
                System.EventHandler<UserDetailsUpdateCompletedEventArgs> inValue = this.aeao;
                System.EventHandler<UserDetailsUpdateCompletedEventArgs> resVal30;
                do {
                    resVal30 = inValue;
                    System.EventHandler<UserDetailsUpdateCompletedEventArgs> combined = (System.EventHandler<UserDetailsUpdateCompletedEventArgs>)System.Delegate.Combine(resVal30, value);
                    // Duplicate subscriptions accumulate and each one runs.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeao, combined, resVal30);
                }
                while (!object.ReferenceEquals(resVal30, inValue));
            }
            remove {
                System.EventHandler<UserDetailsUpdateCompletedEventArgs> inValue = this.aeao;
                System.EventHandler<UserDetailsUpdateCompletedEventArgs> resVal31;
                do {
                    resVal31 = inValue;
                    System.EventHandler<UserDetailsUpdateCompletedEventArgs> reduced = (System.EventHandler<UserDetailsUpdateCompletedEventArgs>)System.Delegate.Remove(resVal31, value);
                    // Detaching with an equal but separately created delegate works when target
                    // and method match.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeao, reduced, resVal31);
                }
                while (!object.ReferenceEquals(resVal31, inValue));
            }
        }

        /// <summary>
        /// This event follows the same lock-free pattern. The member name is spelled exactly as
        /// shown and must keep that spelling.
        /// </summary>
        public event System.EventHandler<getUserAprrovDetailsCompletedEventArgs> getUserAprrovDetailsCompleted {
            add {
                System.EventHandler<getUserAprrovDetailsCompletedEventArgs> inValue = this.aeap;
                System.EventHandler<getUserAprrovDetailsCompletedEventArgs> resVal32;
                do {
                    resVal32 = inValue;
                    System.EventHandler<getUserAprrovDetailsCompletedEventArgs> combined = (System.EventHandler<getUserAprrovDetailsCompletedEventArgs>)System.Delegate.Combine(resVal32, value);
                    // The atomic swap publishes the new chain.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeap, combined, resVal32);
                }
                while (!object.ReferenceEquals(resVal32, inValue));
            }
            remove {
                System.EventHandler<getUserAprrovDetailsCompletedEventArgs> inValue = this.aeap;
                System.EventHandler<getUserAprrovDetailsCompletedEventArgs> resVal33;
                do {
                    resVal33 = inValue;
                    System.EventHandler<getUserAprrovDetailsCompletedEventArgs> reduced = (System.EventHandler<getUserAprrovDetailsCompletedEventArgs>)System.Delegate.Remove(resVal33, value);
                    // The same no-op applies for unknown handlers.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeap, reduced, resVal33);
                }
                while (!object.ReferenceEquals(resVal33, inValue));
            }
        }

        /// <summary>
        /// This event follows the same pattern for the user approval update completion.
        /// </summary>
        public event System.EventHandler<UpdateUserApprovalCompletedEventArgs> UpdateUserApprovalCompleted {
            add {
                System.EventHandler<UpdateUserApprovalCompletedEventArgs> inValue = this.aeaq;
                System.EventHandler<UpdateUserApprovalCompletedEventArgs> resVal34;
                do {
                    resVal34 = inValue;
                    System.EventHandler<UpdateUserApprovalCompletedEventArgs> combined = (System.EventHandler<UpdateUserApprovalCompletedEventArgs>)System.Delegate.Combine(resVal34, value);
                    // Contention only triggers a recompute, never a lost handler.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeaq, combined, resVal34);
                }
                while (!object.ReferenceEquals(resVal34, inValue));
            }
            remove {
                System.EventHandler<UpdateUserApprovalCompletedEventArgs> inValue = this.aeaq;
                System.EventHandler<UpdateUserApprovalCompletedEventArgs> resVal35;
                do {
                    resVal35 = inValue;
                    System.EventHandler<UpdateUserApprovalCompletedEventArgs> reduced = (System.EventHandler<UpdateUserApprovalCompletedEventArgs>)System.Delegate.Remove(resVal35, value);
                    // Removing the final handler leaves null.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeaq, reduced, resVal35);
                }
                while (!object.ReferenceEquals(resVal35, inValue));
            }
        }

        /// <summary>
        /// This event follows the same compare-and-swap scheme for group approval detail
        /// completion.
        /// </summary>
        public event System.EventHandler<getGroupApprovDetailsCompletedEventArgs> getGroupApprovDetailsCompleted {
            add {
                System.EventHandler<getGroupApprovDetailsCompletedEventArgs> inValue = this.aear;
                System.EventHandler<getGroupApprovDetailsCompletedEventArgs> resVal36;
                do {
                    resVal36 = inValue;
                    System.EventHandler<getGroupApprovDetailsCompletedEventArgs> combined = (System.EventHandler<getGroupApprovDetailsCompletedEventArgs>)System.Delegate.Combine(resVal36, value);
                    // The swap succeeds only against an unchanged field.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aear, combined, resVal36);
                }
                while (!object.ReferenceEquals(resVal36, inValue));
            }
            remove {
                System.EventHandler<getGroupApprovDetailsCompletedEventArgs> inValue = this.aear;
                System.EventHandler<getGroupApprovDetailsCompletedEventArgs> resVal37;
                do {
                    resVal37 = inValue;
                    System.EventHandler<getGroupApprovDetailsCompletedEventArgs> reduced = (System.EventHandler<getGroupApprovDetailsCompletedEventArgs>)System.Delegate.Remove(resVal37, value);
                    // Only the last matching entry goes.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aear, reduced, resVal37);
                }
                while (!object.ReferenceEquals(resVal37, inValue));
            }
        }

        /// <summary>
        /// This event follows the same lock-free pattern.
        /// </summary>
        public event System.EventHandler<GetSearchClientforUccCompletedEventArgs> GetSearchClientforUccCompleted {
            add {
                System.EventHandler<GetSearchClientforUccCompletedEventArgs> inValue = this.aeas;
                System.EventHandler<GetSearchClientforUccCompletedEventArgs> resVal38;
                do {
                    resVal38 = inValue;
                    System.EventHandler<GetSearchClientforUccCompletedEventArgs> combined = (System.EventHandler<GetSearchClientforUccCompletedEventArgs>)System.Delegate.Combine(resVal38, value);
                    // The retry starts from the chain another thread just published.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeas, combined, resVal38);
                }
                while (!object.ReferenceEquals(resVal38, inValue));
            }
            remove {
                System.EventHandler<GetSearchClientforUccCompletedEventArgs> inValue = this.aeas;
                System.EventHandler<GetSearchClientforUccCompletedEventArgs> resVal39;
                do {
                    resVal39 = inValue;
                    System.EventHandler<GetSearchClientforUccCompletedEventArgs> reduced = (System.EventHandler<GetSearchClientforUccCompletedEventArgs>)System.Delegate.Remove(resVal39, value);
                    // Removing a handler that is not subscribed leaves the field untouched.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeas, reduced, resVal39);
                }
                while (!object.ReferenceEquals(resVal39, inValue));
            }
        }

        /// <summary>
        /// This event follows the same pattern.
        /// </summary>
        public event System.EventHandler<GetfirmDetCompletedEventArgs> GetfirmDetCompleted {
            add {
                System.EventHandler<GetfirmDetCompletedEventArgs> inValue = this.aeat;
                System.EventHandler<GetfirmDetCompletedEventArgs> resVal40;
                do {
                    resVal40 = inValue;
                    System.EventHandler<GetfirmDetCompletedEventArgs> combined = (System.EventHandler<GetfirmDetCompletedEventArgs>)System.Delegate.Combine(resVal40, value);
                    // The published chain is immutable, so readers need no lock.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeat, combined, resVal40);
                }
                while (!object.ReferenceEquals(resVal40, inValue));
            }
            remove {
                System.EventHandler<GetfirmDetCompletedEventArgs> inValue = this.aeat;
                System.EventHandler<GetfirmDetCompletedEventArgs> resVal41;
                do {
                    resVal41 = inValue;
                    System.EventHandler<GetfirmDetCompletedEventArgs> reduced = (System.EventHandler<GetfirmDetCompletedEventArgs>)System.Delegate.Remove(resVal41, value);
                    // Null remains once all handlers are gone.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeat, reduced, resVal41);
                }
                while (!object.ReferenceEquals(resVal41, inValue));
            }
        }

        /// <summary>
        /// This event follows the same lock-free subscription pattern.
        /// </summary>
        public event System.EventHandler<GetBranchCompletedEventArgs> GetBranchCompleted {
            add {
                System.EventHandler<GetBranchCompletedEventArgs> inValue = this.aeau;
                System.EventHandler<GetBranchCompletedEventArgs> resVal42;
                do {
                    resVal42 = inValue;
                    System.EventHandler<GetBranchCompletedEventArgs> combined = (System.EventHandler<GetBranchCompletedEventArgs>)System.Delegate.Combine(resVal42, value);
                    // The swap is guarded by reference comparison below.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeau, combined, resVal42);
                }
                while (!object.ReferenceEquals(resVal42, inValue));
            }
            remove {
                System.EventHandler<GetBranchCompletedEventArgs> inValue = this.aeau;
                System.EventHandler<GetBranchCompletedEventArgs> resVal43;
                do {
                    resVal43 = inValue;
                    System.EventHandler<GetBranchCompletedEventArgs> reduced = (System.EventHandler<GetBranchCompletedEventArgs>)System.Delegate.Remove(resVal43, value);
                    // Duplicates need one removal each.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeau, reduced, resVal43);
                }
                while (!object.ReferenceEquals(resVal43, inValue));
            }
        }

        /// <summary>
        /// This event follows the same pattern.
        /// </summary>
        public event System.EventHandler<GetExchforUCCCompletedEventArgs> GetExchforUCCCompleted {
            add {
                System.EventHandler<GetExchforUCCCompletedEventArgs> inValue = this.aeav;
                System.EventHandler<GetExchforUCCCompletedEventArgs> resVal44;
                do {
                    resVal44 = inValue;
                    System.EventHandler<GetExchforUCCCompletedEventArgs> combined = (System.EventHandler<GetExchforUCCCompletedEventArgs>)System.Delegate.Combine(resVal44, value);
                    // Combining with null returns the snapshot.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeav, combined, resVal44);
                }
                while (!object.ReferenceEquals(resVal44, inValue));
            }
            remove {
                System.EventHandler<GetExchforUCCCompletedEventArgs> inValue = this.aeav;
                System.EventHandler<GetExchforUCCCompletedEventArgs> resVal45;
                do {
                    resVal45 = inValue;
                    System.EventHandler<GetExchforUCCCompletedEventArgs> reduced = (System.EventHandler<GetExchforUCCCompletedEventArgs>)System.Delegate.Remove(resVal45, value);
                    // A removal retry keeps handlers added concurrently.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeav, reduced, resVal45);
                }
                while (!object.ReferenceEquals(resVal45, inValue));
            }
        }

        /// <summary>
        /// This event follows the same pattern. The member name is spelled exactly as shown and
        /// must keep that spelling.
        /// </summary>
        public event System.EventHandler<UpdateUccresponceCompletedEventArgs> UpdateUccresponceCompleted {
            add {
                System.EventHandler<UpdateUccresponceCompletedEventArgs> inValue = this.aeaw;
                System.EventHandler<UpdateUccresponceCompletedEventArgs> resVal46;
                do {
                    resVal46 = inValue;
                    System.EventHandler<UpdateUccresponceCompletedEventArgs> combined = (System.EventHandler<UpdateUccresponceCompletedEventArgs>)System.Delegate.Combine(resVal46, value);
                    // The combined chain is published atomically.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeaw, combined, resVal46);
                }
                while (!object.ReferenceEquals(resVal46, inValue));
            }
            remove {
                System.EventHandler<UpdateUccresponceCompletedEventArgs> inValue = this.aeaw;
                System.EventHandler<UpdateUccresponceCompletedEventArgs> resVal47;
                do {
                    resVal47 = inValue;
                    System.EventHandler<UpdateUccresponceCompletedEventArgs> reduced = (System.EventHandler<UpdateUccresponceCompletedEventArgs>)System.Delegate.Remove(resVal47, value);
                    // Removing an absent handler is a no-op.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeaw, reduced, resVal47);
                }
                while (!object.ReferenceEquals(resVal47, inValue));
            }
        }

        /// <summary>
        /// This is the last event with the same compare-and-swap scheme.
        /// </summary>
        public event System.EventHandler<getUccClientCompletedEventArgs> getUccClientCompleted {
            add {
                System.EventHandler<getUccClientCompletedEventArgs> inValue = this.aeax;
                System.EventHandler<getUccClientCompletedEventArgs> resVal48;
                do {
                    resVal48 = inValue;
                    System.EventHandler<getUccClientCompletedEventArgs> combined = (System.EventHandler<getUccClientCompletedEventArgs>)System.Delegate.Combine(resVal48, value);
                    // The swap only succeeds if the field still holds resVal48.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeax, combined, resVal48);
                }
                while (!object.ReferenceEquals(resVal48, inValue));
            }
            remove {
                System.EventHandler<getUccClientCompletedEventArgs> inValue = this.aeax;
                System.EventHandler<getUccClientCompletedEventArgs> resVal49;
                do {
                    resVal49 = inValue;
                    System.EventHandler<getUccClientCompletedEventArgs> reduced = (System.EventHandler<getUccClientCompletedEventArgs>)System.Delegate.Remove(resVal49, value);
                    // The field becomes null when the final handler is removed.
                    inValue = System.Threading.Interlocked.CompareExchange(ref this.aeax, reduced, resVal49);
                }
                while (!object.ReferenceEquals(resVal49, inValue));
            }
        }
    }
}
