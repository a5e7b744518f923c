/*
 * Runs each master-data lookup for a client on a background task and hands the outcome back to the
 * WPF UI thread as a completed event. Each public XAsync method creates its worker delegate on
 * first use, then gives its call values to InvokeAsync, which appends a user state and starts a
 * pool task. The worker picks its data source from TwoTier: in-process BLL objects built with
 * CurrentUserObj, or a MasterService client obtained from ServiceFactory. Exceptions are caught,
 * not rethrown. The result or the error is packed into event args and raised through the
 * application dispatcher.
 */
namespace FenraTo.MasterProxy {
	public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        // Each XAsync below runs its On<op>(object[] args) on a worker thread through InvokeAsync: args holds the
        // call's values followed by the user state. On<op> raises the completed event itself on the dispatcher.
        private delegate void BeginOperationDelegate(object[] args);

        /// <summary>
        /// Each operation has one delegate field, which its XAsync method creates on first use and
        /// reuses afterwards. The paired SendOrPostCallback field is what InvokeAsync receives as
        /// the completion callback, and InvokeAsync skips it when it is null.
        /// </summary>
        private BeginOperationDelegate onBegingetFirstHolder;
        private System.Threading.SendOrPostCallback onBegingetFirstHolderCompleted;
        private BeginOperationDelegate onBegingetSecondHolder;
        private System.Threading.SendOrPostCallback onBegingetSecondHolderCompleted;
        private BeginOperationDelegate onBegingetThirdHolder;
        private System.Threading.SendOrPostCallback onBegingetThirdHolderCompleted;
        private BeginOperationDelegate onBegingetAdditionalInform;
        private System.Threading.SendOrPostCallback onBegingetAdditionalInformCompleted;
        private BeginOperationDelegate onBegingetKRALookup;
        private System.Threading.SendOrPostCallback onBegingetKRALookupCompleted;
        private BeginOperationDelegate onBegingetAddnlGridLookup;
        private System.Threading.SendOrPostCallback onBegingetAddnlGridLookupCompleted;
        private BeginOperationDelegate onBegingetjallaLorI;
        private System.Threading.SendOrPostCallback onBegingetjallaLorICompleted;
        private BeginOperationDelegate onBegingetjallaLorII;
        private System.Threading.SendOrPostCallback onBegingetjallaLorIICompleted;
        private BeginOperationDelegate onBegingetjallaLorIII;
        private System.Threading.SendOrPostCallback onBegingetjallaLorIIICompleted;
        private BeginOperationDelegate onBegingetBrokerage;
        private System.Threading.SendOrPostCallback onBegingetBrokerageCompleted;
        private BeginOperationDelegate onBegingetUserDefineDetailII;
        private System.Threading.SendOrPostCallback onBegingetUserDefineDetailIICompleted;
        private BeginOperationDelegate onBegingetUserDefine;
        private System.Threading.SendOrPostCallback onBegingetUserDefineCompleted;
        private BeginOperationDelegate onBegingetSmsInfo;
        private System.Threading.SendOrPostCallback onBegingetSmsInfoCompleted;
        private BeginOperationDelegate onBegingetClientStatus;
        private System.Threading.SendOrPostCallback onBegingetClientStatusCompleted;
        private BeginOperationDelegate onBegingetBasicDataIV;
        private System.Threading.SendOrPostCallback onBegingetBasicDataIVCompleted;
        private BeginOperationDelegate onBegingetJointHolder;
        private System.Threading.SendOrPostCallback onBegingetJointHolderCompleted;
        private BeginOperationDelegate onBegingetUccMastDetails;
        private System.Threading.SendOrPostCallback onBegingetUccMastDetailsCompleted;
        private BeginOperationDelegate onBegingetGenOptI;
        private System.Threading.SendOrPostCallback onBegingetGenOptICompleted;
        private BeginOperationDelegate onBegingetGenOptII;
        private System.Threading.SendOrPostCallback onBegingetGenOptIICompleted;
        private BeginOperationDelegate onBegingetGenOptIII;
        private System.Threading.SendOrPostCallback onBegingetGenOptIIICompleted;
        private BeginOperationDelegate onBegingetGenOptIV;
        private System.Threading.SendOrPostCallback onBegingetGenOptIVCompleted;
        private BeginOperationDelegate onBegingetGenOptV;
        private System.Threading.SendOrPostCallback onBegingetGenOptVCompleted;
        private BeginOperationDelegate onBegingetGenOptVI;
        private System.Threading.SendOrPostCallback onBegingetGenOptVICompleted;

