/*
 * Runs each master-data request (margin, periodicity, regional and zonal codes, WMS client data,
 * client views, front-end preferences, exchange rules, scrip book types) off the caller's thread
 * and reports back through a matching Completed event. A background delegate captures the
 * arguments. When TwoTier is true it builds a business-layer object from CurrentUserObj, and
 * otherwise it asks ServiceFactory for a master service client. It keeps the returned value or the
 * caught exception in locals, then queues a lambda on the WPF dispatcher that wraps them in new
 * event args. TwoTier, CurrentUserObj and the event fields are read when the work runs, not at
 * call time.
 */
using System.Collections.Generic;
using Model;

namespace FenraTo.MasterProxy {

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// The call runs on a thread-pool worker, then raises GetMarginDetailsCompleted on the WPF
        /// dispatcher. Every other Async method in this class follows the same pattern. The
        /// caller's thread is never blocked, and the method returns before the result exists.
        /// </summary>
        public void GetMarginDetailsAsync(string fileName, string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, short tnignoreswprovider) {
            // QueueUserWorkItem is given no state argument, so the state value passed on to the
            // event args as the user state is always null.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                // Starts as null and is replaced only by a successful return, so when either
                // branch throws, the event carries a null result together with the exception.
                List<clsZipFile> _MarginDetails = null;
                // Stays null on success and becomes the caught exception on failure; the
                // dispatcher lambda passes it as the error argument of the event args in both
                // cases.
                System.Exception _Exception = null;
                // The try wraps both branches, including building BLLGlobalSettings and creating
                // the service client, so a failure in construction is captured the same way as a
                // failure in the call itself.
                try {
                    // TwoTier chooses the path. When it is true, the business layer runs in this
                    // process under CurrentUserObj. When it is false, a service client is created
                    // for this call and the request goes over WCF.
                    if (this.TwoTier) {
                        // The local and remote paths must be given the same argument list in the
                        // same order. The business layer and the service operation are expected to
                        // return the same result shape, List<clsZipFile>.
                        _MarginDetails = new BLL.BLLGlobalSettings(this.CurrentUserObj).GetMarginDetails(fileName, tcPeriodicity, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tnignoreswprovider);
                    }
                    else {
                        // A new client comes from ServiceFactory on every call. This proxy is not
                        // reused for the remote hop.
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        // Both locals are written here on the pool thread and read later in the
                        // dispatcher lambda; BeginInvoke is reached only after this try/catch has
                        // finished, so the callback sees the final values.
                        _MarginDetails = serviceClient.GetMarginDetails(fileName, tcPeriodicity, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tnignoreswprovider);
                    }
                }
                catch (System.Exception _Exception1) {
                    // Catching System.Exception also takes in communication and timeout faults
                    // from the remote branch, which would otherwise end the process when thrown
                    // unhandled on a pool thread.
                    _Exception = _Exception1;
                }
                // BeginInvoke puts the callback on the dispatcher's queue and does not wait for
                // it. Application.Current must not be null at this point, or a
                // NullReferenceException is thrown on the worker thread, where nothing catches it.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        // The event field is read when the callback runs. A handler attached after
                        // the call started but before dispatch still gets the result, and if no
                        // handler is attached, the result is dropped without notice.
                        if (((object)(this.GetMarginDetailsCompleted)) != null) {
                            // The third argument, false, is the cancelled flag. No path in this
                            // class sets it to true, because the work cannot be cancelled once it
                            // is queued.
                            this.GetMarginDetailsCompleted(this, new GetMarginDetailsCompletedEventArgs(new object[] {
                                _MarginDetails}, _Exception, false, state));
                        }}));
            });
        }

        /// <summary>
        /// This is a save call: it hands the business layer or the service a file name and an
        /// option name. The string the service returns is passed through unchanged as the result.
        /// </summary>
        public void InsertMarginDetailsAsync(string fileName, string tcOptionName) {
            // Follows the GetMarginDetailsAsync shape with two string inputs; the method returns
            // as soon as the work item is queued, before any save has been attempted.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                // Typed string here, unlike the list in GetMarginDetailsAsync, so the event args
                // for this call wrap a single string.
                string _MarginDetails = null;
                System.Exception _Exception = null;
                try {
                    // TwoTier is read when the pool thread runs this delegate, not when
                    // InsertMarginDetailsAsync was called, so a change made in between decides
                    // which path is taken.
                    if (this.TwoTier) {
                        // A new BLLGlobalSettings is built for each call from CurrentUserObj, also
                        // read at run time, so no business-layer instance is kept between calls.
                        _MarginDetails = new BLL.BLLGlobalSettings(this.CurrentUserObj).InsertMarginDetails(fileName, tcOptionName);
                    }
                    else {
                        // Whether the client cannot be created or the call fails, the exception
                        // ends in the catch below and the result stays null.
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        // The remote result goes into the same local as the local-path result, so
                        // a handler cannot tell which path produced the string.
                        _MarginDetails = serviceClient.InsertMarginDetails(fileName, tcOptionName);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                // Marshals back to the UI thread so handlers can touch WPF objects; the pool
                // thread finishes right after queueing and does not wait for the handler.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        // Checked on the dispatcher thread; with no subscriber the save has still
                        // been attempted, but its returned string and any exception are discarded.
                        if (((object)(this.InsertMarginDetailsCompleted)) != null) {
                            // The result sits at index 0 of a one-element array, paired with the
                            // captured exception and the null state.
                            this.InsertMarginDetailsCompleted(this, new InsertMarginDetailsCompletedEventArgs(new object[] {
                                _MarginDetails}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// The result variable is named _MarginDetails, but it holds the periodicity data returned
        /// for the given ctclSoftwareProvider.
        /// </summary>
        public void GetPeriodicityAsync(int ctclSoftwareProvider) {
            // ctclSoftwareProvider is the only input and is forwarded to GetPeriodicity on either
            // path with no range check, so zero or negative values reach the business layer or
            // service as given.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                // A single clsZipFile rather than a list as in GetMarginDetailsAsync, so the two
                // Completed events carry results of different types.
                clsZipFile _MarginDetails = null;
                System.Exception _Exception = null;
                try {
                    // The branch is chosen per call on the pool thread, so two calls made around a
                    // change of TwoTier can take different paths.
                    if (this.TwoTier) {
                        _MarginDetails = new BLL.BLLGlobalSettings(this.CurrentUserObj).GetPeriodicity(ctclSoftwareProvider);
                    }
                    else {
                        // A fresh client per call means no channel state carries over from an
                        // earlier GetPeriodicity request.
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        _MarginDetails = serviceClient.GetPeriodicity(ctclSoftwareProvider);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                // Runs whether the call succeeded or failed, so exactly one event is raised per
                // call when a handler is attached.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        // The handler list is read at dispatch time; a handler removed before this
                        // point receives nothing.
                        if (((object)(this.GetPeriodicityCompleted)) != null) {
                            this.GetPeriodicityCompleted(this, new GetPeriodicityCompletedEventArgs(new object[] {
                                _MarginDetails}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// On the local path this calls BLLGlobalSettings.QuickSave. On the remote path it calls
        /// the QuickSaveMarginDetails operation. The two names differ, but both take the same
        /// single file-name argument.
        /// </summary>
        public void QuickSaveMarginDetailsAsync(string fileName) {
            // Sends only the file name; unlike InsertMarginDetailsAsync no option name is passed
            // on either path.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                // Holds the string returned by QuickSave or QuickSaveMarginDetails; it stays null
                // if either call throws.
                string _MarginDetails = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // BLLGlobalSettings is the same business-layer type used by the three
                        // margin and periodicity methods above, built fresh from CurrentUserObj.
                        _MarginDetails = new BLL.BLLGlobalSettings(this.CurrentUserObj).QuickSave(fileName);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        // Whatever string the service returns is placed in the same local as the
                        // local-path result and reaches the handler unchanged.
                        _MarginDetails = serviceClient.QuickSaveMarginDetails(fileName);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                // The lambda captures the result, exception and state locals of this delegate,
                // which are not touched again once this line queues it.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        // No handler means a failed quick save goes unreported, since the
                        // exception is delivered only through this event.
                        if (((object)(this.QuickSaveMarginDetailsCompleted)) != null) {
                            this.QuickSaveMarginDetailsCompleted(this, new QuickSaveMarginDetailsCompletedEventArgs(new object[] {
                                _MarginDetails}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// Unlike the ThreadPool methods, this one starts its work with Task.Factory.StartNew,
        /// returns two results, and hands the event args a literal null as user state.
        /// </summary>
        public void getRegionalDetailsAsync() {
            // The Task is neither stored nor returned, so the only way to learn the outcome is the
            // getRegionalDetailsCompleted event.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Filled through an out parameter by either branch; declared here so the
                // dispatcher lambda can read it next to mResult.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                // default of clsZipFile is null, since the type is a reference type elsewhere
                // assigned null, giving the same start value as the other methods.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier and CurrentUserObj are used without this here but are the same
                    // members, read when the task runs.
                    if (TwoTier)
                        mResult = new BLL.bllRegionalMaster(CurrentUserObj).getRegionalDetails(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getRegionalDetails(out RoleButton);
                }
                catch (System.Exception e) {
                    // On failure mResult stays null and RoleButton holds whatever the callee
                    // assigned before throwing, which is null if nothing was assigned.
                    _Exception = e;
                }
                // The lambda reads mResult, RoleButton and _Exception on the UI thread only after
                // the task body has finished writing them.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getRegionalDetailsCompleted != null) {
                        // Two results are packed: index 0 is the clsZipFile and index 1 the out
                        // list, so handlers get both from one event.
                        this.getRegionalDetailsCompleted(this, new getRegionalDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, null));
                    }
                }));
            });
        }

        /// <summary>
        /// Mirrors getRegionalDetailsAsync step by step on the same bllRegionalMaster type, calling
        /// getZonalCode instead of getRegionalDetails.
        /// </summary>
        public void GetZonalCodeAsync() {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Declared with the same name as in getRegionalDetailsAsync; it receives the out
                // list returned alongside the zonal code data.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The business-layer and service methods are spelled getZonalCode in lower
                    // camel case, while this wrapper and its event use GetZonalCode.
                    if (TwoTier)
                        mResult = new BLL.bllRegionalMaster(CurrentUserObj).getZonalCode(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getZonalCode(out RoleButton);
                }
                catch (System.Exception e) {
                    // The exception is stored instead of being left to fault the discarded Task,
                    // so the event is the only place it surfaces.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetZonalCodeCompleted != null) {
                        // As with the regional call, index 0 holds the clsZipFile and index 1 the
                        // out list, with null as user state.
                        this.GetZonalCodeCompleted(this, new GetZonalCodeCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, null));
                    }
                }));
            });
        }
        /// <summary>
        /// UserAction is passed to the business layer or the service without any check. The string
        /// they return becomes the event result.
        /// </summary>
        public void ExProcRegionalMastAsync(RegionalMasterParam vGetProcRegionalParam, string UserAction) {
            // Back to the ThreadPool pattern with a single string result; the parameter object and
            // action string are captured by the delegate and first used when the work runs.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                // Holds the string returned by ExProcRegionalMast on either path; null if the call
                // throws.
                string _RegionalMaster = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // The same bllRegionalMaster type serves the regional, zonal and
                        // ExProcRegionalMast calls, each time built anew from CurrentUserObj.
                        _RegionalMaster = new BLL.bllRegionalMaster(this.CurrentUserObj).ExProcRegionalMast(vGetProcRegionalParam, UserAction);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        // The remote operation takes the parameter object and action string in the
                        // same order as the local method.
                        _RegionalMaster = serviceClient.ExProcRegionalMast(vGetProcRegionalParam, UserAction);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        // Without a subscriber the outcome of this call, including any exception,
                        // is dropped.
                        if (((object)(this.ExProcRegionalMastCompleted)) != null) {
                            this.ExProcRegionalMastCompleted(this, new ExProcRegionalMastCompletedEventArgs(new object[] {
                                _RegionalMaster}, _Exception, false, state));
                        }}));
            });
        }

        /// <summary>
        /// The parameter spelled Optiion is forwarded unchanged to get2or3dpdetails on both paths.
        /// </summary>
        public void get2or3dpdetailsAsync(string Clientcode, string Optiion) {
            // Both strings are captured by the delegate and are not read until the pool thread
            // runs.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                // Holds the clsZipFile from get2or3dpdetails; bllWMSDetails on the local path is
                // shared with WMSUpdateDataAsync and getWMSClientlisttableAsync.
                clsZipFile _wmsdetails = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // Clientcode comes first and Optiion second on both calls, so swapping
                        // these two strings here would still compile.
                        _wmsdetails = new BLL.bllWMSDetails(this.CurrentUserObj).get2or3dpdetails(Clientcode, Optiion);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        _wmsdetails = serviceClient.get2or3dpdetails(Clientcode, Optiion);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                // The result and any exception reach the UI thread only through this queued
                // lambda.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        if (((object)(this.get2or3dpdetailsCompleted)) != null) {
                            this.get2or3dpdetailsCompleted(this, new get2or3dpdetailsCompletedEventArgs(new object[] {
                                _wmsdetails}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// This sends a file name and an option to WMSUpdateData. The returned string is passed
        /// through as the result.
        /// </summary>
        public void WMSUpdateDataAsync(string FileName, string Optiion) {
            // FileName and Optiion are forwarded in that order to WMSUpdateData on both paths.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                // Null until WMSUpdateData returns; the handler receives null both on failure and
                // when the callee itself returns null.
                string _WMSUpdate = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // A new bllWMSDetails is created per call, so nothing from an earlier
                        // get2or3dpdetails call is reused here.
                        _WMSUpdate = new BLL.bllWMSDetails(this.CurrentUserObj).WMSUpdateData(FileName, Optiion);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        _WMSUpdate = serviceClient.WMSUpdateData(FileName, Optiion);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        // The handler runs on the dispatcher thread, so it can update UI state
                        // directly from the returned string.
                        if (((object)(this.WMSUpdateDataCompleted)) != null) {
                            this.WMSUpdateDataCompleted(this, new WMSUpdateDataCompletedEventArgs(new object[] {
                                _WMSUpdate}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// The local path calls getClientlisttable and the remote path calls getWMSClientlisttable.
        /// Both get the same seven arguments in the same order.
        /// </summary>
        public void getWMSClientlisttableAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend) {
            // Seven values are captured: two ints then five strings, none of them checked here.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                // Holds the table data as a single clsZipFile, whichever of the two differently
                // named calls supplied it.
                clsZipFile _WMSClientlisttable = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // The five trailing strings are all of the same type, so reordering any of
                        // them would compile and send values to the wrong parameters.
                        _WMSClientlisttable = new BLL.bllWMSDetails(this.CurrentUserObj).getClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        // Argument order here must match getClientlisttable above so both paths
                        // see the same values in the same positions.
                        _WMSClientlisttable = serviceClient.getWMSClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        if (((object)(this.getWMSClientlisttableCompleted)) != null) {
                            this.getWMSClientlisttableCompleted(this, new getWMSClientlisttableCompletedEventArgs(new object[] {
                                _WMSClientlisttable}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// This fetches the client view with no arguments. The user context reaches the local path
        /// only through CurrentUserObj.
        /// </summary>
        public void getClientViewAsync() {
            // With no arguments captured, results can differ between calls only through TwoTier,
            // CurrentUserObj and the backend's data.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                clsZipFile _ClientView = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // The local business type here is BLLDalvezoCMView, shared only with
                        // getClientDetailViewAsync in this file.
                        _ClientView = new BLL.BLLDalvezoCMView(this.CurrentUserObj).getClientView();
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        _ClientView = serviceClient.getClientView();
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        // If no handler is attached by dispatch time, the fetched view is
                        // discarded.
                        if (((object)(this.getClientViewCompleted)) != null) {
                            this.getClientViewCompleted(this, new getClientViewCompletedEventArgs(new object[] {
                                _ClientView}, _Exception, false, state));
                        }}));
            });
        }

        /// <summary>
        /// The same client object is handed to the business layer or the service.
        /// </summary>
        public void getClientDetailViewAsync(Model.ModClient client) {
            // The client parameter is captured by the delegate and first used when the pool thread
            // runs, not at the time of the call.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                clsZipFile _ClientView = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // Builds a new BLLDalvezoCMView for the detail lookup, as
                        // getClientViewAsync does for the list view.
                        _ClientView = new BLL.BLLDalvezoCMView(this.CurrentUserObj).getClientDetailView(client);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        _ClientView = serviceClient.getClientDetailView(client);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        if (((object)(this.getClientDetailViewCompleted)) != null) {
                            // The detail view comes back as one clsZipFile at index 0 of the
                            // result array.
                            this.getClientDetailViewCompleted(this, new getClientDetailViewCompletedEventArgs(new object[] {
                                _ClientView}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// Argument order differs by path. The local BLLFrontEndPreference.getPreferenceData takes
        /// fileName first, while the service operation takes oFEFilter first. Keep each call
        /// matched to its own signature when editing.
        /// </summary>
        public void getPreferenceDataAsync(Model.FEFilterParam oFEFilter, string fileName, bool applyForAllClient) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                // A list result, as in GetMarginDetailsAsync, rather than the single clsZipFile
                // most other methods here return.
                List<clsZipFile> _FeFilter = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // applyForAllClient is the third argument on both paths; only the first
                        // two swap places between the local and remote calls.
                        _FeFilter = new BLL.BLLFrontEndPreference(this.CurrentUserObj).getPreferenceData(fileName, oFEFilter, applyForAllClient);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        // A null oFEFilter or fileName is forwarded as given; nothing here checks
                        // either before the call.
                        _FeFilter = serviceClient.getPreferenceData(oFEFilter, fileName, applyForAllClient);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        if (((object)(this.getPreferenceDataCompleted)) != null) {
                            this.getPreferenceDataCompleted(this, new getPreferenceDataCompletedEventArgs(new object[] {
                                _FeFilter}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// The file name is forwarded to InsertPreferenceDetails. The returned string becomes the
        /// result.
        /// </summary>
        public void InsertPreferenceDetailsAsync(string fileName) {
            // Only the file name is captured and forwarded, with the returned string becoming the
            // event result.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                string _PreferenceDetails = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // BLLFrontEndPreference is the same business type used by
                        // getPreferenceDataAsync and getInstrumentDataAsync, created anew each
                        // call.
                        _PreferenceDetails = new BLL.BLLFrontEndPreference(this.CurrentUserObj).InsertPreferenceDetails(fileName);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        _PreferenceDetails = serviceClient.InsertPreferenceDetails(fileName);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        if (((object)(this.InsertPreferenceDetailsCompleted)) != null) {
                            // Any failure of the insert arrives here as the exception with a null
                            // string result.
                            this.InsertPreferenceDetailsCompleted(this, new InsertPreferenceDetailsCompletedEventArgs(new object[] {
                                _PreferenceDetails}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// This fetches instrument data with no arguments, through BLLFrontEndPreference on the
        /// local path.
        /// </summary>
        public void getInstrumentDataAsync() {
            // No inputs are captured, so each call fetches instrument data only according to
            // TwoTier, CurrentUserObj and the backend.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                clsZipFile _InstrumentData = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        _InstrumentData = new BLL.BLLFrontEndPreference(this.CurrentUserObj).getInstrumentData();
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        // The remote getInstrumentData takes no arguments, matching the local
                        // call.
                        _InstrumentData = serviceClient.getInstrumentData();
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        if (((object)(this.getInstrumentDataCompleted)) != null) {
                            this.getInstrumentDataCompleted(this, new getInstrumentDataCompletedEventArgs(new object[] {
                                _InstrumentData}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// The local method is getrelifrontendprf and the remote one is GetRelifrontendpref. Both
        /// receive the same 21 filter arguments in the same order, ending with tnTemplateselection.
        /// </summary>
        public void GetRelifrontendprefAsync(string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, int tnTemplateselection) {
            // Twenty-one values are captured; unlike GetMarginDetailsAsync there is no fileName
            // first and tnTemplateselection replaces tnignoreswprovider at the end.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                // Holds a single clsZipFile from either getrelifrontendprf or GetRelifrontendpref.
                clsZipFile _FFRenbevex = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // From tnEntireZone to tcSubfamilyfilter the arguments alternate int and
                        // string, so swapping two neighbours fails to compile but swapping two
                        // strings or two ints does not.
                        _FFRenbevex = new BLL.bllRenbevexFrontendpref(this.CurrentUserObj).getrelifrontendprf(tcPeriodicity, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tnTemplateselection);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        // Must list the arguments in the same order as the local call above, or
                        // the two paths would receive different filters for the same request.
                        _FFRenbevex = serviceClient.GetRelifrontendpref(tcPeriodicity, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tnTemplateselection);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        if (((object)(this.GetRelifrontendprefCompleted)) != null) {
                            this.GetRelifrontendprefCompleted(this, new GetRelifrontendprefCompletedEventArgs(new object[] {
                                _FFRenbevex}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// The result variable name is reused from GetRelifrontendprefAsync, but here it holds the
        /// exchange-rule data for tnctclsoftware and lcOption.
        /// </summary>
        public void getExchRuleAsync(int tnctclsoftware, string lcOption) {
            // Both inputs are forwarded unchanged to getExchRule on either path; no value of
            // tnctclsoftware or lcOption is checked here.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                clsZipFile _FFRenbevex = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // Uses bllRenbevexFrontendpref, the same business type as the front-end
                        // preference calls next to it.
                        _FFRenbevex = new BLL.bllRenbevexFrontendpref(this.CurrentUserObj).getExchRule(tnctclsoftware, lcOption);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        _FFRenbevex = serviceClient.getExchRule(tnctclsoftware, lcOption);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        if (((object)(this.getExchRuleCompleted)) != null) {
                            // The exchange-rule data reaches the handler as one clsZipFile at
                            // index 0.
                            this.getExchRuleCompleted(this, new getExchRuleCompletedEventArgs(new object[] {
                                _FFRenbevex}, _Exception, false, state));
                        }}));
            });
        }

        /// <summary>
        /// The local path calls UpdateFrontendpre and the remote path calls Updatefrontndpref. Both
        /// take only the file name.
        /// </summary>
        public void UpdatefrontndprefAsync(string tcFilename) {
            // Only tcFilename is captured and sent on; the returned string is the event result.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                string _Updatefrontndpref = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // A fresh bllRenbevexFrontendpref is built from CurrentUserObj at run time
                        // for this update.
                        _Updatefrontndpref = new BLL.bllRenbevexFrontendpref(this.CurrentUserObj).UpdateFrontendpre(tcFilename);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        _Updatefrontndpref = serviceClient.Updatefrontndpref(tcFilename);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        // If no handler is attached, the outcome of the update, including any
                        // exception, is not reported anywhere.
                        if (((object)(this.UpdatefrontndprefCompleted)) != null) {
                            this.UpdatefrontndprefCompleted(this, new UpdatefrontndprefCompletedEventArgs(new object[] {
                                _Updatefrontndpref}, _Exception, false, state));
                        }}));
            });
        }
        /// <summary>
        /// The local business method is GetExportedClforFrontendPref and the service operation is
        /// ExportFrontendpref. Both take 23 arguments, and the firm number, periodicity filter and
        /// version control come just before tnTemplateselection.
        /// </summary>
        public void ExportFrontendprefAsync(int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, string tcComFirmnumber, string tcPeriodicityfilter, string tcVersionControl, int tnTemplateselection) {
            // Twenty-three values are captured and passed unchanged; the ordering rule is the same
            // on both paths.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                clsZipFile _Exportedcl = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // tcComFirmnumber, tcPeriodicityfilter and tcVersionControl are three
                        // consecutive strings, so reordering them would compile while sending
                        // values to the wrong parameters.
                        _Exportedcl = new BLL.bllRenbevexFrontendpref(this.CurrentUserObj).GetExportedClforFrontendPref(tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tcComFirmnumber, tcPeriodicityfilter, tcVersionControl, tnTemplateselection);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        // The remote call must keep the same 23-argument order as
                        // GetExportedClforFrontendPref above.
                        _Exportedcl = serviceClient.ExportFrontendpref(tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tnEntireFamily, tcFamilyfilter, tnEntiredealer, tcDealerfilter, tnEntireteam, tcTeamfilter, tnEntireintroducer, tcIntrofilter, tnEntireRelationship, tcRelationfilter, tnEntiresubfamily, tcSubfamilyfilter, tnSoftwareprovider, tcComFirmnumber, tcPeriodicityfilter, tcVersionControl, tnTemplateselection);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        if (((object)(this.ExportFrontendprefCompleted)) != null) {
                            // The exported data is delivered as one clsZipFile at index 0, with
                            // null state.
                            this.ExportFrontendprefCompleted(this, new ExportFrontendprefCompletedEventArgs(new object[] {
                                _Exportedcl}, _Exception, false, state));
                        }}));
            });
        }

        /// <summary>
        /// This looks up book-type data for one scrip code through bllCompBookTyp on the local
        /// path.
        /// </summary>
        public void getScripexbooktypeAsync(string tcScripcode) {
            // tcScripcode is captured and forwarded unchanged; an empty or null code is passed to
            // the lookup as given.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate (object state) {
                clsZipFile _Scripexbooktype = null;
                System.Exception _Exception = null;
                try {
                    if (this.TwoTier) {
                        // bllCompBookTyp appears only here in this file and is created anew per
                        // call from CurrentUserObj.
                        _Scripexbooktype = new BLL.bllCompBookTyp(this.CurrentUserObj).getScripexbooktype(tcScripcode);
                    }
                    else {
                        var serviceClient = ServiceFactory.CreateMasterClient();
                        _Scripexbooktype = serviceClient.getScripexbooktype(tcScripcode);
                    }
                }
                catch (System.Exception _Exception1) {
                    _Exception = _Exception1;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(
                    () => {
                        if (((object)(this.getScripexbooktypeCompleted)) != null) {
                            // The book-type data or the exception is delivered on the UI thread as
                            // the last step of this call.
                            this.getScripexbooktypeCompleted(this, new getScripexbooktypeCompletedEventArgs(new object[] {
                                _Scripexbooktype}, _Exception, false, state));
                        }}));
            });
        }
    }
}
