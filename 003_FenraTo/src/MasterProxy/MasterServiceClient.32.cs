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

        /// <summary>
        /// Every *Async method below follows one shape. It copies its arguments and userState into
        /// a fresh state object, stores a back-reference to this client, and queues that object's
        /// worker method as a task. The call returns at once without waiting, and the task it
        /// starts is neither returned nor awaited here.
        /// </summary>
        public void CreateFirmAsync(Model.AppendInformationSC mAppendInformationSC, object userState = null) {
            // A new state object is created per call, so overlapping calls never share argument
            // fields. Reusing one instance would let a second call overwrite the first call's
            // arguments before its task reads them.
            MasterServiceClient.cty ctyInstance = new MasterServiceClient.cty();
            ctyInstance.mAppendInformationSC = mAppendInformationSC;
            ctyInstance.userState = userState;
            // The worker reaches the client only through this reference, so it must be set before
            // the task is started.
            ctyInstance.aowv = this;
            // Task.Factory.StartNew runs on TaskScheduler.Current. When it is called from inside
            // another task running on a custom scheduler, the work is queued there rather than on
            // the thread pool. Any exception thrown by the worker stays inside the discarded task.
            System.Threading.Tasks.Task.Factory.StartNew(ctyInstance.aoww);
        }

        /// <summary>
        /// This call takes no service arguments. Only userState and the client reference travel to
        /// the worker.
        /// </summary>
        public void GetFirmListAsync(object userState = null) {
            MasterServiceClient.cua cuaInstance = new MasterServiceClient.cua();
            cuaInstance.userState = userState;
            cuaInstance.aowz = this;
            System.Threading.Tasks.Task.Factory.StartNew(cuaInstance.aoxa);
        }

        /// <summary>
        /// mData is stored as a reference, so the worker sees any changes the caller makes to it
        /// before the task reads it.
        /// </summary>
        public void SaveFirmListAsync(Model.AppendInformationSC mData, object userState = null) {
            MasterServiceClient.cuc cucInstance = new MasterServiceClient.cuc();
            cucInstance.mData = mData;
            cucInstance.userState = userState;
            cucInstance.aoxd = this;
            System.Threading.Tasks.Task.Factory.StartNew(cucInstance.aoxe);
        }

        public void GetExchangeCodeAsync(string tcOptionType, object userState = null) {
            MasterServiceClient.cue cueInstance = new MasterServiceClient.cue();
            cueInstance.tcOptionType = tcOptionType;
            cueInstance.userState = userState;
            cueInstance.aoxh = this;
            System.Threading.Tasks.Task.Factory.StartNew(cueInstance.aoxi);
        }

        /// <summary>
        /// All nine arguments are stored on the state object before StartNew. Starting the task
        /// earlier could let the worker read fields that are still unset.
        /// </summary>
        public void getExchangeparameterchkmkrAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, string tcBackend, string tcDbfalias, string tcExchangecode, string tcOperation, string OptionCheck, object userState = null) {
            MasterServiceClient.cug cugInstance = new MasterServiceClient.cug();
            cugInstance.tnAngleselection = tnAngleselection;
            cugInstance.tnDatasessionid = tnDatasessionid;
            cugInstance.tcMainstring = tcMainstring;
            cugInstance.tcSubstring = tcSubstring;
            cugInstance.tcBackend = tcBackend;
            cugInstance.tcDbfalias = tcDbfalias;
            cugInstance.tcExchangecode = tcExchangecode;
            cugInstance.tcOperation = tcOperation;
            cugInstance.OptionCheck = OptionCheck;
            cugInstance.userState = userState;
            // The back-reference is assigned last among the fields, and StartNew is called only
            // after every field is filled.
            cugInstance.aoxl = this;
            System.Threading.Tasks.Task.Factory.StartNew(cugInstance.aoxm);
        }

        public void SetExchangeParameterAsync(Model.getExchangeParameterList vExchangeParameterList, object userState = null) {
            MasterServiceClient.cui cuiInstance = new MasterServiceClient.cui();
            cuiInstance.vExchangeParameterList = vExchangeParameterList;
            cuiInstance.userState = userState;
            cuiInstance.aoxp = this;
            System.Threading.Tasks.Task.Factory.StartNew(cuiInstance.aoxq);
        }

        public void GetExchangeParameterCodeAsync(string vCriteria, object userState = null) {
            MasterServiceClient.cuk cukInstance = new MasterServiceClient.cuk();
            cukInstance.vCriteria = vCriteria;
            cukInstance.userState = userState;
            cukInstance.aoxt = this;
            System.Threading.Tasks.Task.Factory.StartNew(cukInstance.aoxu);
        }

        public void GetExchangeParameterCkrMkrAsync(string vExchangecode, object userState = null) {
            MasterServiceClient.cum cumInstance = new MasterServiceClient.cum();
            cumInstance.vExchangecode = vExchangecode;
            cumInstance.userState = userState;
            cumInstance.aoxx = this;
            System.Threading.Tasks.Task.Factory.StartNew(cumInstance.aoxy);
        }

        /// <summary>
        /// The list is held by reference. If the caller adds or removes items after this call
        /// returns, the worker may see those changes.
        /// </summary>
        public void SetExchangeParameterCkrMkrAsync(System.Collections.Generic.List<Model.getExchangeParameterCheckerMaker> vExchangeParameterCkrMkrList, string vCnvrtFlds_02YN, string vCnvrtFlds_YN20, int naspuniqueid, object userState = null) {
            MasterServiceClient.cuo cuoInstance = new MasterServiceClient.cuo();
            cuoInstance.vExchangeParameterCkrMkrList = vExchangeParameterCkrMkrList;
            cuoInstance.vCnvrtFlds_02YN = vCnvrtFlds_02YN;
            cuoInstance.vCnvrtFlds_YN20 = vCnvrtFlds_YN20;
            cuoInstance.naspuniqueid = naspuniqueid;
            cuoInstance.userState = userState;
            cuoInstance.aoyb = this;
            System.Threading.Tasks.Task.Factory.StartNew(cuoInstance.aoyc);
        }

        /// <summary>
        /// The start and end dates are passed through as given, with no check here that the start
        /// is not after the end.
        /// </summary>
        public void GetFTBrokerageExportAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnProducttype, object userState = null) {
            MasterServiceClient.cuq cuqInstance = new MasterServiceClient.cuq();
            cuqInstance.tdStartdate = tdStartdate;
            cuqInstance.tdEnddate = tdEnddate;
            cuqInstance.tnProducttype = tnProducttype;
            cuqInstance.userState = userState;
            cuqInstance.aoyf = this;
            System.Threading.Tasks.Task.Factory.StartNew(cuqInstance.aoyg);
        }

        public void AuditBranchMasterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, int tnSelectioncriteria, object userState = null) {
            MasterServiceClient.cus cusInstance = new MasterServiceClient.cus();
            cusInstance.tdStartdate = tdStartdate;
            cusInstance.tdEnddate = tdEnddate;
            cusInstance.tcOperator = tcOperator;
            cusInstance.tnSelectioncriteria = tnSelectioncriteria;
            cusInstance.userState = userState;
            cusInstance.aoyj = this;
            System.Threading.Tasks.Task.Factory.StartNew(cusInstance.aoyk);
        }

        /// <summary>
        /// If tcOptionType is left out, the empty string is passed along as the option type.
        /// </summary>
        public void getProductMasterAsync(string tcOptionType = "", object userState = null) {
            MasterServiceClient.cuu cuuInstance = new MasterServiceClient.cuu();
            cuuInstance.tcOptionType = tcOptionType;
            cuuInstance.userState = userState;
            cuuInstance.aoyn = this;
            System.Threading.Tasks.Task.Factory.StartNew(cuuInstance.aoyo);
        }

        public void getExchangeDetailsAsync(object userState = null) {
            MasterServiceClient.cuw cuwInstance = new MasterServiceClient.cuw();
            cuwInstance.userState = userState;
            cuwInstance.aoyr = this;
            System.Threading.Tasks.Task.Factory.StartNew(cuwInstance.aoys);
        }

        /// <summary>
        /// If lcOptionName is left out, the empty string is passed along. ClientCode goes through
        /// without any null check.
        /// </summary>
        public void getClientDetialsAsync(string ClientCode, string lcOptionName = "", object userState = null) {
            MasterServiceClient.cuy cuyInstance = new MasterServiceClient.cuy();
            cuyInstance.ClientCode = ClientCode;
            cuyInstance.lcOptionName = lcOptionName;
            cuyInstance.userState = userState;
            cuyInstance.aoyv = this;
            System.Threading.Tasks.Task.Factory.StartNew(cuyInstance.aoyw);
        }

        /// <summary>
        /// The insert, update and delete calls each take the same TerminalEntity type, but each
        /// uses its own state class and worker method.
        /// </summary>
        public void InsertTerminalAsync(Model.TerminalEntity o, object userState = null) {
            MasterServiceClient.cva cvaInstance = new MasterServiceClient.cva();
            cvaInstance.o = o;
            cvaInstance.userState = userState;
            cvaInstance.aoyz = this;
            System.Threading.Tasks.Task.Factory.StartNew(cvaInstance.aoza);
        }

        public void UpdateTerminalAsync(Model.TerminalEntity o, object userState = null) {
            MasterServiceClient.cvc cvcInstance = new MasterServiceClient.cvc();
            cvcInstance.o = o;
            cvcInstance.userState = userState;
            cvcInstance.aozd = this;
            System.Threading.Tasks.Task.Factory.StartNew(cvcInstance.aoze);
        }

        public void DeleteTerminalAsync(Model.TerminalEntity o, object userState = null) {
            MasterServiceClient.cve cveInstance = new MasterServiceClient.cve();
            cveInstance.o = o;
            cveInstance.userState = userState;
            cveInstance.aozh = this;
            System.Threading.Tasks.Task.Factory.StartNew(cveInstance.aozi);
        }

        public void getClientNamesAsync(Model.TerminalEntity o, object userState = null) {
            MasterServiceClient.cvg cvgInstance = new MasterServiceClient.cvg();
            cvgInstance.o = o;
            cvgInstance.userState = userState;
            cvgInstance.aozl = this;
            System.Threading.Tasks.Task.Factory.StartNew(cvgInstance.aozm);
        }

        public void getTerminalAccCriteriaAsync(string strCondition, object userState = null) {
            MasterServiceClient.cvi cviInstance = new MasterServiceClient.cvi();
            cviInstance.strCondition = strCondition;
            cviInstance.userState = userState;
            cviInstance.aozp = this;
            System.Threading.Tasks.Task.Factory.StartNew(cviInstance.aozq);
        }

        /// <summary>
        /// A null vRecordnumber is passed through unchanged. Nothing here checks it against
        /// AllRecords.
        /// </summary>
        public void getTerminalDetailsAsync(System.Nullable<int> vRecordnumber, bool AllRecords, object userState = null) {
            MasterServiceClient.cvk cvkInstance = new MasterServiceClient.cvk();
            cvkInstance.vRecordnumber = vRecordnumber;
            cvkInstance.AllRecords = AllRecords;
            cvkInstance.userState = userState;
            cvkInstance.aozt = this;
            System.Threading.Tasks.Task.Factory.StartNew(cvkInstance.aozu);
        }

        public void getClientDataForSearchAsync(string strFilterCriteria, object userState = null) {
            MasterServiceClient.cvm cvmInstance = new MasterServiceClient.cvm();
            cvmInstance.strFilterCriteria = strFilterCriteria;
            cvmInstance.userState = userState;
            cvmInstance.aozx = this;
            System.Threading.Tasks.Task.Factory.StartNew(cvmInstance.aozy);
        }

        public void getWholeTerminalListAsync(object userState = null) {
            MasterServiceClient.cvo cvoInstance = new MasterServiceClient.cvo();
            cvoInstance.userState = userState;
            cvoInstance.apab = this;
            System.Threading.Tasks.Task.Factory.StartNew(cvoInstance.apac);
        }

        /// <summary>
        /// tnCopies is forwarded as given, so zero or negative values are not rejected at this
        /// point.
        /// </summary>
        public void getTerminalDosFileAsync(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string strExchange, object userState = null) {
            MasterServiceClient.cvq cvqInstance = new MasterServiceClient.cvq();
            cvqInstance.ctxtFilename = ctxtFilename;
            cvqInstance.p_OutputType = p_OutputType;
            cvqInstance.tnCopies = tnCopies;
            cvqInstance.telnoFen = telnoFen;
            cvqInstance.strExchange = strExchange;
            cvqInstance.userState = userState;
            cvqInstance.apaf = this;
            System.Threading.Tasks.Task.Factory.StartNew(cvqInstance.apag);
        }

        public void getClientsForDeletionAsync(object userState = null) {
            MasterServiceClient.cvs cvsInstance = new MasterServiceClient.cvs();
            cvsInstance.userState = userState;
            cvsInstance.apaj = this;
            System.Threading.Tasks.Task.Factory.StartNew(cvsInstance.apak);
        }

        /// <summary>
        /// RecordNum may be null. It is passed on together with AllRecords and tcCalledFor for the
        /// worker to interpret.
        /// </summary>
        public void getPledgeeMasterAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor, object userState = null) {
            MasterServiceClient.cvu cvuInstance = new MasterServiceClient.cvu();
            cvuInstance.RecordNum = RecordNum;
            cvuInstance.AllRecords = AllRecords;
            cvuInstance.tcCalledFor = tcCalledFor;
            cvuInstance.userState = userState;
            cvuInstance.apan = this;
            System.Threading.Tasks.Task.Factory.StartNew(cvuInstance.apao);
        }

        public void getPledgeeDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            MasterServiceClient.cvw cvwInstance = new MasterServiceClient.cvw();
            cvwInstance.tcOutputFileName = tcOutputFileName;
            cvwInstance.tnNoOfCopies = tnNoOfCopies;
            cvwInstance.tcCompnayName = tcCompnayName;
            cvwInstance.tcAction = tcAction;
            cvwInstance.userState = userState;
            cvwInstance.apar = this;
            System.Threading.Tasks.Task.Factory.StartNew(cvwInstance.apas);
        }
      /// <summary>
      /// The pledgee parameter object is forwarded by reference along with UserAction.
      /// </summary>
      public void GetPledgeeDetailsAsync(Model.SCGetPledgeeMaster vPledgeeParam, string UserAction, object userState = null) {
            MasterServiceClient.cvy cvyInstance = new MasterServiceClient.cvy();
            cvyInstance.vPledgeeParam = vPledgeeParam;
            cvyInstance.UserAction = UserAction;
            cvyInstance.userState = userState;
            cvyInstance.apav = this;
            System.Threading.Tasks.Task.Factory.StartNew(cvyInstance.apaw);
        }

        /// <summary>
        /// This has the same nullable record and all-records pairing as the pledgee and AML loads.
        /// </summary>
        public void GetDerivativeMVMMarginLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, string OptionName, string tcOptionType, object userState = null) {
            MasterServiceClient.cwa cwaInstance = new MasterServiceClient.cwa();
            cwaInstance.RecordNum = RecordNum;
            cwaInstance.AllRecords = AllRecords;
            cwaInstance.OptionName = OptionName;
            cwaInstance.tcOptionType = tcOptionType;
            cwaInstance.userState = userState;
            cwaInstance.apaz = this;
            System.Threading.Tasks.Task.Factory.StartNew(cwaInstance.apba);
        }

        /// <summary>
        /// All eleven values are copied onto the state object before the task starts. The doubles
        /// and dates are value types, so later changes to the caller's variables do not reach the
        /// worker.
        /// </summary>
        public void SetDerivativeMVMMarginOprAsync(string exchange, string securitycode, System.DateTime appdate, double margin, double AdditionalLong, double AdditionalShort, double SpecialLong, double SpecialShort, System.DateTime ExpiryDate, double ctxtASMmar, string OptionName, string UserAction, object userState = null) {
            MasterServiceClient.cwc cwcInstance = new MasterServiceClient.cwc();
            cwcInstance.exchange = exchange;
            cwcInstance.securitycode = securitycode;
            cwcInstance.appdate = appdate;
            cwcInstance.margin = margin;
            cwcInstance.AdditionalLong = AdditionalLong;
            cwcInstance.AdditionalShort = AdditionalShort;
            cwcInstance.SpecialLong = SpecialLong;
            cwcInstance.SpecialShort = SpecialShort;
            cwcInstance.ExpiryDate = ExpiryDate;
            cwcInstance.ctxtASMmar = ctxtASMmar;
            cwcInstance.OptionName = OptionName;
            cwcInstance.UserAction = UserAction;
            cwcInstance.userState = userState;
            cwcInstance.apbd = this;
            System.Threading.Tasks.Task.Factory.StartNew(cwcInstance.apbe);
        }

        public void getTelnoFenAsync(string SearchFilter, object userState = null) {
            MasterServiceClient.cwe cweInstance = new MasterServiceClient.cwe();
            cweInstance.SearchFilter = SearchFilter;
            cweInstance.userState = userState;
            cweInstance.apbh = this;
            System.Threading.Tasks.Task.Factory.StartNew(cweInstance.apbi);
        }

        /// <summary>
        /// This mirrors getPledgeeDosFileAsync field for field, but uses its own state class and
        /// worker.
        /// </summary>
        public void getMVMDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            MasterServiceClient.cwg cwgInstance = new MasterServiceClient.cwg();
            cwgInstance.tcOutputFileName = tcOutputFileName;
            cwgInstance.tnNoOfCopies = tnNoOfCopies;
            cwgInstance.tcCompnayName = tcCompnayName;
            cwgInstance.tcAction = tcAction;
            cwgInstance.userState = userState;
            cwgInstance.apbl = this;
            System.Threading.Tasks.Task.Factory.StartNew(cwgInstance.apbm);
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
