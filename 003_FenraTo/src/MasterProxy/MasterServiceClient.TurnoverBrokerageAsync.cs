/*
 * Runs brokerage master lookups and one update off the UI thread and reports each outcome through
 * a matching Completed event. Every method starts a background task that, when TwoTier is set,
 * calls a newly built business-layer object with CurrentUserObj, and otherwise calls the same
 * operation on a fresh client from ServiceFactory.CreateMasterClient(). The return value, any out
 * or ref values and any caught exception are packed into event args. These are raised on the WPF
 * application dispatcher, so handlers run on the UI thread. No method returns its task, so callers
 * learn of completion only through the event, which also carries back the userState they passed
 * in.
 */
namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {

        /// <summary>
        /// The three strings go unchanged to either path. In two-tier mode this uses
        /// bllOptionWriterBrokerage, the same class as GetOptionWriterBrokerageBrowseAsync, so both
        /// share one business-layer type.
        /// </summary>
        public void getBSETranBasicDtlsBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, object userState) {
            // The task is started and not kept, so this method returns before any work is done and
            // the caller cannot await or cancel it.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Filled by the callee through ref. It stays null if the call throws before
                // assigning it.
                string p_Error = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                // Every exception from either path is caught here, so a failed call still reaches
                // the event, with the exception as its error and mResult left null.
                try {
                    // TwoTier and CurrentUserObj are read on the background thread when the task
                    // runs, not when the method was called, so changing them in between affects
                    // this call.
                    if (TwoTier)
                        mResult = new BLL.bllOptionWriterBrokerage(CurrentUserObj).getBSETranBasicDtlsBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getBSETranBasicDtlsBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                }
                catch (System.Exception e) {
                    // Keeping the exception instead of rethrowing lets the dispatcher step below
                    // run in every outcome.
                    _Exception = e;
                }
                // BeginInvoke only queues the handler call on the UI dispatcher, so the background
                // thread finishes without waiting for subscribers.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscriber check runs on the UI thread after the work is done. A handler
                    // attached late still gets the result, and with no handler the result is
                    // discarded.
                    if (this.getBSETranBasicDtlsBrowseCompleted != null) {
                        // The array holds the zip result first and the error text second. False
                        // marks the call as not cancelled, and userState is handed back as given.
                        this.getBSETranBasicDtlsBrowseCompleted(this, new getBSETranBasicDtlsBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Same pattern as the BSE browse above and the same business-layer class, but calling
        /// GetOptionWriterBrokerageBrowse.
        /// </summary>
        public void GetOptionWriterBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllOptionWriterBrokerage(CurrentUserObj).GetOptionWriterBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetOptionWriterBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Queued on the UI dispatcher like the others; the background thread does not wait
                // for the handler.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetOptionWriterBrokerageBrowseCompleted != null) {
                        this.GetOptionWriterBrokerageBrowseCompleted(this, new GetOptionWriterBrokerageBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Uses bllCarryForwardBrokerage in two-tier mode. The result still arrives as a zip object
        /// plus error text.
        /// </summary>
        public void GetCarryForwardBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCarryForwardBrokerage(CurrentUserObj).GetCarryForwardBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCarryForwardBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Completion is posted even when _Exception is set, so handlers must check the
                // error before reading the result.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCarryForwardBrokerageBrowseCompleted != null) {
                        this.GetCarryForwardBrokerageBrowseCompleted(this, new GetCarryForwardBrokerageBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// A paged or searched view. vRecordnumber, AllRecords and SearchRecord go unchanged to the
        /// callee, which returns a record count and a list of role buttons through out parameters
        /// alongside the zip result.
        /// </summary>
        public void GetTurnoverBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Defaults are 0 and null. If the call throws, handlers may see these defaults, or
                // whatever the callee assigned before failing.
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllTurnOverBrokerage(CurrentUserObj).GetTurnoverBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcDevice, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetTurnoverBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcDevice, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetTurnoverBrokerageViewCompleted != null) {
                        // Three slots, in order: the zip result, the boxed record count and the
                        // role-button list.
                        this.GetTurnoverBrokerageViewCompleted(this, new GetTurnoverBrokerageViewCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Like the other browse wrappers but with a fourth string, tcOptionSelected, passed
        /// through to both paths.
        /// </summary>
        public void GetTurnOverBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string tcOptionSelected, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllTurnOverBrokerage(CurrentUserObj).GetTurnOverBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, tcOptionSelected, ref p_Error);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetTurnOverBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, tcOptionSelected, ref p_Error);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetTurnOverBrokerageBrowseCompleted != null) {
                        this.GetTurnOverBrokerageBrowseCompleted(this, new GetTurnOverBrokerageBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// The only wrapper that sends a parameter object instead of query strings. It gets back a
        /// plain string instead of a zip file, and has no ref error text, so failures reach
        /// handlers only as the exception.
        /// </summary>
        public void GetTurnOverBrokerageUpdateAsync(Model.TurnOverBrokerageMasterParam vTurnOverBrokerageMasterParam, string UserAction, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null when the update throws, and that null is then what the single-slot
                // result array carries.
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllTurnOverBrokerage(CurrentUserObj).GetTurnOverBrokerageUpdate(vTurnOverBrokerageMasterParam, UserAction, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetTurnOverBrokerageUpdate(vTurnOverBrokerageMasterParam, UserAction, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetTurnOverBrokerageUpdateCompleted != null) {
                        // One-element array, since the update returns only its string result.
                        this.GetTurnOverBrokerageUpdateCompleted(this, new GetTurnOverBrokerageUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Passes the copy count, file type and start and end codes through. The callee reports the
        /// output type through an out parameter, which becomes the second value in the result
        /// array.
        /// </summary>
        public void GetDosTurnOverBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Remains null if the call throws before assigning it.
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllTurnOverBrokerage(CurrentUserObj).GetDosTurnOverBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDosTurnOverBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Handlers get the zip result first and the output type second.
                    if (this.GetDosTurnOverBrokerageCompleted != null) {
                        this.GetDosTurnOverBrokerageCompleted(this, new GetDosTurnOverBrokerageCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Mirrors GetTurnoverBrokerageViewAsync, but passes lcScripCode where that method passes
        /// lcDevice, and uses bllClientScripBrokerage in two-tier mode.
        /// </summary>
        public void GetClientScripBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcScripCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays 0 and null on failure, as in the turnover view.
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientScripBrokerage(CurrentUserObj).GetClientScripBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcScripCode, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetClientScripBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcScripCode, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetClientScripBrokerageViewCompleted != null) {
                        // Same three-slot layout as the turnover view: zip result, record count,
                        // role buttons.
                        this.GetClientScripBrokerageViewCompleted(this, new GetClientScripBrokerageViewCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// The last browse wrapper. It sends the three strings to bllClientScripBrokerage or the
        /// service and returns the zip result with error text.
        /// </summary>
        public void GetClientScripBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllClientScripBrokerage(CurrentUserObj).GetClientScripBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetClientScripBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // As everywhere here, the event is raised on the UI thread whether the call
                // succeeded or failed.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetClientScripBrokerageBrowseCompleted != null) {
                        this.GetClientScripBrokerageBrowseCompleted(this, new GetClientScripBrokerageBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
