/*
 * Adds event-based asynchronous wrappers to the master service client. Each method starts a
 * background task that either calls the service through a new client from ServiceFactory or, for
 * most methods when TwoTier is set, calls an in-process BLL object built with CurrentUserObj. The
 * return value and any out or ref values are gathered into an object array, and any exception is
 * caught instead of thrown. The method then posts a raise of its matching Completed event to the
 * WPF application dispatcher. Handlers therefore run on the UI thread, on success and on failure
 * alike, and receive the caller's userState.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterProxy.MasterService>, MasterProxy.MasterService {
        
        /// <summary>
        /// Returns at once; the prospect client details and the role-button list arrive later
        /// through getProspClientDetailsCompleted as the first and second results. There is no
        /// TwoTier branch here, so the call goes to the service even in the mode where other
        /// methods here use a BLL object.
        /// </summary>
        public void getProspClientDetailsAsync(object userState = null) {
            // StartNew with no scheduler argument runs the delegate on TaskScheduler.Current,
            // which is the thread pool unless this is called from inside a task on another
            // scheduler, so the caller's thread is not held by the call.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Out targets start at their defaults, null here, so that if the call throws
                // before assigning them they still have a value to put in the results array.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The remote call goes through a new client from ServiceFactory, not through
                    // this instance; this object only serves as the sender of the Completed event.
                    mResult = ServiceFactory.CreateMasterClient().getProspClientDetails(out RoleButton);
                }
                catch (System.Exception e) {
                    // The exception is kept, not rethrown: a throw here would end the task with no
                    // Completed event, whereas keeping it lets handlers receive it as the error
                    // next to null results.
                    _Exception = e;
                }
                // BeginInvoke queues the raise on the dispatcher of Application.Current and
                // returns without waiting, so the task ends once the raise is queued; handlers
                // then run on the UI thread and may touch WPF controls directly.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscriber check runs on the UI thread at raise time, so a handler
                    // attached after the Async call but before the dispatcher gets here still
                    // receives the result; with no subscriber the result is dropped.
                    if (this.getProspClientDetailsCompleted != null) {
                        // Results go in a fixed order, mResult then RoleButton, and position in
                        // this array is the only link between a value and the args type that
                        // receives it, so order and count must stay in step with that type.
                        this.getProspClientDetailsCompleted(this, new getProspClientDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends a prospect client record and a UserAction string to the service and reports the
        /// returned string as the single result, null if the call throws; like
        /// getProspClientDetailsAsync it ignores TwoTier.
        /// </summary>
        public void ExProcProsClientMastAsync(Model.ProspClientMastParam vGetProcPrClientParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().ExProcProsClientMast(vGetProcPrClientParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcProsClientMastCompleted != null) {
                        this.ExProcProsClientMastCompleted(this, new ExProcProsClientMastCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Option is captured by the delegate and forwarded unchanged to whichever path runs; the
        /// results are the zip payload and the role-button list.
        /// </summary>
        public void getCategoryDetailsAsync(string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier and CurrentUserObj are read on the background thread when the task
                    // runs, not when this method is called, so a change in between decides the
                    // path and the user the BLL object is built with; when true the work runs in
                    // this process through bllCategoryMaster.
                    if (TwoTier)
                        mResult = new BLL.bllCategoryMaster(CurrentUserObj).getCategoryDetails(out RoleButton, Option);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getCategoryDetails(out RoleButton, Option);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCategoryDetailsCompleted != null) {
                        this.getCategoryDetailsCompleted(this, new getCategoryDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Same two-result shape as getCategoryDetailsAsync but with no input; the in-process path
        /// uses bllDirectClientMaster.
        /// </summary>
        public void getDirectClientMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDirectClientMaster(CurrentUserObj).getDirectClientMasterDetails(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getDirectClientMasterDetails(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDirectClientMasterDetailsCompleted != null) {
                        this.getDirectClientMasterDetailsCompleted(this, new getDirectClientMasterDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes DPMainString and yields only the zip payload, so the results array has one slot;
        /// the in-process path uses bllDpMaster.
        /// </summary>
        public void GetDiectDPmasterAsync(string DPMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDpMaster(CurrentUserObj).GetDiectDPmaster(DPMainString);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDiectDPmaster(DPMainString);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDiectDPmasterCompleted != null) {
                        this.GetDiectDPmasterCompleted(this, new GetDiectDPmasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Always remote: there is no TwoTier branch, so ClientMainString is sent to the service
        /// whatever mode the client is in; one result, the zip payload.
        /// </summary>
        public void GetMainClientAsync(string ClientMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().GetMainClient(ClientMainString);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetMainClientCompleted != null) {
                        this.GetMainClientCompleted(this, new GetMainClientCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Shaped like GetMainClientAsync, with the same ClientMainString input sent to a different
        /// service operation; also service-only.
        /// </summary>
        public void GetInstitutionalClientAsync(string ClientMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().GetInstitutionalClient(ClientMainString);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetInstitutionalClientCompleted != null) {
                        this.GetInstitutionalClientCompleted(this, new GetInstitutionalClientCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Saves a direct client record through the service with UserAction and reports the
        /// returned string; there is no in-process path.
        /// </summary>
        public void ExProcDirectClientMastAsync(Model.DirectClientMParam vGetProcsDirectclientParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().ExProcDirectClientMast(vGetProcsDirectclientParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcDirectClientMastCompleted != null) {
                        this.ExProcDirectClientMastCompleted(this, new ExProcDirectClientMastCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// All fourteen report arguments are forwarded unchanged and in the same order to both
        /// paths, so the BLL and service signatures must keep that order; where neighbouring types
        /// match, a reordering on one side would bind values to the wrong parameter without a
        /// compile error.
        /// </summary>
        public void GetDosDirectClientMasterAsync(string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // p_OutputType is filled through the call's out parameter and becomes the second
                // result; it stays null if the call throws.
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDirectClientMaster(CurrentUserObj).GetDosDirectClientMaster(out p_OutputType, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDosDirectClientMaster(out p_OutputType, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDosDirectClientMasterCompleted != null) {
                        this.GetDosDirectClientMasterCompleted(this, new GetDosDirectClientMasterCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// vRecordnumber is nullable and passed as is, so a null reaches the BLL or service
        /// unchanged, together with the two flags, lcOownCode and tcOptionType.
        /// </summary>
        public void GetCommodityTurnOverViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // vCount starts at 0 and, being an int, is boxed when placed in the results array,
                // so a failed call reports a count of 0 next to the error, not null.
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCommodityTurnOver(CurrentUserObj).GetCommodityTurnOverView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCommodityTurnOverView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCommodityTurnOverViewCompleted != null) {
                        // Three results in order: the zip payload, the record count, then the
                        // role-button list.
                        this.GetCommodityTurnOverViewCompleted(this, new GetCommodityTurnOverViewCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// p_Error is a plain input here, not a ref parameter, so the caller's variable never
        /// changes.
        /// </summary>
        public void GetCommodityTurnOverBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The copy is what gets passed by ref; the last value the BLL or service wrote to
                // it, or the original p_Error if nothing was written, is sent as the second
                // result. For example, passing an empty string returns an empty string unless the
                // callee assigns it.
                string p_Error_ = p_Error;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCommodityTurnOver(CurrentUserObj).GetCommodityTurnOverBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCommodityTurnOverBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCommodityTurnOverBrowseCompleted != null) {
                        this.GetCommodityTurnOverBrowseCompleted(this, new GetCommodityTurnOverBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes no input and yields just the zip payload; in process it uses the same
        /// bllCommodityTurnOver type as the view and browse calls, with a new instance on each
        /// call.
        /// </summary>
        public void GetCommodityTurnOverExtraDetailAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCommodityTurnOver(CurrentUserObj).GetCommodityTurnOverExtraDetail();
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCommodityTurnOverExtraDetail();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCommodityTurnOverExtraDetailCompleted != null) {
                        this.GetCommodityTurnOverExtraDetailCompleted(this, new GetCommodityTurnOverExtraDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends the turnover parameter object and UserAction; the string returned by either path
        /// is the single result, null if the call throws.
        /// </summary>
        public void GetCommodityTurnOverUpdateAsync(Model.CommodityTurnOverParam vCommodityTurnOverParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCommodityTurnOver(CurrentUserObj).GetCommodityTurnOverUpdate(vCommodityTurnOverParam, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCommodityTurnOverUpdate(vCommodityTurnOverParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCommodityTurnOverUpdateCompleted != null) {
                        this.GetCommodityTurnOverUpdateCompleted(this, new GetCommodityTurnOverUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Like GetCommodityTurnOverViewAsync without tcOptionType: results are the zip payload,
        /// the record count and the role-button list, and the in-process path uses
        /// bllCommoditySpecific.
        /// </summary>
        public void GetCommoditySpecificViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCommoditySpecific(CurrentUserObj).GetCommoditySpecificView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCommoditySpecificView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCommoditySpecificViewCompleted != null) {
                        // The raise sits after the try, so a handler that throws does so on the UI
                        // thread inside the dispatched action, and the exception goes to the
                        // dispatcher instead of into the args.
                        this.GetCommoditySpecificViewCompleted(this, new GetCommoditySpecificViewCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
