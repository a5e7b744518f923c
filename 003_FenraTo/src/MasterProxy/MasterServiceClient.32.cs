namespace FenraTo.MasterProxy {
    using System;

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {

        /// <summary>
        /// Each completion event uses a lock-free add and remove, so handlers can be attached or
        /// detached from any thread without taking a lock. The backing field acve only changes
        /// through Interlocked.CompareExchange, never by plain assignment in these accessors.
        /// </summary>
        public event System.EventHandler<getEkycMainDetailsCompletedEventArgs> getEkycMainDetailsCompleted
        {
            add {
                // expected is the delegate list this pass builds on. The swap below succeeds only
                // if the field still holds exactly this instance.
                System.EventHandler<getEkycMainDetailsCompletedEventArgs> expected;
                // This is a plain read of the field. If it is stale, the compare-exchange fails
                // and the loop retries with the value it hands back, so no extra barrier is needed
                // here.
                System.EventHandler<getEkycMainDetailsCompletedEventArgs> current = this.acve;
                do {
                    expected = current;
                    // Delegates are immutable, so Combine builds a new invocation list and leaves
                    // expected untouched. If value is null, Combine returns expected itself and
                    // the swap stores the same list again.
                    System.EventHandler<getEkycMainDetailsCompletedEventArgs> updated = ((System.EventHandler<getEkycMainDetailsCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    // CompareExchange writes updated only when acve still equals expected, and it
                    // always returns what the field held before the call. If another thread
                    // subscribed or unsubscribed in between, that newer list comes back here and
                    // drives the next pass. Writing the field directly would silently drop the
                    // other thread's handler.
                    current = System.Threading.Interlocked.CompareExchange(ref this.acve, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            // Removal follows the same retry pattern as add, so a concurrent add is never lost
            // while a handler is being taken out.
            remove {
                System.EventHandler<getEkycMainDetailsCompletedEventArgs> expected;
                System.EventHandler<getEkycMainDetailsCompletedEventArgs> current = this.acve;
                do {
                    expected = current;
                    // Delegate.Remove takes out the last matching occurrence of value. If value
                    // was never subscribed, it returns expected unchanged. Removing the only
                    // handler yields null, so the field returns to its empty state.
                    System.EventHandler<getEkycMainDetailsCompletedEventArgs> updated = ((System.EventHandler<getEkycMainDetailsCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    // The loop ends only once the field was seen to hold expected at the moment of
                    // the swap. That means the removal was applied to the current list, not to an
                    // outdated copy.
                    current = System.Threading.Interlocked.CompareExchange(ref this.acve, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap accessors as getEkycMainDetailsCompleted, with
        /// acvf as its backing field.
        /// </summary>
        public event System.EventHandler<getEkycDocDetailsCompletedEventArgs> getEkycDocDetailsCompleted
        {
            add {
                System.EventHandler<getEkycDocDetailsCompletedEventArgs> expected;
                System.EventHandler<getEkycDocDetailsCompletedEventArgs> current = this.acvf;
                do {
                    expected = current;
                    System.EventHandler<getEkycDocDetailsCompletedEventArgs> updated = ((System.EventHandler<getEkycDocDetailsCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvf, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<getEkycDocDetailsCompletedEventArgs> expected;
                System.EventHandler<getEkycDocDetailsCompletedEventArgs> current = this.acvf;
                do {
                    expected = current;
                    System.EventHandler<getEkycDocDetailsCompletedEventArgs> updated = ((System.EventHandler<getEkycDocDetailsCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvf, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap accessors, with acvg as its backing field.
        /// </summary>
        public event System.EventHandler<getEkycpdfDocDetailsCompletedEventArgs> getEkycpdfDocDetailsCompleted
        {
            add {
                System.EventHandler<getEkycpdfDocDetailsCompletedEventArgs> expected;
                System.EventHandler<getEkycpdfDocDetailsCompletedEventArgs> current = this.acvg;
                do {
                    expected = current;
                    System.EventHandler<getEkycpdfDocDetailsCompletedEventArgs> updated = ((System.EventHandler<getEkycpdfDocDetailsCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvg, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<getEkycpdfDocDetailsCompletedEventArgs> expected;
                System.EventHandler<getEkycpdfDocDetailsCompletedEventArgs> current = this.acvg;
                do {
                    expected = current;
                    System.EventHandler<getEkycpdfDocDetailsCompletedEventArgs> updated = ((System.EventHandler<getEkycpdfDocDetailsCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvg, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap accessors, with acvh as its backing field.
        /// </summary>
        public event System.EventHandler<getMobileEmailDetailsCompletedEventArgs> getMobileEmailDetailsCompleted
        {
            add {
                System.EventHandler<getMobileEmailDetailsCompletedEventArgs> expected;
                System.EventHandler<getMobileEmailDetailsCompletedEventArgs> current = this.acvh;
                do {
                    expected = current;
                    System.EventHandler<getMobileEmailDetailsCompletedEventArgs> updated = ((System.EventHandler<getMobileEmailDetailsCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvh, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<getMobileEmailDetailsCompletedEventArgs> expected;
                System.EventHandler<getMobileEmailDetailsCompletedEventArgs> current = this.acvh;
                do {
                    expected = current;
                    System.EventHandler<getMobileEmailDetailsCompletedEventArgs> updated = ((System.EventHandler<getMobileEmailDetailsCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvh, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap accessors, with acvi as its backing field.
        /// </summary>
        public event System.EventHandler<getEkycAddressDetailsCompletedEventArgs> getEkycAddressDetailsCompleted
        {
            add {
                System.EventHandler<getEkycAddressDetailsCompletedEventArgs> expected;
                System.EventHandler<getEkycAddressDetailsCompletedEventArgs> current = this.acvi;
                do {
                    expected = current;
                    System.EventHandler<getEkycAddressDetailsCompletedEventArgs> updated = ((System.EventHandler<getEkycAddressDetailsCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvi, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<getEkycAddressDetailsCompletedEventArgs> expected;
                System.EventHandler<getEkycAddressDetailsCompletedEventArgs> current = this.acvi;
                do {
                    expected = current;
                    System.EventHandler<getEkycAddressDetailsCompletedEventArgs> updated = ((System.EventHandler<getEkycAddressDetailsCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvi, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap accessors, with acvj as its backing field.
        /// </summary>
        public event System.EventHandler<getEkycBankandDematDetailsCompletedEventArgs> getEkycBankandDematDetailsCompleted
        {
            add {
                System.EventHandler<getEkycBankandDematDetailsCompletedEventArgs> expected;
                System.EventHandler<getEkycBankandDematDetailsCompletedEventArgs> current = this.acvj;
                do {
                    expected = current;
                    System.EventHandler<getEkycBankandDematDetailsCompletedEventArgs> updated = ((System.EventHandler<getEkycBankandDematDetailsCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvj, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<getEkycBankandDematDetailsCompletedEventArgs> expected;
                System.EventHandler<getEkycBankandDematDetailsCompletedEventArgs> current = this.acvj;
                do {
                    expected = current;
                    System.EventHandler<getEkycBankandDematDetailsCompletedEventArgs> updated = ((System.EventHandler<getEkycBankandDematDetailsCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvj, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap accessors, with acvk as its backing field.
        /// </summary>
        public event System.EventHandler<SaveREkycDetailsCompletedEventArgs> SaveREkycDetailsCompleted
        {
            add {
                System.EventHandler<SaveREkycDetailsCompletedEventArgs> expected;
                System.EventHandler<SaveREkycDetailsCompletedEventArgs> current = this.acvk;
                do {
                    expected = current;
                    System.EventHandler<SaveREkycDetailsCompletedEventArgs> updated = ((System.EventHandler<SaveREkycDetailsCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvk, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<SaveREkycDetailsCompletedEventArgs> expected;
                System.EventHandler<SaveREkycDetailsCompletedEventArgs> current = this.acvk;
                do {
                    expected = current;
                    System.EventHandler<SaveREkycDetailsCompletedEventArgs> updated = ((System.EventHandler<SaveREkycDetailsCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvk, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap accessors, with acvl as its backing field.
        /// </summary>
        public event System.EventHandler<GetEkychelperfileCompletedEventArgs> GetEkychelperfileCompleted
        {
            add {
                System.EventHandler<GetEkychelperfileCompletedEventArgs> expected;
                System.EventHandler<GetEkychelperfileCompletedEventArgs> current = this.acvl;
                do {
                    expected = current;
                    System.EventHandler<GetEkychelperfileCompletedEventArgs> updated = ((System.EventHandler<GetEkychelperfileCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvl, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<GetEkychelperfileCompletedEventArgs> expected;
                System.EventHandler<GetEkychelperfileCompletedEventArgs> current = this.acvl;
                do {
                    expected = current;
                    System.EventHandler<GetEkychelperfileCompletedEventArgs> updated = ((System.EventHandler<GetEkychelperfileCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvl, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap accessors, with acvm as its backing field.
        /// </summary>
        public event System.EventHandler<saveEkychelperfiledetailsCompletedEventArgs> saveEkychelperfiledetailsCompleted
        {
            add {
                System.EventHandler<saveEkychelperfiledetailsCompletedEventArgs> expected;
                System.EventHandler<saveEkychelperfiledetailsCompletedEventArgs> current = this.acvm;
                do {
                    expected = current;
                    System.EventHandler<saveEkychelperfiledetailsCompletedEventArgs> updated = ((System.EventHandler<saveEkychelperfiledetailsCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvm, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<saveEkychelperfiledetailsCompletedEventArgs> expected;
                System.EventHandler<saveEkychelperfiledetailsCompletedEventArgs> current = this.acvm;
                do {
                    expected = current;
                    System.EventHandler<saveEkychelperfiledetailsCompletedEventArgs> updated = ((System.EventHandler<saveEkychelperfiledetailsCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvm, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap accessors, with acvn as its backing field.
        /// </summary>
        public event System.EventHandler<CheckVolBrokCodeCompletedEventArgs> CheckVolBrokCodeCompleted {
            add {
                System.EventHandler<CheckVolBrokCodeCompletedEventArgs> expected;
                System.EventHandler<CheckVolBrokCodeCompletedEventArgs> current = this.acvn;
                do {
                    expected = current;
                    System.EventHandler<CheckVolBrokCodeCompletedEventArgs> updated = ((System.EventHandler<CheckVolBrokCodeCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvn, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<CheckVolBrokCodeCompletedEventArgs> expected;
                System.EventHandler<CheckVolBrokCodeCompletedEventArgs> current = this.acvn;
                do {
                    expected = current;
                    System.EventHandler<CheckVolBrokCodeCompletedEventArgs> updated = ((System.EventHandler<CheckVolBrokCodeCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvn, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap accessors, with acvo as its backing field.
        /// </summary>
        public event System.EventHandler<getPoatoNonPoaCompletedEventArgs> getPoatoNonPoaCompleted
        {
            add {
                System.EventHandler<getPoatoNonPoaCompletedEventArgs> expected;
                System.EventHandler<getPoatoNonPoaCompletedEventArgs> current = this.acvo;
                do {
                    expected = current;
                    System.EventHandler<getPoatoNonPoaCompletedEventArgs> updated = ((System.EventHandler<getPoatoNonPoaCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvo, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<getPoatoNonPoaCompletedEventArgs> expected;
                System.EventHandler<getPoatoNonPoaCompletedEventArgs> current = this.acvo;
                do {
                    expected = current;
                    System.EventHandler<getPoatoNonPoaCompletedEventArgs> updated = ((System.EventHandler<getPoatoNonPoaCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvo, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        /// <summary>
        /// This event uses the same compare-and-swap accessors, with acvp as its backing field.
        /// </summary>
        public event System.EventHandler<getBulkBankandDpDetailsCompletedEventArgs> getBulkBankandDpDetailsCompleted {
            add {
                System.EventHandler<getBulkBankandDpDetailsCompletedEventArgs> expected;
                System.EventHandler<getBulkBankandDpDetailsCompletedEventArgs> current = this.acvp;
                do {
                    expected = current;
                    System.EventHandler<getBulkBankandDpDetailsCompletedEventArgs> updated = ((System.EventHandler<getBulkBankandDpDetailsCompletedEventArgs>)
                        (System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvp, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<getBulkBankandDpDetailsCompletedEventArgs> expected;
                System.EventHandler<getBulkBankandDpDetailsCompletedEventArgs> current = this.acvp;
                do {
                    expected = current;
                    System.EventHandler<getBulkBankandDpDetailsCompletedEventArgs> updated = ((System.EventHandler<getBulkBankandDpDetailsCompletedEventArgs>)
                        (System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.acvp, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }

        public void Abort() {
        }

        public void getSecurityNameAsync(string SecurityCode, object userState = null) {
            MasterServiceClient.cwi cwiInstance = new MasterServiceClient.cwi();
            cwiInstance.SecurityCode = SecurityCode;
            cwiInstance.userState = userState;
            cwiInstance.apbp = this;
            System.Threading.Tasks.Task.Factory.StartNew(cwiInstance.apbq);
        }

        /// <summary>
        /// This uses the same nullable RecordNum, AllRecords and tcCalledFor triple as
        /// getPledgeeMasterAsync.
        /// </summary>
        public void GetAMLLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor, object userState = null) {
            MasterServiceClient.cwk cwkInstance = new MasterServiceClient.cwk();
            cwkInstance.RecordNum = RecordNum;
            cwkInstance.AllRecords = AllRecords;
            cwkInstance.tcCalledFor = tcCalledFor;
            cwkInstance.userState = userState;
            cwkInstance.apbt = this;
            System.Threading.Tasks.Task.Factory.StartNew(cwkInstance.apbu);
        }
    }
}
