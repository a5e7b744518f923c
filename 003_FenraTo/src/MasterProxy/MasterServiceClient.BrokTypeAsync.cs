/*
 * Turns a set of synchronous master-data operations into the event-based async pattern used by the
 * Completed events. SearchAccountTableAsync does its work on a task from Task.Factory.StartNew.
 * Every other method queues its work on Application.Current.Dispatcher and returns at once. Inside
 * the work, the TwoTier field picks the path: a business-layer object built from CurrentUserObj,
 * or a client from ServiceFactory.CreateMasterClient. Any exception is caught and stored, then a
 * second dispatcher item raises the matching Completed event with the result, the error, cancelled
 * set to false and the caller's userState. RoleCheckforTurnBrokStDtAsync also reads and writes the
 * RoleButton and RoleButtonArrey members of the instance.
 */
namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient {
        /// <summary>
        /// The only method here whose work runs on a task from Task.Factory.StartNew instead of on
        /// the dispatcher, so the caller's thread is not held while the search runs; the task is
        /// neither returned nor stored.
        /// </summary>
        public void SearchAccountTableAsync(object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string lcSearchstring = default(string);
                string lcSubString = default(string);
                // Starts as null and stays null when the search throws, and that null is what the
                // handler then receives as the result.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier and CurrentUserObj are read on the task when it runs, not when the
                    // method was called, so a change made in between decides the path taken.
                    if (TwoTier)
                        mResult = new BLL.bllCodeChange(CurrentUserObj).SearchAccountTable(lcSearchstring, lcSubString);
                    else
                        mResult = ServiceFactory.CreateMasterClient().SearchAccountTable(lcSearchstring, lcSubString);
                }
                catch (System.Exception e) {
                    // Caught here because the task object is discarded, so an exception left
                    // inside it would reach no caller; stored this way it travels to the handler
                    // in the event args.
                    _Exception = e;
                }
                // Returns to the application dispatcher so the event is raised on its thread
                // rather than the task's; mResult and _Exception are no longer written once the
                // try block has finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // With no subscriber, the result and any error are dropped without notice.
                    if (this.SearchAccountTableCompleted != null) {
                        // The result travels as the only element of an object array. False marks
                        // the call as not cancelled, and userState comes back unchanged so a
                        // caller can tell overlapping calls apart.
                        this.SearchAccountTableCompleted(this, new SearchAccountTableCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Same shape as SearchAccountTableAsync. Fills the branch lookup through bllCodeChange or
        /// the service.
        /// </summary>
        public void FillBranchLookupAsync(object userState = null) {
            // The work itself is queued on the dispatcher and runs on its thread after items
            // already queued, so the method returns before any lookup happens. The Delegate cast
            // selects the BeginInvoke overload that takes a params array, which is empty because
            // the Action takes no arguments.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                // Assigned only on the service path; the in-process path never touches it.
                MasterServiceClient client;
                System.Exception error = null;
                // Null until the lookup returns, so a throw anywhere in the try leaves the handler
                // a null result.
                Model.clsZipFile retd = null;
                try {
                    // TwoTier is read when this queued item runs, not when FillBranchLookupAsync
                    // was called.
                    if (TwoTier) {
                        // A new business object per call, built from the current user object;
                        // nothing from it is kept on this instance.
                        var objCodeChange = new BLL.bllCodeChange(CurrentUserObj);
                        retd = objCodeChange.FillBranchLookup();
                    }
                    else {
                        // The client is held only in this local and is not stored on the instance
                        // after the work item ends.
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.FillBranchLookup();
                    }
                }
                catch (System.Exception ex) {
                    // Errors from creating the client and from the lookup itself both land here,
                    // so this code gives the handler no way to tell the two apart.
                    error = ex;
                }
                // The completion is a second, separate dispatcher item, so other queued work can
                // run between the end of the lookup and the event.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    // The field is checked for null first; with no subscriber the lookup result is
                    // thrown away.
                    if (this.FillBranchLookupCompleted != null)
                        this.FillBranchLookupCompleted(this, new FillBranchLookupCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads the exchange list. The in-process path uses bllPositionLimit.GetExchange, while
        /// the service method is named getExchange.
        /// </summary>
        public void getExchangeAsync(object userState = null) {
            // Takes no input beyond userState; on the in-process path the only other input is
            // CurrentUserObj.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        // bllPositionLimit also backs getPosLimitAsync and UpdatePosLimitAsync,
                        // and each of those calls builds its own instance.
                        var ObjPositionLimit = new BLL.bllPositionLimit(CurrentUserObj);
                        retd = ObjPositionLimit.GetExchange();
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.getExchange();
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                // userState is captured by both nested closures and handed back untouched in the
                // event args.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.getExchangeCompleted != null)
                        this.getExchangeCompleted(this, new getExchangeCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads position limits for one exchange and expiry date. Both values are passed unchanged
        /// to either path. A failure arrives as Error with a null Result.
        /// </summary>
        public void getPosLimitAsync(string ldExchange, System.DateTime ldExpirydate, object userState = null) {
            // The closure captures these parameters, which this method never reassigns, so the
            // queued work uses the values exactly as passed.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        var ObjPositionLimit = new BLL.bllPositionLimit(CurrentUserObj);
                        // The in-process method is GetPositionLimitlst while the service method is
                        // getPosLimit; both receive the exchange first and the expiry date second.
                        retd = ObjPositionLimit.GetPositionLimitlst(ldExchange, ldExpirydate);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.getPosLimit(ldExchange, ldExpirydate);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.getPosLimitCompleted != null)
                        this.getPosLimitCompleted(this, new getPosLimitCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Applies position limits from the named file for the given trade date. The result is the
        /// string returned by the update, and null when it threw.
        /// </summary>
        public void UpdatePosLimitAsync(string tcFileName, System.DateTime tdTrandate, object userState = null) {
            // Only the file name is passed on. This method neither opens nor checks the file, so a
            // bad name surfaces as whatever the update or the service throws.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                // Typed as string, so UpdatePosLimitCompletedEventArgs receives a string rather
                // than a clsZipFile.
                string retd = null;
                try {
                    // tdTrandate is passed as the DateTime given, with no change to its kind or
                    // time of day here.
                    if (TwoTier) {
                        var objPositionLimit = new BLL.bllPositionLimit(CurrentUserObj);
                        retd = objPositionLimit.UpdatePosLimit(tcFileName, tdTrandate);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.UpdatePosLimit(tcFileName, tdTrandate);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    // The returned string is placed in the array as is; the handler learns the
                    // outcome from it and from Error, because this method adds no status of its
                    // own.
                    if (this.UpdatePosLimitCompleted != null)
                        this.UpdatePosLimitCompleted(this, new UpdatePosLimitCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Lists clients for segment closure between startDate and endDate. Both dates are passed
        /// through as given; this method does not check their order.
        /// </summary>
        public void getClientClosingListAsync(System.DateTime startDate, System.DateTime endDate, object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        var objectbllSegmentClosure = new BLL.bllSegmentClosure(CurrentUserObj);
                        // In-process the call is GetClientListTable, while the service exposes
                        // getClientClosingList; both feed the same Completed event.
                        retd = objectbllSegmentClosure.GetClientListTable(startDate, endDate);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.getClientClosingList(startDate, endDate);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.getClientClosingListCompleted != null)
                        this.getClientClosingListCompleted(this, new getClientClosingListCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads the segment closure document through bllSegmentClosure or the service.
        /// </summary>
        public void getSegmentClosureDocumentAsync(object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        // bllSegmentClosure is also used by getClientClosingListAsync; each method
                        // builds its own instance from CurrentUserObj, so no state passes between
                        // them.
                        var objectbllSegmentClosure = new BLL.bllSegmentClosure(CurrentUserObj);
                        retd = objectbllSegmentClosure.getSegmentClosureDocument();
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.getSegmentClosureDocument();
                    }
                }
                catch (System.Exception ex) {
                    // An exception from either getSegmentClosureDocument call leaves retd null.
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.getSegmentClosureDocumentCompleted != null)
                        this.getSegmentClosureDocumentCompleted(this, new getSegmentClosureDocumentCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads the firm data for master synchronisation.
        /// </summary>
        public void getFirmAsync(object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        // bllMastDetSynchronization, here and in GetSynchDetailsAsync, is built
                        // afresh on each call from CurrentUserObj.
                        var objbllMastDetSynchronization = new BLL.bllMastDetSynchronization(CurrentUserObj);
                        retd = objbllMastDetSynchronization.getFirm();
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.getFirm();
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    // The null check runs when this queued item runs, so a handler added after
                    // that point misses this result.
                    if (this.getFirmCompleted != null)
                        this.getFirmCompleted(this, new getFirmCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads the synchronisation details for tcCompFilter. The six int flags keep their order
        /// on both paths, so swapping any two changes which detail groups are asked for. The result
        /// is a modMastDetSynch, not a clsZipFile.
        /// </summary>
        public void GetSynchDetailsAsync(string tcCompFilter, int tcncliadddet, int tcncliuccdet, int tcncliemaildet, int tcncliuserdeffield, int tcnclicontropt, int tcncliremissierdet, object userState = null) {
            // tcCompFilter and the six int flags are captured by the closure and forwarded by
            // position; none of them is checked or limited to a range here.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                // Declared as modMastDetSynch because both GetSynchDetails calls return that
                // model; it stays null on failure.
                Model.modMastDetSynch retd = null;
                try {
                    if (TwoTier) {
                        var objComservice = new BLL.bllMastDetSynchronization(CurrentUserObj);
                        retd = objComservice.GetSynchDetails(tcCompFilter, tcncliadddet, tcncliuccdet, tcncliemaildet, tcncliuserdeffield, tcnclicontropt, tcncliremissierdet);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.GetSynchDetails(tcCompFilter, tcncliadddet, tcncliuccdet, tcncliemaildet, tcncliuserdeffield, tcnclicontropt, tcncliremissierdet);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    // The modMastDetSynch goes into the object array the same way the clsZipFile
                    // results of the other methods do.
                    if (this.GetSynchDetailsCompleted != null)
                        this.GetSynchDetailsCompleted(this, new GetSynchDetailsCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Lists clients for the turnover brokerage start date screen, filtered by tcMainList.
        /// </summary>
        public void GetTurnBrokClilistAsync(string tcMainList, object userState = null) {
            // tcMainList is forwarded unchanged; an empty or null filter is passed as it is, and
            // what it means is decided by the called method.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        // bllTurnOverBrokStartDt backs this method and the five methods after it,
                        // and each of them builds its own instance.
                        var objComservice = new BLL.bllTurnOverBrokStartDt(CurrentUserObj);
                        retd = objComservice.GetTurnBrokClilist(tcMainList);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.GetTurnBrokClilist(tcMainList);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.GetTurnBrokClilistCompleted != null)
                        this.GetTurnBrokClilistCompleted(this, new GetTurnBrokClilistCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Inserts a brokerage start date for one client. UserAction is passed as given to the
        /// business layer or the service. The returned string reaches the handler as Result, and is
        /// null when the insert threw.
        /// </summary>
        public void InsertDataAsync(string tcClientcode, System.DateTime dtStartDate, string UserAction, object userState = null) {
            // All three inputs are captured together, so the insert uses the client code, start
            // date and UserAction exactly as passed in this one call.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                string retd = null;
                try {
                    if (TwoTier) {
                        var objBLLMastChangeHistory = new BLL.bllTurnOverBrokStartDt(CurrentUserObj);
                        // The local is named objBLLMastChangeHistory but holds a
                        // bllTurnOverBrokStartDt; the type, not the name, decides which code runs.
                        retd = objBLLMastChangeHistory.InsertData(tcClientcode, dtStartDate, UserAction);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.InsertData(tcClientcode, dtStartDate, UserAction);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.InsertDataCompleted != null)
                        this.InsertDataCompleted(this, new InsertDataCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Deletes the brokerage start date data for one client code. The result is a string, null
        /// on failure.
        /// </summary>
        public void DeleteDataAsync(string tcClientcode, object userState = null) {
            // Only the client code identifies what is deleted; no date or action string is sent,
            // unlike InsertDataAsync.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                string retd = null;
                try {
                    if (TwoTier) {
                        var objBLLMastChangeHistory = new BLL.bllTurnOverBrokStartDt(CurrentUserObj);
                        retd = objBLLMastChangeHistory.DeleteData(tcClientcode);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.DeleteData(tcClientcode);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                // The delete's string reaches the caller only through this event; nothing is
                // stored on the instance.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.DeleteDataCompleted != null)
                        this.DeleteDataCompleted(this, new DeleteDataCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads journal details for tcOptionType through bllTurnOverBrokStartDt or the service.
        /// </summary>
        public void GetJournalDetailAsync(string tcOptionType, object userState = null) {
            // tcOptionType is the only filter and goes unchanged to GetJournalDetail on either
            // path.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        var objComservice = new BLL.bllTurnOverBrokStartDt(CurrentUserObj);
                        retd = objComservice.GetJournalDetail(tcOptionType);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.GetJournalDetail(tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.GetJournalDetailCompleted != null)
                        this.GetJournalDetailCompleted(this, new GetJournalDetailCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Checks a client code against the client master. The returned string reaches the handler
        /// as Result, and is null when the check threw.
        /// </summary>
        public void CheckClientMasterAsync(string tcClientcode, object userState = null) {
            // Same data flow as DeleteDataAsync: one client code in and one string out, through
            // bllTurnOverBrokStartDt or the service.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                string retd = null;
                try {
                    if (TwoTier) {
                        var objBLLMastChangeHistory = new BLL.bllTurnOverBrokStartDt(CurrentUserObj);
                        retd = objBLLMastChangeHistory.CheckClientMaster(tcClientcode);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.CheckClientMaster(tcClientcode);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.CheckClientMasterCompleted != null)
                        this.CheckClientMasterCompleted(this, new CheckClientMasterCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads the role check for the turnover brokerage start date screen. The completion
        /// carries two values, retd and RoleButton, in that order.
        /// </summary>
        public void RoleCheckforTurnBrokStDtAsync(object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                // Unlike the other methods, retd starts as an empty list, so a failure in the
                // first step hands the handler an empty list rather than null.
                string[] arString = null;
                System.Exception error = null;
                System.Collections.Generic.List<string> retd = new System.Collections.Generic.List<string>();
                try {
                    // The two paths return different shapes. The in-process RoleCheck gives a
                    // string array that is copied into a new list, while the service call already
                    // returns a List<string>.
                    if (TwoTier) {
                        var objComservice = new BLL.bllTurnOverBrokStartDt(CurrentUserObj);
                        // RoleButtonArrey is passed by ref and RoleButton is filled by out. Both
                        // are instance members, not locals, so the result survives on the client
                        // after the call. A later call on the same instance overwrites it.
                        arString = objComservice.RoleCheck(ref RoleButtonArrey);
                        // A null return from RoleCheck throws in the List constructor. That
                        // exception is caught below, and retd stays the empty list.
                        var finalretString = new System.Collections.Generic.List<string>(arString);
                        retd = finalretString;
                        // This runs after retd is assigned. If RoleButtonArrey is null here, the
                        // handler gets the filled retd together with an Error, and RoleButton
                        // keeps its earlier value.
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();

                        // The out parameter writes straight into the RoleButton field. If the
                        // service call throws, RoleButton may keep whatever an earlier call left
                        // there.
                        retd = client.RoleCheckforTurnBrokStDt(out RoleButton);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    // RoleButton is read when the completion runs, not when the work ended. Any
                    // write to the field between those two points shows up in the event.
                    if (this.RoleCheckforTurnBrokStDtCompleted != null)
                        this.RoleCheckforTurnBrokStDtCompleted(this, new RoleCheckforTurnBrokStDtCompletedEventArgs(new object[] { retd, RoleButton }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Lists clients for a brokerage type change, filtered by tcFilter.
        /// </summary>
        public void BrokTypeClientlistAsync(string tcFilter, object userState = null) {
            // tcFilter goes through unchanged to BrokTypeClientlist on both paths.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        // bllBrokTypeChange backs this method and the six methods after it, and
                        // each of them builds its own instance from CurrentUserObj.
                        var objComservice = new BLL.bllBrokTypeChange(CurrentUserObj);
                        retd = objComservice.BrokTypeClientlist(tcFilter);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.BrokTypeClientlist(tcFilter);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.BrokTypeClientlistCompleted != null)
                        this.BrokTypeClientlistCompleted(this, new BrokTypeClientlistCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads the exchange list for DirFileType through bllBrokTypeChange or the service. This
        /// is separate from getExchangeAsync, which uses bllPositionLimit.
        /// </summary>
        public void GetExchangeListAsync(string DirFileType, object userState = null) {
            // DirFileType is the only input and is passed unchanged; the values it accepts are set
            // by the called method.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        var objComservice = new BLL.bllBrokTypeChange(CurrentUserObj);
                        retd = objComservice.GetExchangeList(DirFileType);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.GetExchangeList(DirFileType);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.GetExchangeListCompleted != null)
                        this.GetExchangeListCompleted(this, new GetExchangeListCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads brokerage type data for OptName.
        /// </summary>
        public void GetBrokTypeDataAsync(string OptName, object userState = null) {
            // OptName is forwarded without checks, so a null reaches the business layer or the
            // service as null.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        var objComservice = new BLL.bllBrokTypeChange(CurrentUserObj);
                        retd = objComservice.GetBrokTypeData(OptName);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.GetBrokTypeData(OptName);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.GetBrokTypeDataCompleted != null)
                        this.GetBrokTypeDataCompleted(this, new GetBrokTypeDataCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads brokerage codes. The in-process method is GetBrokCode, while the service method is
        /// GetBrokeTypeBrokCode.
        /// </summary>
        public void GetBrokeTypeBrokCodeAsync(object userState = null) {
            // Takes no input beyond userState; in-process, the result depends only on the business
            // layer and CurrentUserObj.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        var objComservice = new BLL.bllBrokTypeChange(CurrentUserObj);
                        retd = objComservice.GetBrokCode();
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.GetBrokeTypeBrokCode();
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.GetBrokeTypeBrokCodeCompleted != null)
                        this.GetBrokeTypeBrokCodeCompleted(this, new GetBrokeTypeBrokCodeCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Inserts brokerage type data from tcfilename with flag and OptionName. Unlike the other
        /// insert methods, the result is a clsZipFile rather than a string.
        /// </summary>
        public void InsertBrokTypeDataAsync(string tcfilename, string flag, string OptionName, object userState = null) {
            // tcfilename, flag and OptionName keep their positions on both paths. Because all
            // three are strings, swapping any two would still compile and would send the values to
            // the wrong parameters.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        var objBLLMastChangeHistory = new BLL.bllBrokTypeChange(CurrentUserObj);
                        retd = objBLLMastChangeHistory.InsertBrokTypeData(tcfilename, flag, OptionName);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.InsertBrokTypeData(tcfilename, flag, OptionName);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.InsertBrokTypeDataCompleted != null)
                        this.InsertBrokTypeDataCompleted(this, new InsertBrokTypeDataCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Checks whether a client code exists. The answer arrives as the string Result, and is
        /// null when the check threw.
        /// </summary>
        public void ClientCodeExistAsync(string tcClientCode, object userState = null) {
            // Uses bllBrokTypeChange, not the bllTurnOverBrokStartDt that CheckClientMasterAsync
            // uses, so the two client-code checks run different code.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                string retd = null;
                try {
                    if (TwoTier) {
                        var objBLLMastChangeHistory = new BLL.bllBrokTypeChange(CurrentUserObj);
                        retd = objBLLMastChangeHistory.ClientCodeExist(tcClientCode);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.ClientCodeExist(tcClientCode);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.ClientCodeExistCompleted != null)
                        this.ClientCodeExistCompleted(this, new ClientCodeExistCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads client names for the given file name.
        /// </summary>
        public void GetClientNamelistAsync(string tcFilename, object userState = null) {
            // tcFilename is handed over as a string; anything it names is read by the called
            // method, not here.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        var objComservice = new BLL.bllBrokTypeChange(CurrentUserObj);
                        retd = objComservice.GetClientNamelist(tcFilename);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.GetClientNamelist(tcFilename);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.GetClientNamelistCompleted != null)
                        this.GetClientNamelistCompleted(this, new GetClientNamelistCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads the state lookup for stamp duty through BLLStateWiseStamp or the service.
        /// </summary>
        public void getStatelookupAsync(object userState = null) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        // A new BLLStateWiseStamp per call backs this method and
                        // getcommodityDetAsync.
                        var objBLLStateWiseStamp = new BLL.BLLStateWiseStamp(CurrentUserObj);
                        retd = objBLLStateWiseStamp.getStatelookup();
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.getStatelookup();
                    }
                }
                catch (System.Exception ex) {
                    // A failure in the lookup or in creating the client leaves retd null here.
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.getStatelookupCompleted != null)
                        this.getStatelookupCompleted(this, new getStatelookupCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }

        /// <summary>
        /// Reads commodity stamp duty details for an exchange, a state and a search code. All three
        /// are passed through in the same order on both paths.
        /// </summary>
        public void getcommodityDetAsync(string tcExch, string tcState, string tcSearchCode, object userState = null) {
            // Empty or null codes are not filtered out here; each string goes on as given, so any
            // default search behaviour belongs to getcommodityDet.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                MasterServiceClient client;
                System.Exception error = null;
                Model.clsZipFile retd = null;
                try {
                    if (TwoTier) {
                        var objComservice = new BLL.BLLStateWiseStamp(CurrentUserObj);
                        retd = objComservice.getcommodityDet(tcExch, tcState, tcSearchCode);
                    }
                    else {
                        client = ServiceFactory.CreateMasterClient();
                        retd = client.getcommodityDet(tcExch, tcState, tcSearchCode);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Delegate)new System.Action(delegate() {
                    if (this.getcommodityDetCompleted != null)
                        this.getcommodityDetCompleted(this, new getcommodityDetCompletedEventArgs(new object[] { retd }, error, false, userState));
                }), new object[] {});
            }), new object[] {});
        }
    }
}