        /// <summary>
        /// Builds the argument array the worker expects and starts the worker on the task pool,
        /// then returns at once, so the caller never waits for the lookup.
        /// </summary>
        private void InvokeAsync(BeginOperationDelegate operation, object[] inValues, System.Threading.SendOrPostCallback operationCompleted, object userState) {
            // The array is one slot longer than inValues, so a worker's user-state index equals
            // its count of call values. For example, inValues {"C001"} with state "C001" gives
            // args {"C001", "C001"}, and the worker reads its state from args[1].
            object[] args = new object[inValues.Length + 1];
            // Call values keep positions 0 to n-1 in the order the XAsync method listed them, and
            // the On<op> casts read them back by those indexes.
            inValues.CopyTo(args, 0);
            args[inValues.Length] = userState;
            // Inside the task, operation runs first and the completion callback second, on the
            // same pool thread. The workers raise their events through Dispatcher.BeginInvoke,
            // which only queues them, so operationCompleted can run before any completed handler
            // has run.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                operation(args);
                // The completion callback receives only the user state, not the args or the
                // result. When the field passed in is null, operation is the only work the task
                // does.
                if (operationCompleted != null) operationCompleted(userState);
            });
        }

        
        /// <summary>
        /// Starts the first-holder lookup and returns before any data is fetched. The client code
        /// is passed both as the only call value and as the user state, so a
        /// getFirstHolderCompleted handler can tell which client a result belongs to when several
        /// lookups overlap.
        /// </summary>
        public void getFirstHolderAsync(string tcClientCode) {
            // The delegate is built once per client instance and reused on later calls. Both
            // branches bind the same OngetFirstHolder, so skipping this check would only cost an
            // allocation per call.
            if ((this.onBegingetFirstHolder == null)) {
                this.onBegingetFirstHolder = new BeginOperationDelegate(this.OngetFirstHolder);
            }
			this.InvokeAsync(this.onBegingetFirstHolder, new object[] {
                        tcClientCode}, this.onBegingetFirstHolderCompleted, tcClientCode);
		}

        /// <summary>
        /// Runs on a pool thread, not the UI thread, so it must not touch UI objects directly. Its
        /// outcome reaches the UI only through the dispatcher call at the end.
        /// </summary>
        private void OngetFirstHolder(object[] args) {
			// Follows the layout InvokeAsync built from getFirstHolderAsync: args[0] is the client
			// code and args[1] is the user state, which here is the same string.
			string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            // Stays at its default when either path throws, so a handler that receives an error
            // gets no result with it.
            Model.clsZipFile mResult = default(Model.clsZipFile);
			System.Exception _Exception = null;
            try
            {
                // TwoTier chooses the data path on each call. When true, the business layer runs
                // in this process with the current user object; when false, the call goes through
                // the master service.
                if(this.TwoTier)
                     mResult = new BLL.bllfirstholder(CurrentUserObj ).getfirstholder(tcClientCode);
                else
                {
                    // The remote path asks ServiceFactory for a MasterService client for this call
                    // instead of calling through this class, even though this class also
                    // implements MasterService.
                    MasterService client = ServiceFactory.CreateMasterClient();
                     mResult = client.getFirstHolder(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                // Any exception from either path, including one raised while getting the service
                // client, is kept here instead of escaping the task. The completed event therefore
                // still fires, with the error set.
                _Exception = ex;
            }
            // Application.Current.Dispatcher belongs to the UI thread. BeginInvoke queues the
            // delegate there and returns, so this worker ends without waiting for the handlers.
            var d =System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate()
            {
                // The null test runs on the UI thread when the queued delegate executes. A handler
                // attached after the call started, but before dispatch, still receives this
                // result.
                if ((this.getFirstHolderCompleted != null))
                {
                    // The args are built from a one-element result array, then the exception (null
                    // on success), then a cancelled flag of false, because these workers have no
                    // way to cancel.
                    this.getFirstHolderCompleted(this, new getFirstHolderCompletedEventArgs(new object[] {
                    mResult}, _Exception, false, userState));
                }
            })
            );
		}
        
        /// <summary>
        /// Has the same call shape as getFirstHolderAsync: one call value, with the client code
        /// reused as the user state.
        /// </summary>
        public void getSecondHolderAsync(string tcClientCode) {
            if ((this.onBegingetSecondHolder == null)) {
                this.onBegingetSecondHolder = new BeginOperationDelegate(this.OngetSecondHolder);
            }
			this.InvokeAsync(this.onBegingetSecondHolder, new object[] {
                        tcClientCode}, this.onBegingetSecondHolderCompleted, tcClientCode);
		}
		
		/// <summary>
		/// The second-holder worker reads the same two-slot array as OngetFirstHolder, because its
		/// async method passes exactly one call value.
		/// </summary>
		private void OngetSecondHolder(object[] args) {
			string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            // If either path fails, this stays at its default and the exception travels separately
            // in getSecondHolderCompletedEventArgs.
            Model.clsZipFile mResult = default(Model.clsZipFile);
			System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {

                    // A new bllSecondHolder is built on each call with CurrentUserObj, so no
                    // business object is kept between lookups.
                    mResult = new BLL.bllSecondHolder(CurrentUserObj).getsecondholder(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getSecondHolder(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                // Caught here so nothing escapes the pool task. The error reaches the UI only
                // through the event args raised below.
                _Exception = ex;
            }
            var d=System.Windows.Application.Current.Dispatcher;
            // The delegate is queued rather than run synchronously, so the worker thread is not
            // blocked by a busy UI thread and finishes right after queuing.
            d.BeginInvoke(new System.Action(delegate()
            {
                if ((this.getSecondHolderCompleted != null))
                {
                    // userState is the client code that getSecondHolderAsync passed twice, read
                    // back from args[1] by this worker.
                    this.getSecondHolderCompleted(this, new getSecondHolderCompletedEventArgs(new object[] {
                    mResult}, _Exception, false, userState));
                }
            })
            );
		}
        
        /// <summary>
        /// Starts the third-holder lookup. Like the other holder calls, it returns before any data
        /// is fetched, so callers get the data only through getThirdHolderCompleted.
        /// </summary>
        public void getThirdHolderAsync(string tcClientCode) {
            if ((this.onBegingetThirdHolder == null)) {
                this.onBegingetThirdHolder = new BeginOperationDelegate(this.OngetThirdHolder);
            }
			this.InvokeAsync(this.onBegingetThirdHolder, new object[] {
                        tcClientCode}, this.onBegingetThirdHolderCompleted, tcClientCode);
		}
		
		/// <summary>
		/// Differs from the first two holder workers only in the BLL class and the service
		/// operation it calls; the argument layout and error handling are the same.
		/// </summary>
		private void OngetThirdHolder(object[] args) {
			string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
			System.Exception _Exception = null;
            try
            {
                // TwoTier is read on the worker thread when the task runs. Its value at that
                // moment, not at the time getThirdHolderAsync was called, picks the path.
                if (this.TwoTier)
                {

                    mResult = new BLL.bllThirdHolder(CurrentUserObj).getThirdholder(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    // A null return from the service is passed on as a null result with no error
                    // set, because nothing here checks the value.
                    mResult = client.getThirdHolder(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d=System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate()
            {
                if ((this.getThirdHolderCompleted != null))
                {
                    // Handlers get the client code back as the user state and the third-holder
                    // data as the single result element.
                    this.getThirdHolderCompleted(this, new getThirdHolderCompletedEventArgs(new object[] {
                    mResult}, _Exception, false, userState));
                }
            })
            );
		}
        
        /// <summary>
        /// Starts the additional-information lookup, passing the client code as the call value and
        /// again as the user state.
        /// </summary>
        public void getAdditionalInformAsync(string tcClientCode) {
            if ((this.onBegingetAdditionalInform == null)) {
                this.onBegingetAdditionalInform = new BeginOperationDelegate(this.OngetAdditionalInform);
            }
			this.InvokeAsync(this.onBegingetAdditionalInform, new object[] {
                        tcClientCode}, this.onBegingetAdditionalInformCompleted, tcClientCode);
		 }
		
		/// <summary>
		/// Reads the client code from slot 0 and the state from slot 1, matching the one-value
		/// array built by getAdditionalInformAsync.
		/// </summary>
		private void OngetAdditionalInform(object[] args) {
			string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
			System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {

                    // In-process, this calls getAdditionalInformation on bllAdditionalInform,
                    // while the remote operation is named getAdditionalInform. The same BLL class
                    // also serves the additional-grid lookup further down.
                    mResult = new BLL.bllAdditionalInform(CurrentUserObj).getAdditionalInformation(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getAdditionalInform(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d=System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate()
            {
                // If no handler is attached when the queued delegate runs, the result and any
                // captured error are discarded.
                if ((this.getAdditionalInformCompleted != null))
                {
                    this.getAdditionalInformCompleted(this, new getAdditionalInformCompletedEventArgs(new object[] {
                    mResult}, _Exception, false, userState));
                }
            })
            );
		}
        
		/// <summary>
		/// Takes no client code, so the user state is null. Overlapping KRA lookups therefore
		/// cannot be told apart by their completed-event state.
		/// </summary>
		public void getKRALookupAsync() {
            if ((this.onBegingetKRALookup == null)) {
                this.onBegingetKRALookup = new BeginOperationDelegate(this.OngetKRALookup);
            }
			this.InvokeAsync(this.onBegingetKRALookup, null, this.onBegingetKRALookupCompleted, null);
		}
		
		/// <summary>
		/// With no call values, the user state belongs in slot 0, which is where this worker reads
		/// it.
		/// </summary>
		private void OngetKRALookup(object[] args) {
            object userState = args[0];
            Model.clsZipFile mResult = default(Model.clsZipFile);
			System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {

                    // No client code reaches either path; bllKRADetails receives only the current
                    // user object.
                    mResult = new BLL.bllKRADetails(CurrentUserObj).getKRALookup();
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getKRALookup();
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d=System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate()
            {
                if ((this.getKRALookupCompleted != null))
                {
                    // The event args carry the lookup result and a null user state, as set up by
                    // getKRALookupAsync.
                    this.getKRALookupCompleted(this, new getKRALookupCompletedEventArgs(new object[] {
                    mResult}, _Exception, false, userState));
                }
            })
            );
		}
        
		/// <summary>
		/// Like getKRALookupAsync, passes no call values and a null user state.
		/// </summary>
		public void getAddnlGridLookupAsync() {
            if ((this.onBegingetAddnlGridLookup == null)) {
                this.onBegingetAddnlGridLookup = new BeginOperationDelegate(this.OngetAddnlGridLookup);
            }
			this.InvokeAsync(this.onBegingetAddnlGridLookup, null, this.onBegingetAddnlGridLookupCompleted, null);
		}
		
        private void OngetAddnlGridLookup(object[] args) {
			// Reads the state from slot 0 for the same reason as OngetKRALookup: there are no call
			// values ahead of it.
			object userState = args[0];
            Model.clsZipFile mResult = default(Model.clsZipFile);
			System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {

                    // Two-tier mode maps this operation to getKRAAdditionalGrid on
                    // bllAdditionalInform. That name matches neither the service operation nor
                    // this method, so anyone renaming one side has to check this mapping.
                    mResult = new BLL.bllAdditionalInform(CurrentUserObj).getKRAAdditionalGrid();
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getAddnlGridLookup();
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d=System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate()
            {
                if ((this.getAddnlGridLookupCompleted != null))
                {
                    this.getAddnlGridLookupCompleted(this, new getAddnlGridLookupCompletedEventArgs(new object[] {
                    mResult}, _Exception, false, userState));
                }
            })
            );
		}

        /// <summary>
        /// Passes two call values, the client code and the client name. Only the code is reused as
        /// the user state, so handlers cannot read the name back from the event.
        /// </summary>
        public void getjallaLorIAsync(string tcClientCode, string tcClientName)
        {
            if ((this.onBegingetjallaLorI == null))
            {
                this.onBegingetjallaLorI = new BeginOperationDelegate(this.OngetjallaLorI);
            }
            this.InvokeAsync(this.onBegingetjallaLorI, new object[] {
                        tcClientCode,
                        tcClientName}, this.onBegingetjallaLorICompleted, tcClientCode);
        }

        /// <summary>
        /// Reads a three-slot array. For example, getjallaLorIAsync("C001", "N1") produces {"C001",
        /// "N1", "C001"}: code at 0, name at 1 and state at 2.
        /// </summary>
        private void OngetjallaLorI(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            string tcClientName = ((string)(args[1]));
            // The state sits at index 2 because two call values come before it. Adding a call
            // value to getjallaLorIAsync moves the state and requires changing this index.
            object userState = args[2];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // In two-tier mode this calls getBackOfficeI on bllBackOffice. From this
                    // worker down, every in-process path uses a new bllBackOffice built with
                    // CurrentUserObj.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getBackOfficeI(tcClientCode, tcClientName);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    // The remote path passes the code and the name to getjallaLorI in the same
                    // order they were read from the array.
                    mResult = client.getjallaLorI(tcClientCode, tcClientName);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getjallaLorICompleted != null))
                {
                    // Only the client code comes back as state; a handler that needs the name must
                    // keep it itself.
                    this.getjallaLorICompleted(this, new getjallaLorICompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
        }

        /// <summary>
        /// Starts the second teltevel lookup for one client code.
        /// </summary>
        public void getjallaLorIIAsync(string tcClientCode)
        {
            if ((this.onBegingetjallaLorII == null))
            {
                this.onBegingetjallaLorII = new BeginOperationDelegate(this.OngetjallaLorII);
            }
            // The client code is both the single call value and the user state, which matches the
            // slot 1 read in OngetjallaLorII.
            this.InvokeAsync(this.onBegingetjallaLorII, new object[] {
                        tcClientCode}, this.onBegingetjallaLorIICompleted, tcClientCode);
        }

        /// <summary>
        /// Same flow as OngetjallaLorI, but with a single argument, so the state is at slot 1.
        /// </summary>
        private void OngetjallaLorII(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // In-process, this maps to getBackOfficeII, while the remote side keeps the
                    // operation name getjallaLorII.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getBackOfficeII(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getjallaLorII(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                // Exceptions from either path end up in the event args; the task itself finishes
                // normally.
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getjallaLorIICompleted != null))
                {
                    this.getjallaLorIICompleted(this, new getjallaLorIICompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
        }

        /// <summary>
        /// Starts the third teltevel lookup for one client code.
        /// </summary>
        public void getjallaLorIIIAsync(string tcClientCode)
        {
            if ((this.onBegingetjallaLorIII == null))
            {
                this.onBegingetjallaLorIII = new BeginOperationDelegate(this.OngetjallaLorIII);
            }
            // Passes the client code as the call value and as the user state, the same layout as
            // the second lookup in this group.
            this.InvokeAsync(this.onBegingetjallaLorIII, new object[] {
                        tcClientCode}, this.onBegingetjallaLorIIICompleted, tcClientCode);
        }

        /// <summary>
        /// Follows the same flow as OngetjallaLorII, with getBackOfficeIII in-process and
        /// getjallaLorIII remotely.
        /// </summary>
        private void OngetjallaLorIII(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getBackOfficeIII(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getjallaLorIII(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                // Storing the exception instead of rethrowing it keeps the dispatcher step below
                // reachable, so a failure is still reported to getjallaLorIIICompleted.
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getjallaLorIIICompleted != null))
                {
                    this.getjallaLorIIICompleted(this, new getjallaLorIIICompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
        }
		
		/// <summary>
		/// Starts the brokerage lookup for one client, with the client code doubling as the user
		/// state.
		/// </summary>
		public void getBrokerageAsync(string tcClientCode) {
            if ((this.onBegingetBrokerage == null)) {
                this.onBegingetBrokerage = new BeginOperationDelegate(this.OngetBrokerage);
            }
			this.InvokeAsync(this.onBegingetBrokerage, new object[] {
                        tcClientCode}, this.onBegingetBrokerageCompleted, tcClientCode);
		}

        /// <summary>
        /// Reads code and state from slots 0 and 1, matching the one-value array built by
        /// getBrokerageAsync.
        /// </summary>
        private void OngetBrokerage(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // getBrokerage on bllBackOffice has the same name as the service operation, so
                    // both paths line up by name here.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getBrokerage(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getBrokerage(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                // The null check and the raise both happen on the UI thread, inside the queued
                // delegate.
                if ((this.getBrokerageCompleted != null))
                {
                    this.getBrokerageCompleted(this, new getBrokerageCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
		}

        public void getUserDefineDetailIIAsync(string tcClientCode, object userState = null)
        {
            // userState stands in the signature the screens call; the completed event carries the client code.
            if ((this.onBegingetUserDefineDetailII == null))
            {
                this.onBegingetUserDefineDetailII = new BeginOperationDelegate(this.OngetUserDefineDetailII);
            }
            this.InvokeAsync(this.onBegingetUserDefineDetailII, new object[] {
                        tcClientCode}, this.onBegingetUserDefineDetailIICompleted, tcClientCode);
        }

        /// <summary>
        /// Reads the user state from slot 1, so what the handler receives is the client code that
        /// getUserDefineDetailIIAsync handed to InvokeAsync.
        /// </summary>
        private void OngetUserDefineDetailII(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // Both paths call an operation named getUserDefineDetailII, on bllBackOffice
                    // in-process and on the service client remotely.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getUserDefineDetailII(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getUserDefineDetailII(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getUserDefineDetailIICompleted != null))
                {
                    this.getUserDefineDetailIICompleted(this, new getUserDefineDetailIICompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
        }
		
		/// <summary>
		/// Starts the user-defined data lookup, passing the client code as the only call value and
		/// as the user state.
		/// </summary>
		public void getUserDefineAsync(string tcClientCode) {
            if ((this.onBegingetUserDefine == null)) {
                this.onBegingetUserDefine = new BeginOperationDelegate(this.OngetUserDefine);
            }
			this.InvokeAsync(this.onBegingetUserDefine, new object[] {
                        tcClientCode}, this.onBegingetUserDefineCompleted, tcClientCode);
		}

        private void OngetUserDefine(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // In-process, this is getUserDefine on bllBackOffice; its result goes into the
                    // same single-element array as every other lookup here.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getUserDefine(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getUserDefine(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                // A failure leaves mResult at its default, so handlers should check the error
                // before using the result.
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getUserDefineCompleted != null))
                {
                    this.getUserDefineCompleted(this, new getUserDefineCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
		}
		
		/// <summary>
		/// Starts the SMS information lookup for one client; the code is reused as the user state.
		/// </summary>
		public void getSmsInfoAsync(string tcClientCode) {
            if ((this.onBegingetSmsInfo == null)) {
                this.onBegingetSmsInfo = new BeginOperationDelegate(this.OngetSmsInfo);
            }
			this.InvokeAsync(this.onBegingetSmsInfo, new object[] {
                        tcClientCode}, this.onBegingetSmsInfoCompleted, tcClientCode);
		}

        private void OngetSmsInfo(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // Calls getSmsInfo on a new bllBackOffice in two-tier mode, and getSmsInfo on
                    // the service client otherwise.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getSmsInfo(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getSmsInfo(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getSmsInfoCompleted != null))
                {
                    // The completed event is raised on the UI thread, so its handlers can update
                    // controls directly.
                    this.getSmsInfoCompleted(this, new getSmsInfoCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
		}
        
        /// <summary>
        /// Starts the client-status lookup, with the same one-value layout and the code reused as
        /// the state.
        /// </summary>
        public void getClientStatusAsync(string tcClientCode) {
            if ((this.onBegingetClientStatus == null)) {
                this.onBegingetClientStatus = new BeginOperationDelegate(this.OngetClientStatus);
            }
			this.InvokeAsync(this.onBegingetClientStatus, new object[] {
                        tcClientCode}, this.onBegingetClientStatusCompleted, tcClientCode);
		}

        private void OngetClientStatus(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // The in-process and remote operations share the name getClientStatus, so
                    // either path can be traced by that name.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getClientStatus(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getClientStatus(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getClientStatusCompleted != null))
                {
                    this.getClientStatusCompleted(this, new getClientStatusCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
        }

        /// <summary>
        /// Starts the fourth basic-data lookup, with the client code as the call value and the user
        /// state.
        /// </summary>
        public void getBasicDataIVAsync(string tcClientCode)
        {
            if ((this.onBegingetBasicDataIV == null))
            {
                this.onBegingetBasicDataIV = new BeginOperationDelegate(this.OngetBasicDataIV);
            }
            this.InvokeAsync(this.onBegingetBasicDataIV, new object[] {
                        tcClientCode}, this.onBegingetBasicDataIVCompleted, tcClientCode);
        }

        private void OngetBasicDataIV(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // In-process, this calls getBasicDataIV on bllBackOffice with the current user
                    // object.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getBasicDataIV(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getBasicDataIV(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getBasicDataIVCompleted != null))
                {
                    this.getBasicDataIVCompleted(this, new getBasicDataIVCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
        }

        /// <summary>
        /// Starts the joint-holder lookup, with the client code as the call value and the user
        /// state.
        /// </summary>
        public void getJointHolderAsync(string tcClientCode)
        {
            if ((this.onBegingetJointHolder == null))
            {
                this.onBegingetJointHolder = new BeginOperationDelegate(this.OngetJointHolder);
            }
            this.InvokeAsync(this.onBegingetJointHolder, new object[] {
                        tcClientCode}, this.onBegingetJointHolderCompleted, tcClientCode);
        }

        private void OngetJointHolder(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // Unlike the three single-holder workers, which each use their own BLL class,
                    // this one goes through bllBackOffice.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getJointHolder(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getJointHolder(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getJointHolderCompleted != null))
                {
                    this.getJointHolderCompleted(this, new getJointHolderCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
        }
        
        /// <summary>
        /// Starts the UCC master details lookup, with the client code as the call value and the
        /// user state.
        /// </summary>
        public void getUccMastDetailsAsync(string tcClientCode) {
            if ((this.onBegingetUccMastDetails == null)) {
                this.onBegingetUccMastDetails = new BeginOperationDelegate(this.OngetUccMastDetails);
            }
			this.InvokeAsync(this.onBegingetUccMastDetails, new object[] {
                        tcClientCode}, this.onBegingetUccMastDetailsCompleted, tcClientCode);
		}

        private void OngetUccMastDetails(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // Two-tier mode maps this to getUccDetails on bllBackOffice, while the service
                    // operation is getUccMastDetails.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getUccDetails(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getUccMastDetails(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getUccMastDetailsCompleted != null))
                {
                    this.getUccMastDetailsCompleted(this, new getUccMastDetailsCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
		}
        
        public void getGenOptIAsync(string tcClientCode, object userState = null) {
            // userState stands in the signature the screens call; the completed event carries the client code.
            if ((this.onBegingetGenOptI == null)) {
                this.onBegingetGenOptI = new BeginOperationDelegate(this.OngetGenOptI);
            }
			this.InvokeAsync(this.onBegingetGenOptI, new object[] {
                        tcClientCode}, this.onBegingetGenOptICompleted, tcClientCode);
		}

        /// <summary>
        /// Reads slot 1 as the state, which holds the client code that getGenOptIAsync gave to
        /// InvokeAsync.
        /// </summary>
        private void OngetGenOptI(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getGenOptionI(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getGenOptI(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getGenOptICompleted != null))
                {
                    this.getGenOptICompleted(this, new getGenOptICompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
        }

        /// <summary>
        /// Starts the second general-option lookup, with the client code as the call value and the
        /// user state.
        /// </summary>
        public void getGenOptIIAsync(string tcClientCode)
        {
            if ((this.onBegingetGenOptII == null))
            {
                this.onBegingetGenOptII = new BeginOperationDelegate(this.OngetGenOptII);
            }
            this.InvokeAsync(this.onBegingetGenOptII, new object[] {
                        tcClientCode}, this.onBegingetGenOptIICompleted, tcClientCode);
        }

        private void OngetGenOptII(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // In-process, this calls getGenOptionII; remotely, getGenOptII on the service
                    // client.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getGenOptionII(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getGenOptII(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getGenOptIICompleted != null))
                {
                    this.getGenOptIICompleted(this, new getGenOptIICompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
        }

        /// <summary>
        /// Starts the third general-option lookup, with the same one-value layout as the others in
        /// this group.
        /// </summary>
        public void getGenOptIIIAsync(string tcClientCode)
        {
            if ((this.onBegingetGenOptIII == null))
            {
                this.onBegingetGenOptIII = new BeginOperationDelegate(this.OngetGenOptIII);
            }
            this.InvokeAsync(this.onBegingetGenOptIII, new object[] {
                        tcClientCode}, this.onBegingetGenOptIIICompleted, tcClientCode);
        }

        private void OngetGenOptIII(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // In-process, this calls getGenOptionIII on bllBackOffice.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getGenOptionIII(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getGenOptIII(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getGenOptIIICompleted != null))
                {
                    this.getGenOptIIICompleted(this, new getGenOptIIICompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
        }

        /// <summary>
        /// Starts the fourth general-option lookup, passing the client code twice, as call value
        /// and as user state.
        /// </summary>
        public void getGenOptIVAsync(string tcClientCode)
        {
            if ((this.onBegingetGenOptIV == null))
            {
                this.onBegingetGenOptIV = new BeginOperationDelegate(this.OngetGenOptIV);
            }
            this.InvokeAsync(this.onBegingetGenOptIV, new object[] {
                        tcClientCode}, this.onBegingetGenOptIVCompleted, tcClientCode);
        }

        private void OngetGenOptIV(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // In-process, this calls getGenOptionIV on bllBackOffice.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getGenOptionIV(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getGenOptIV(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getGenOptIVCompleted != null))
                {
                    this.getGenOptIVCompleted(this, new getGenOptIVCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
        }
        
        /// <summary>
        /// Starts the fifth general-option lookup; the client code is the only call value and also
        /// the state.
        /// </summary>
        public void getGenOptVAsync(string tcClientCode) {
            if ((this.onBegingetGenOptV == null)) {
                this.onBegingetGenOptV = new BeginOperationDelegate(this.OngetGenOptV);
            }
			this.InvokeAsync(this.onBegingetGenOptV, new object[] {
                        tcClientCode}, this.onBegingetGenOptVCompleted, tcClientCode);
		}

        private void OngetGenOptV(object[] args)
        {
            string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
            System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // In-process, this calls getGenOptionV on bllBackOffice.
                    mResult = new BLL.bllBackOffice(CurrentUserObj).getGenOptionV(tcClientCode);
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                    mResult = client.getGenOptV(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d = System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate ()
            {
                if ((this.getGenOptVCompleted != null))
                {
                    this.getGenOptVCompleted(this, new getGenOptVCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            })
            );
		}
        
        /// <summary>
        /// Starts the sixth general-option lookup, using the same call shape as the other five.
        /// </summary>
        public void getGenOptVIAsync(string tcClientCode) {
            if ((this.onBegingetGenOptVI == null)) {
                this.onBegingetGenOptVI = new BeginOperationDelegate(this.OngetGenOptVI);
            }
			this.InvokeAsync(this.onBegingetGenOptVI, new object[] {
                        tcClientCode}, this.onBegingetGenOptVICompleted, tcClientCode);
		}
		
		/// <summary>
		/// The last worker in this part of the class follows the same read, call, capture and
		/// dispatch sequence as every worker above.
		/// </summary>
		private void OngetGenOptVI(object[] args) {
			string tcClientCode = ((string)(args[0]));
            object userState = args[1];
            Model.clsZipFile mResult = default(Model.clsZipFile);
			System.Exception _Exception = null;
            try
            {
                if (this.TwoTier)
                {
                    // In-process, this calls getGenOptionVI on bllBackOffice with the current user
                    // object.
                    mResult = new BLL.bllBackOffice(CurrentUserObj ).getGenOptionVI( tcClientCode );
                }
                else
                {
                    MasterService client = ServiceFactory.CreateMasterClient();
                     mResult = client.getGenOptVI(tcClientCode);
                }
            }
            catch (System.Exception ex)
            {
                _Exception = ex;
            }
            var d=System.Windows.Application.Current.Dispatcher;
            d.BeginInvoke(new System.Action(delegate()
            {
                if ((this.getGenOptVICompleted != null))
                {
                    // The client code comes back as the user state, so a handler can match this
                    // result to the client it asked about.
                    this.getGenOptVICompleted(this, new getGenOptVICompletedEventArgs(new object[] {
                    mResult}, _Exception, false, userState));
                }
            })
            );
		}
	}
}
