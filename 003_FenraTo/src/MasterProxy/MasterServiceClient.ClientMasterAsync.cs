/*
 * Wraps master-data calls in fire-and-forget asynchronous methods that report back only through
 * events. Each method starts a task, runs one blocking call on it and catches any exception into a
 * local instead of letting it escape. Where the method tests TwoTier, the call goes to a newly
 * built BLL object given CurrentUserObj; otherwise, and in the methods without that test, it goes
 * to a client obtained from ServiceFactory.CreateMasterClient. The result, any ref or out values,
 * the caught exception and the caller's userState are then posted to the WPF UI dispatcher, which
 * raises the matching Completed event if it has a subscriber.
 */
namespace FenraTo.MasterProxy {
    using System;
    

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        /// <summary>
        /// Fetches getGenOptVI data for tcClientCode from the remote master client only; there is
        /// no TwoTier branch. The method returns as soon as the task is queued, and the outcome
        /// reaches the caller only through getGenOptVICompleted, so a caller cannot await it or
        /// read a return value.
        /// </summary>
        public void getGenOptVIAsync(string tcClientCode, object userState = null) {
            // StartNew moves the blocking service call off the calling thread. The delegate closes
            // over tcClientCode and userState, so both travel with the queued work.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts as null so that, when the call throws, the event still fires with a null
                // result next to the captured exception.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Obtaining the client is inside the try as well, so a failure to build it is
                    // reported through the event just like a failed call.
                    mResult = ServiceFactory.CreateMasterClient().getGenOptVI(tcClientCode);
                }
                catch (System.Exception e) {
                    // The exception is kept rather than rethrown; it becomes the error in the
                    // event args, which is the only way the caller learns of the failure.
                    _Exception = e;
                }
                // Posts the raise to the application's UI dispatcher, so handlers run on the UI
                // thread and may touch controls directly. BeginInvoke only queues the work, and
                // the background task ends without waiting for any handler.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // With no subscriber attached at the time the queued action runs, the result
                    // and any exception are discarded.
                    if (this.getGenOptVICompleted != null) {
                        // The result goes in a one-item object array. The false argument marks the
                        // call as not cancelled, which every method here passes, and userState
                        // comes back unchanged so a caller with several requests in flight can
                        // tell which one finished.
                        this.getGenOptVICompleted(this, new getGenOptVICompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Loads getKRADetailsI data for RecordNo and Clientcode. In two-tier mode a new
        /// bllClientInformation built with CurrentUserObj does the work in-process; otherwise the
        /// remote master client is called. Both paths take the client code by ref, and whatever
        /// value they leave in it becomes the second item of the result.
        /// </summary>
        public void getKRADetailsIAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Clientcode is copied into a local because the callee may rewrite it through ref;
                // the copy, not the original argument, carries the updated code back to the
                // handler. For example, called with "C1", if the callee stores "C001", the handler
                // receives "C001" as the second item while the caller's own variable still holds
                // "C1".
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier and CurrentUserObj are read here on the background task, not when
                    // the method was called, so a change made between the call and the start of
                    // the task decides which path this request takes.
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getKRADetailsI(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getKRADetailsI(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getKRADetailsICompleted != null) {
                        this.getKRADetailsICompleted(this, new getKRADetailsICompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same flow as getKRADetailsIAsync for the II variant: bllClientInformation in two-tier
        /// mode, the remote client otherwise, and a result array of data followed by the possibly
        /// rewritten client code. On failure the data item stays null and the code item keeps the
        /// original Clientcode, except on the in-process path, where a ref write made before the
        /// throw is kept.
        /// </summary>
        public void getKRADetailsIIAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getKRADetailsII(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getKRADetailsII(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getKRADetailsIICompleted != null) {
                        this.getKRADetailsIICompleted(this, new getKRADetailsIICompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Requests bank and DP details for RecordNo and Clientcode, routed by TwoTier like the
        /// other record loaders. The completed event receives a two-item array, the data and then
        /// the client code after the callee's ref update, and fires on the UI thread through
        /// getBankandDpDetailsCompleted.
        /// </summary>
        public void getBankandDpDetailsAsync(int RecordNo, string Clientcode, string tcDpid = "", string tcDpcode = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getBankandDpDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getBankandDpDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBankandDpDetailsCompleted != null) {
                        this.getBankandDpDetailsCompleted(this, new getBankandDpDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches institution parameter details for a record. When several calls are started
        /// together, each runs on its own task and the events fire roughly in the order the tasks
        /// finish, not the order the calls were made, so userState or the returned client code has
        /// to be used to match each result to its request.
        /// </summary>
        public void getInstitutionParameterDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getInstitutionParameterDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getInstitutionParameterDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getInstitutionParameterDetailsCompleted != null) {
                        this.getInstitutionParameterDetailsCompleted(this, new getInstitutionParameterDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Returns three values: the data, the client code after its ref update, and a client name.
        /// The two paths hand the name back differently, by ref to the in-process BLL and by out
        /// from the remote client, which is why the name is a local declared before the try.
        /// </summary>
        public void getMinorAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                // Starts as null. If the call throws, the third result item is usually null; on
                // the remote path an out argument is always assigned on normal return, so there
                // any value the handler sees came from a successful call.
                string ClientName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getMinor(RecordNo, ref Clientcode_, ref ClientName);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getMinor(RecordNo, ref Clientcode_, out ClientName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getMinorCompleted != null) {
                        this.getMinorCompleted(this, new getMinorCompletedEventArgs(new object[] {
                                mResult, Clientcode_, ClientName}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Loads getBrokerageIDetails data for RecordNo and Clientcode. Constructing
        /// bllClientInformation is inside the try too, so an exception thrown by the constructor,
        /// not only by the query, ends up as the event's error rather than escaping the task.
        /// </summary>
        public void getBrokerageIDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getBrokerageIDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getBrokerageIDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBrokerageIDetailsCompleted != null) {
                        this.getBrokerageIDetailsCompleted(this, new getBrokerageIDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void getBrokerageIIDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getBrokerageIIDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getBrokerageIIDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBrokerageIIDetailsCompleted != null) {
                        this.getBrokerageIIDetailsCompleted(this, new getBrokerageIIDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Third brokerage loader in the same pattern. A null first result item together with a
        /// null error means the callee itself returned null, because the local stays at its default
        /// only on failure or on a null return.
        /// </summary>
        public void getBrokerageIIIDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getBrokerageIIIDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getBrokerageIIIDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBrokerageIIIDetailsCompleted != null) {
                        this.getBrokerageIIIDetailsCompleted(this, new getBrokerageIIIDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Loads SMS user-define details for a record. The handler receives the data and the
        /// ref-updated client code; userState defaults to null and comes back untouched, so a
        /// caller that passes nothing gets null there in the args.
        /// </summary>
        public void getSmsUserDefineDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getSmsUserDefineDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getSmsUserDefineDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSmsUserDefineDetailsCompleted != null) {
                        this.getSmsUserDefineDetailsCompleted(this, new getSmsUserDefineDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Requests getOtherDetails data for RecordNo and Clientcode through the TwoTier switch.
        /// The event args are built from a two-item array, data first and client code second, and
        /// that positional order is the contract between this method and its args type.
        /// </summary>
        public void getOtherDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getOtherDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getOtherDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getOtherDetailsCompleted != null) {
                        this.getOtherDetailsCompleted(this, new getOtherDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches billing details for a record. Each call builds its own BLL object or asks
        /// ServiceFactory for its own client, so concurrent calls share nothing here apart from
        /// TwoTier and CurrentUserObj, which this code only reads.
        /// </summary>
        public void getBillingDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getBillingDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getBillingDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBillingDetailsCompleted != null) {
                        this.getBillingDetailsCompleted(this, new getBillingDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Loads remissier details for RecordNo and Clientcode, routed by TwoTier. As everywhere in
        /// this class, success and failure both arrive through the one event; a handler must look
        /// at the error before trusting the data item, which is null whenever the call threw.
        /// </summary>
        public void getRemissierDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getRemissierDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getRemissierDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getRemissierDetailsCompleted != null) {
                        this.getRemissierDetailsCompleted(this, new getRemissierDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches extra details for a record in the standard loader pattern. Handlers run on the
        /// UI thread via the dispatcher, so a slow handler delays the interface, while the service
        /// call itself has already finished on the background task.
        /// </summary>
        public void getExtraDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getExtraDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getExtraDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExtraDetailsCompleted != null) {
                        this.getExtraDetailsCompleted(this, new getExtraDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Loads segment and product details for a record. The exception handed to the event is the
        /// very object that was caught, so its type, message and stack trace from the BLL or
        /// service layer are preserved for the handler.
        /// </summary>
        public void getSegmentProductDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getSegmentProductDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getSegmentProductDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSegmentProductDetailsCompleted != null) {
                        this.getSegmentProductDetailsCompleted(this, new getSegmentProductDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Loads grouping details for RecordNo and Clientcode. The null check and the raise both
        /// run on the UI thread when the queued action executes, so a handler detached after the
        /// task finishes but before the dispatcher runs the action is not called.
        /// </summary>
        public void getGroupingDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getGroupingDetails(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getGroupingDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getGroupingDetailsCompleted != null) {
                        this.getGroupingDetailsCompleted(this, new getGroupingDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no key and fetches getOtherDetailsMaster data through bllClientInformation or the
        /// remote client. With no ref parameter, the result array carries only the data item.
        /// </summary>
        public void getOtherDetailsMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getOtherDetailsMaster();
                    else
                        mResult = ServiceFactory.CreateMasterClient().getOtherDetailsMaster();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getOtherDetailsMasterCompleted != null) {
                        this.getOtherDetailsMasterCompleted(this, new getOtherDetailsMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Always calls the remote master client; unlike most loaders here it has no TwoTier
        /// branch, so it depends on the service even when the other calls run in-process.
        /// </summary>
        public void getFirmBehaviourAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getFirmBehaviour();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getFirmBehaviourCompleted != null) {
                        this.getFirmBehaviourCompleted(this, new getFirmBehaviourCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Parameterless lookup routed by TwoTier to bllClientInformation or the remote client. It
        /// completes through getLabelidentifierCompleted with a single result item, null if the
        /// call threw.
        /// </summary>
        public void getLabelidentifierAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getLabelidentifier();
                    else
                        mResult = ServiceFactory.CreateMasterClient().getLabelidentifier();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getLabelidentifierCompleted != null) {
                        this.getLabelidentifierCompleted(this, new getLabelidentifierCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Loads getEditRec data for RecordNo and Clientcode. Like the other record loaders, the
        /// handler gets the ref-updated client code as the second item, which may differ from the
        /// argument that was passed in.
        /// </summary>
        public void getEditRecAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getEditRec(RecordNo, ref Clientcode_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getEditRec(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getEditRecCompleted != null) {
                        this.getEditRecCompleted(this, new getEditRecCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends the client code and a DPDetailsSC object to the remote DematMasterCheck, with no
        /// two-tier path. The delegate captures the object reference rather than a copy, so changes
        /// the caller makes to it before the task runs are seen by the call.
        /// </summary>
        public void DematMasterCheckAsync(string lcClientcode, Model.DPDetailsSC listDpDetails, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().DematMasterCheck(lcClientcode, listDpDetails);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.DematMasterCheckCompleted != null) {
                        this.DematMasterCheckCompleted(this, new DematMasterCheckCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Remote-only call that sends ClientCode and TerminalCode unchanged to getDuplicateClient
        /// and reports a single clsZipFile through getDuplicateClientCompleted, or null with the
        /// error when the call throws.
        /// </summary>
        public void getDuplicateClientAsync(string ClientCode, string TerminalCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getDuplicateClient(ClientCode, TerminalCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDuplicateClientCompleted != null) {
                        this.getDuplicateClientCompleted(this, new getDuplicateClientCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Remote-only check keyed on PanCardNo alone. The string is passed through as given, and
        /// the one-item result comes back in getDuplicatePanCardCompleted.
        /// </summary>
        public void getDuplicatePanCardAsync(string PanCardNo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getDuplicatePanCard(PanCardNo);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDuplicatePanCardCompleted != null) {
                        this.getDuplicatePanCardCompleted(this, new getDuplicatePanCardCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes the same two codes as getDuplicateClientAsync but, unlike it, runs in-process
        /// through bllClientInformation when TwoTier is set; otherwise it calls the remote
        /// getDuplicateTerminal.
        /// </summary>
        public void getDuplicateTerminalAsync(string ClientCode, string TerminalCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getDuplicateTerminal(ClientCode, TerminalCode);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getDuplicateTerminal(ClientCode, TerminalCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDuplicateTerminalCompleted != null) {
                        this.getDuplicateTerminalCompleted(this, new getDuplicateTerminalCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Loads joint holder details with the ref client code, like the record loaders, yet always
        /// through the remote client. In two-tier mode this call still needs the service, and the
        /// handler gets the data plus the code as the service returned it.
        /// </summary>
        public void getJointHolderDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getJointHolderDetails(RecordNo, ref Clientcode_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getJointHolderDetailsCompleted != null) {
                        this.getJointHolderDetailsCompleted(this, new getJointHolderDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Remote-only lookup from a terminal code to client data via getClientCodeTermcode. The
        /// single result item is null when the call throws.
        /// </summary>
        public void getClientCodeTermcodeAsync(string TerminalCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getClientCodeTermcode(TerminalCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientCodeTermcodeCompleted != null) {
                        this.getClientCodeTermcodeCompleted(this, new getClientCodeTermcodeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Record loader with an extra TabOption string passed by value after the ref client code.
        /// Both branches take the same three arguments in the same order, and the result array
        /// holds the data and the updated client code.
        /// </summary>
        public void getFatcaDetailsAsync(int RecordNo, string Clientcode, string TabOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string Clientcode_ = Clientcode;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getFatcaDetails(RecordNo, ref Clientcode_, TabOption);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getFatcaDetails(RecordNo, ref Clientcode_, TabOption);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getFatcaDetailsCompleted != null) {
                        this.getFatcaDetailsCompleted(this, new getFatcaDetailsCompletedEventArgs(new object[] {
                                mResult, Clientcode_}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Remote-only fetch of GetScanImage data for one client code. The clsZipFile result is
        /// handed to GetScanImageCompleted as the only item.
        /// </summary>
        public void GetScanImageAsync(string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().GetScanImage(Clientcode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetScanImageCompleted != null) {
                        this.GetScanImageCompleted(this, new GetScanImageCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Unlike the other record loaders, Clientcode is passed by value here, so no local copy is
        /// made and the result array carries only the data item; the handler does not receive a
        /// client code back.
        /// </summary>
        public void getCentralKycDetailsAsync(int RecordNo, string Clientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientInformation(CurrentUserObj).getCentralKycDetails(RecordNo, Clientcode);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getCentralKycDetails(RecordNo, Clientcode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCentralKycDetailsCompleted != null) {
                        this.getCentralKycDetailsCompleted(this, new getCentralKycDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Remote-only call that passes tnAngleSelection and tcMainString straight to
        /// getScanUploadMasterDetails and returns one clsZipFile through the event.
        /// </summary>
        public void getScanUploadMasterDetailsAsync(int tnAngleSelection, string tcMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getScanUploadMasterDetails(tnAngleSelection, tcMainString);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getScanUploadMasterDetailsCompleted != null) {
                        this.getScanUploadMasterDetailsCompleted(this, new getScanUploadMasterDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends the criteria object and UserAction to the remote UdateScanUpload and reports back
        /// a string instead of a clsZipFile. When the call throws, that string item is null and the
        /// error carries the exception.
        /// </summary>
        public void UdateScanUploadAsync(Model.getClientListCrietria objGetClientListCrietria, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().UdateScanUpload(objGetClientListCrietria, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UdateScanUploadCompleted != null) {
                        this.UdateScanUploadCompleted(this, new UdateScanUploadCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches one scanned document's data by client code and DocumentID from the remote
        /// service, returning a single clsZipFile item.
        /// </summary>
        public void GetScanUploadImageAsync(string Clientcode, string DocumentID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().GetScanUploadImage(Clientcode, DocumentID);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetScanUploadImageCompleted != null) {
                        this.GetScanUploadImageCompleted(this, new GetScanUploadImageCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes the same criteria type as UdateScanUploadAsync, but this call is routed by
        /// TwoTier, and its in-process path uses bllScanUploadDetails rather than
        /// bllClientInformation.
        /// </summary>
        public void GetScanImageDetailsAsync(Model.getClientListCrietria objGetClientListCrietria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllScanUploadDetails(CurrentUserObj).GetScanImageDetails(objGetClientListCrietria);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetScanImageDetails(objGetClientListCrietria);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetScanImageDetailsCompleted != null) {
                        this.GetScanImageDetailsCompleted(this, new GetScanImageDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Parameterless remote-only fetch of getSubBrokMasterDetail data, reported as one item
        /// through getSubBrokMasterDetailCompleted.
        /// </summary>
        public void getSubBrokMasterDetailAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getSubBrokMasterDetail();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSubBrokMasterDetailCompleted != null) {
                        this.getSubBrokMasterDetailCompleted(this, new getSubBrokMasterDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Routed by TwoTier to bllSubBrokVariation or the remote client. The three strings go
        /// positionally as Cbranchcode, lcFilter and Criteria; because all three are strings,
        /// swapping them still compiles, so their order must match in every caller.
        /// </summary>
        public void getSubBrokFillMasterAsync(string Cbranchcode, string lcFilter, string Criteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllSubBrokVariation(CurrentUserObj).getSubBrokFillMaster(Cbranchcode, lcFilter, Criteria);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getSubBrokFillMaster(Cbranchcode, lcFilter, Criteria);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSubBrokFillMasterCompleted != null) {
                        this.getSubBrokFillMasterCompleted(this, new getSubBrokFillMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends a SubBrokerageDetailSC and UserAction through bllSubBrokVariation or the remote
        /// client and returns a string. The SubBrokerageDetailSC is captured by reference, so the
        /// caller should leave it unchanged until the event fires.
        /// </summary>
        public void GetSubBrokVariationAsync(Model.SubBrokerageDetailSC vUccParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllSubBrokVariation(CurrentUserObj).GetSubBrokVariation(vUccParam, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetSubBrokVariation(vUccParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetSubBrokVariationCompleted != null) {
                        this.GetSubBrokVariationCompleted(this, new GetSubBrokVariationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes one selection string to GetGlobalSelectionDetails on a new BLLGlobalSettings in
        /// two-tier mode, or on the remote client otherwise, returning one clsZipFile.
        /// </summary>
        public void GetGlobalSelectionDetailsAsync(string selectionCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLGlobalSettings(CurrentUserObj).GetGlobalSelectionDetails(selectionCriteria);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetGlobalSelectionDetails(selectionCriteria);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetGlobalSelectionDetailsCompleted != null) {
                        this.GetGlobalSelectionDetailsCompleted(this, new GetGlobalSelectionDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards 22 arguments positionally: fileName and tcPeriodicity, then an int and a string
        /// for each of zone, region, branch, family, dealer, team, introducer, relationship and
        /// subfamily, then tnSoftwareprovider and the short tnignoreswprovider. Both branches take
        /// the identical list, and the result is a List of clsZipFile, null on failure.
        /// </summary>
        public void GetMarginDetailsAsync(string fileName, string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, short tnignoreswprovider, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Typed as a list, unlike most results here, so the handler gets a whole
                // collection as the single item instead of one clsZipFile.
                System.Collections.Generic.List<Model.clsZipFile> mResult = default(System.Collections.Generic.List<Model.clsZipFile>);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLGlobalSettings(CurrentUserObj).GetMarginDetails(fileName, tcPeriodicity, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tnignoreswprovider);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetMarginDetails(fileName, tcPeriodicity, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tnignoreswprovider);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetMarginDetailsCompleted != null) {
                        this.GetMarginDetailsCompleted(this, new GetMarginDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends fileName and tcOptionName through BLLGlobalSettings or the remote client and
        /// reports a string result, null if the call threw.
        /// </summary>
        public void InsertMarginDetailsAsync(string fileName, string tcOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLGlobalSettings(CurrentUserObj).InsertMarginDetails(fileName, tcOptionName);
                    else
                        mResult = ServiceFactory.CreateMasterClient().InsertMarginDetails(fileName, tcOptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.InsertMarginDetailsCompleted != null) {
                        this.InsertMarginDetailsCompleted(this, new InsertMarginDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Looks up periodicity data for one software-provider number, routed by TwoTier to
        /// BLLGlobalSettings or the remote client.
        /// </summary>
        public void GetPeriodicityAsync(int ctclSoftwareProvider, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLGlobalSettings(CurrentUserObj).GetPeriodicity(ctclSoftwareProvider);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetPeriodicity(ctclSoftwareProvider);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetPeriodicityCompleted != null) {
                        this.GetPeriodicityCompleted(this, new GetPeriodicityCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Remote-only save that passes fileName to QuickSaveMarginDetails and returns its string
        /// result; there is no in-process path even in two-tier mode.
        /// </summary>
        public void QuickSaveMarginDetailsAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().QuickSaveMarginDetails(fileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.QuickSaveMarginDetailsCompleted != null) {
                        this.QuickSaveMarginDetailsCompleted(this, new QuickSaveMarginDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Returns the data plus a RoleButton string list filled through out, from
        /// bllRegionalMaster or the remote client. An out argument is assigned on every normal
        /// return, so a null list with no error means the callee stored null.
        /// </summary>
        public void getRegionalDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Declared before the try so the dispatched action can place it in the results; it
                // stays null when the call throws before assigning it.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllRegionalMaster(CurrentUserObj).getRegionalDetails(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getRegionalDetails(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getRegionalDetailsCompleted != null) {
                        this.getRegionalDetailsCompleted(this, new getRegionalDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same shape as getRegionalDetailsAsync through bllRegionalMaster or the remote client,
        /// but completion is raised on GetZonalCodeCompleted, with a capital G, not on an event
        /// spelled like the method.
        /// </summary>
        public void getZonalCodeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllRegionalMaster(CurrentUserObj).getZonalCode(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getZonalCode(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetZonalCodeCompleted != null) {
                        this.GetZonalCodeCompleted(this, new GetZonalCodeCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends a RegionalMasterParam and UserAction to ExProcRegionalMast through
        /// bllRegionalMaster or the remote client; the outcome is a string, null on failure.
        /// </summary>
        public void ExProcRegionalMastAsync(Model.RegionalMasterParam vGetProcRegionalParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllRegionalMaster(CurrentUserObj).ExProcRegionalMast(vGetProcRegionalParam, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().ExProcRegionalMast(vGetProcRegionalParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcRegionalMastCompleted != null) {
                        this.ExProcRegionalMastCompleted(this, new ExProcRegionalMastCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Routed by TwoTier to bllWMSDetails or the remote client with Clientcode and Optiion,
        /// returning a single clsZipFile through get2or3dpdetailsCompleted.
        /// </summary>
        public void get2or3dpdetailsAsync(string Clientcode, string Optiion, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllWMSDetails(CurrentUserObj).get2or3dpdetails(Clientcode, Optiion);
                    else
                        mResult = ServiceFactory.CreateMasterClient().get2or3dpdetails(Clientcode, Optiion);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.get2or3dpdetailsCompleted != null) {
                        this.get2or3dpdetailsCompleted(this, new get2or3dpdetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends FileName and Optiion to WMSUpdateData through bllWMSDetails or the remote client
        /// and reports back a string.
        /// </summary>
        public void WMSUpdateDataAsync(string FileName, string Optiion, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllWMSDetails(CurrentUserObj).WMSUpdateData(FileName, Optiion);
                    else
                        mResult = ServiceFactory.CreateMasterClient().WMSUpdateData(FileName, Optiion);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.WMSUpdateDataCompleted != null) {
                        this.WMSUpdateDataCompleted(this, new WMSUpdateDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Remote-only call that forwards seven arguments positionally to getWMSClientlisttable;
        /// there is no in-process path, and the single clsZipFile result is null when the call
        /// throws.
        /// </summary>
        public void getWMSClientlisttableAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getWMSClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getWMSClientlisttableCompleted != null) {
                        this.getWMSClientlisttableCompleted(this, new getWMSClientlisttableCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Parameterless fetch routed to a new BLLDalvezoCMView in two-tier mode or to the remote
        /// client otherwise, reported through getClientViewCompleted.
        /// </summary>
        public void getClientViewAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLDalvezoCMView(CurrentUserObj).getClientView();
                    else
                        mResult = ServiceFactory.CreateMasterClient().getClientView();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientViewCompleted != null) {
                        this.getClientViewCompleted(this, new getClientViewCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes a ModClient to getClientDetailView on BLLDalvezoCMView or the remote client. The
        /// object is captured by reference for the background task, so the caller should not change
        /// it before the event fires.
        /// </summary>
        public void getClientDetailViewAsync(Model.ModClient client, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLDalvezoCMView(CurrentUserObj).getClientDetailView(client);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getClientDetailView(client);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientDetailViewCompleted != null) {
                        this.getClientDetailViewCompleted(this, new getClientDetailViewCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends an FEFilterParam, a file name and the applyForAllClient flag through
        /// BLLFrontEndPreference or the remote client and returns a List of clsZipFile as the
        /// single result item.
        /// </summary>
        public void getPreferenceDataAsync(Model.FEFilterParam oFEFilter, string fileName, bool applyForAllClient, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<Model.clsZipFile> mResult = default(System.Collections.Generic.List<Model.clsZipFile>);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLFrontEndPreference(CurrentUserObj).getPreferenceData(oFEFilter, fileName, applyForAllClient);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getPreferenceData(oFEFilter, fileName, applyForAllClient);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getPreferenceDataCompleted != null) {
                        this.getPreferenceDataCompleted(this, new getPreferenceDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes fileName to InsertPreferenceDetails on BLLFrontEndPreference or the remote client
        /// and returns its string result, null on failure.
        /// </summary>
        public void InsertPreferenceDetailsAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLFrontEndPreference(CurrentUserObj).InsertPreferenceDetails(fileName);
                    else
                        mResult = ServiceFactory.CreateMasterClient().InsertPreferenceDetails(fileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.InsertPreferenceDetailsCompleted != null) {
                        this.InsertPreferenceDetailsCompleted(this, new InsertPreferenceDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Parameterless lookup through BLLFrontEndPreference or the remote client, reported as one
        /// clsZipFile through getInstrumentDataCompleted.
        /// </summary>
        public void getInstrumentDataAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLFrontEndPreference(CurrentUserObj).getInstrumentData();
                    else
                        mResult = ServiceFactory.CreateMasterClient().getInstrumentData();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getInstrumentDataCompleted != null) {
                        this.getInstrumentDataCompleted(this, new getInstrumentDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Remote-only call forwarding 21 arguments positionally: tcPeriodicity, then an int and a
        /// string for each of zone, region, branch, family, dealer, team, introducer, relationship
        /// and subfamily, then tnSoftwareprovider and tnTemplateselection.
        /// </summary>
        public void GetRelifrontendprefAsync(string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, int tnTemplateselection, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The argument order must match GetRelifrontendpref exactly; most neighbours
                    // share a type, so a swap compiles and only shows up in the returned data.
                    mResult = ServiceFactory.CreateMasterClient().GetRelifrontendpref(tcPeriodicity, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tnTemplateselection);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetRelifrontendprefCompleted != null) {
                        this.GetRelifrontendprefCompleted(this, new GetRelifrontendprefCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Routed by TwoTier to bllRenbevexFrontendpref or the remote client with a software number
        /// and an option string, returning one clsZipFile.
        /// </summary>
        public void getExchRuleAsync(int tnctclsoftware, string lcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllRenbevexFrontendpref(CurrentUserObj).getExchRule(tnctclsoftware, lcOption);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getExchRule(tnctclsoftware, lcOption);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExchRuleCompleted != null) {
                        this.getExchRuleCompleted(this, new getExchRuleCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Remote-only update that sends tcFilename to Updatefrontndpref and reports back a string,
        /// even when other calls run in two-tier mode.
        /// </summary>
        public void UpdatefrontndprefAsync(string tcFilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().Updatefrontndpref(tcFilename);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdatefrontndprefCompleted != null) {
                        this.UpdatefrontndprefCompleted(this, new UpdatefrontndprefCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Remote-only export forwarding 23 arguments: the nine int-and-string filter pairs, then
        /// tnSoftwareprovider, tcComFirmnumber, tcPeriodicityfilter, tcVersionControl and
        /// tnTemplateselection. Here the periodicity filter comes after the pairs, unlike
        /// GetRelifrontendprefAsync, where periodicity comes first.
        /// </summary>
        public void ExportFrontendprefAsync(int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, string tcComFirmnumber, string tcPeriodicityfilter, string tcVersionControl, int tnTemplateselection, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // All 23 values are passed through unchanged, and the single clsZipFile result
                    // or the caught exception goes to ExportFrontendprefCompleted.
                    mResult = ServiceFactory.CreateMasterClient().ExportFrontendpref(tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tcComFirmnumber, tcPeriodicityfilter, tcVersionControl, tnTemplateselection);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExportFrontendprefCompleted != null) {
                        this.ExportFrontendprefCompleted(this, new ExportFrontendprefCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Looks up data for one scrip code through a new bllCompBookTyp in two-tier mode or the
        /// remote client otherwise, and raises getScripexbooktypeCompleted on the UI thread with a
        /// single result item.
        /// </summary>
        public void getScripexbooktypeAsync(string tcScripcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCompBookTyp(CurrentUserObj).getScripexbooktype(tcScripcode);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getScripexbooktype(tcScripcode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getScripexbooktypeCompleted != null) {
                        this.getScripexbooktypeCompleted(this, new getScripexbooktypeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
