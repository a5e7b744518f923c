/*
 * Runs master-data requests off the calling thread and reports each outcome through a matching
 * Completed event. Every method follows the same path: it schedules a delegate with
 * Task.Factory.StartNew, and that delegate either calls a business-layer object built with
 * CurrentUserObj when TwoTier is true or calls the service through a client from
 * ServiceFactory.CreateMasterClient. Any exception is caught and kept, and the outcome is posted
 * to Application.Current.Dispatcher with BeginInvoke. The handler receives one object array
 * holding the result first and then any out or ref values, together with the caught exception and
 * the caller's userState. Nothing is returned or awaitable, so concurrent calls may complete in
 * any order and only userState tells them apart.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, MasterService {

        /// <summary>
        /// Browses with the given main and sub strings and option type. p_Error is only a starting
        /// value: the callee receives a copy by ref, and whatever it leaves in that copy reaches
        /// the handler as the second result element. The caller's own string is never changed. The
        /// method returns as soon as the work is scheduled, before the call has even started.
        /// </summary>
        public void GetCommoditySpecificBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
            // StartNew takes the whole body, so the caller's thread never waits on the call.
            // Arguments are captured by this delegate and read only when it runs.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Working copy that the ref argument writes into. If the caller passes "x" and the
                // callee overwrites it with a message, the handler sees the message at index 1
                // while the caller's variable still holds "x".
                string p_Error_ = p_Error;
                // Stays null if the call throws, because the assignment only happens after a
                // normal return. Handlers need to look at the reported exception before using the
                // result.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Holds an exception from either path so that a failure is reported through the
                // event instead of staying inside a task that no caller holds.
                System.Exception _Exception = null;
                try {
                    // TwoTier and CurrentUserObj are read when the worker runs, not when the
                    // method is called, so a change in between decides the path. True runs the
                    // business-layer class in process; false goes to the service.
                    if (TwoTier)
                        mResult = new BLL.bllCommoditySpecific(CurrentUserObj).GetCommoditySpecificBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCommoditySpecificBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                }
                catch (System.Exception e) {
                    // Catching the base Exception type means execution always continues to the
                    // dispatcher post, whether the call succeeded or failed.
                    _Exception = e;
                }
                // BeginInvoke queues the notification on the application's dispatcher thread and
                // returns at once, so handlers run on that thread and can touch UI objects.
                // Application.Current must be set by the time the worker reaches this point.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscription is checked on the dispatcher thread at delivery time. A
                    // handler attached after the call but before delivery still gets the result;
                    // with no handler at all, the result and any exception are silently dropped.
                    if (this.GetCommoditySpecificBrowseCompleted != null) {
                        // The array order is fixed as mResult then p_Error_. The false argument
                        // marks the operation as not cancelled, and userState is passed through
                        // untouched so the caller can match this reply to its request.
                        this.GetCommoditySpecificBrowseCompleted(this, new GetCommoditySpecificBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Fetches extra detail with no inputs besides userState. The handler's array has a single
        /// element, the returned Model.clsZipFile, which is null when an exception is reported.
        /// </summary>
        public void GetCommoditySpecificExtraDetailAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The two-tier path constructs a new business object on every call. The
                    // service path asks ServiceFactory for a client on every call as well, so no
                    // object created here outlives one request.
                    if (TwoTier)
                        mResult = new BLL.bllCommoditySpecific(CurrentUserObj).GetCommoditySpecificExtraDetail();
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCommoditySpecificExtraDetail();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Posted even when mResult is null, so the event is the only signal that this
                // request has finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCommoditySpecificExtraDetailCompleted != null) {
                        this.GetCommoditySpecificExtraDetailCompleted(this, new GetCommoditySpecificExtraDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends an update built from vCommoditySpecificParam with the given UserAction and reports
        /// the returned string. The parameter object is captured by reference, so changing its
        /// fields after this call but before the worker runs changes what is sent.
        /// </summary>
        public void GetCommoditySpecificUpdateAsync(Model.CommoditySpecificParam vCommoditySpecificParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // A string result starts as null, which is what the handler sees if the update
                // throws. Use the reported exception, not the null, to tell a failure from a
                // reply.
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Both branches pass the same two arguments in the same order, so either path
                    // can be chosen without changing the caller.
                    if (TwoTier)
                        mResult = new BLL.bllCommoditySpecific(CurrentUserObj).GetCommoditySpecificUpdate(vCommoditySpecificParam, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCommoditySpecificUpdate(vCommoditySpecificParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCommoditySpecificUpdateCompleted != null) {
                        this.GetCommoditySpecificUpdateCompleted(this, new GetCommoditySpecificUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Calls GetLiqLetterExtraDetails with tdStartDate, tcLetterName and tcUserState.
        /// tcUserState is sent to the callee, while userState is only echoed back to the handler;
        /// the two are unrelated. There is no TwoTier branch, so this always goes through the
        /// service client, even in two-tier mode.
        /// </summary>
        public void GetLiqLetterExtraDetailsAsync(System.DateTime tdStartDate, string tcLetterName, string tcUserState, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Client creation sits inside the try block as well, so a failure to create
                    // the client is reported the same way as a failure of the call itself.
                    mResult = ServiceFactory.CreateMasterClient().GetLiqLetterExtraDetails(tdStartDate, tcLetterName, tcUserState);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetLiqLetterExtraDetailsCompleted != null) {
                        this.GetLiqLetterExtraDetailsCompleted(this, new GetLiqLetterExtraDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Loads code-change constraints. The two-tier path uses bllCodeChange built with
        /// CurrentUserObj, and the handler gets one result element.
        /// </summary>
        public void GetCodeChangeConstraintsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // No arguments are forwarded on either path; the only per-user input in
                    // two-tier mode is CurrentUserObj, read as the worker runs.
                    if (TwoTier)
                        mResult = new BLL.bllCodeChange(CurrentUserObj).GetCodeChangeConstraints();
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCodeChangeConstraints();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCodeChangeConstraintsCompleted != null) {
                        this.GetCodeChangeConstraintsCompleted(this, new GetCodeChangeConstraintsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Submits vCodeChangeParam with OptionName and reports the returned string. bllCodeChange
        /// serves the two-tier path here just as it does for the constraints call, but each call
        /// constructs its own instance.
        /// </summary>
        public void GetCodeChangeUpdateAsync(Model.ModClientCodeChange vCodeChangeParam, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCodeChange(CurrentUserObj).GetCodeChangeUpdate(vCodeChangeParam, OptionName);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCodeChangeUpdate(vCodeChangeParam, OptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCodeChangeUpdateCompleted != null) {
                        this.GetCodeChangeUpdateCompleted(this, new GetCodeChangeUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Fetches records selected by vRecordnumber, AllRecords and SearchRecord plus exchange,
        /// scrip, start date and two option filters; vRecordnumber may be null. This goes through
        /// the service only, whatever TwoTier holds, and the out count vCount reaches the handler
        /// as the second result element.
        /// </summary>
        public void GetScripChgsExceptionAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcExchCode, string lcScripCode, System.DateTime ldStart_date, string tcOptionType, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts at 0. If the call throws, the handler gets 0 unless the callee had
                // already written to it before failing.
                int vCount = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The out argument comes first in the callee's signature, ahead of the
                    // filters, unlike this method's own parameter order. Keep this in mind when
                    // adding arguments.
                    mResult = ServiceFactory.CreateMasterClient().GetScripChgsException(out vCount, vRecordnumber, AllRecords, SearchRecord, lcExchCode, lcScripCode, ldStart_date, tcOptionType, tcOption);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetScripChgsExceptionCompleted != null) {
                        // vCount is boxed into the array, so a handler reads it back as an object
                        // and must unbox it as int.
                        this.GetScripChgsExceptionCompleted(this, new GetScripChgsExceptionCompletedEventArgs(new object[] {
                                mResult, vCount}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Searches on lcSearchstring and lcSubString under tcOption through the service only. The
        /// handler receives one element, the model, or null with the exception.
        /// </summary>
        public void SearchScripChgsExceptionAsync(string lcSearchstring, string lcSubString, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().SearchScripChgsException(lcSearchstring, lcSubString, tcOption);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SearchScripChgsExceptionCompleted != null) {
                        this.SearchScripChgsExceptionCompleted(this, new SearchScripChgsExceptionCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends vScripChgsExceptionParam with UserAction and tcOption through the service only,
        /// even in two-tier mode, and reports the callee's string reply.
        /// </summary>
        public void GetScripChgsExceptionUpdateAsync(Model.ScripChgsExceptionParam vScripChgsExceptionParam, string UserAction, string tcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().GetScripChgsExceptionUpdate(vScripChgsExceptionParam, UserAction, tcOption);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetScripChgsExceptionUpdateCompleted != null) {
                        this.GetScripChgsExceptionUpdateCompleted(this, new GetScripChgsExceptionUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Fetches records selected by vRecordnumber, AllRecords and SearchRecord for lcChargeCode
        /// and lcOptionType through the service only. The handler gets the model and vCount, in
        /// that order.
        /// </summary>
        public void GetPostingAccountAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcChargeCode, string lcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int vCount = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // As with the other paged calls, the out count leads the callee's argument
                    // list.
                    mResult = ServiceFactory.CreateMasterClient().GetPostingAccount(out vCount, vRecordnumber, AllRecords, SearchRecord, lcChargeCode, lcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetPostingAccountCompleted != null) {
                        this.GetPostingAccountCompleted(this, new GetPostingAccountCompletedEventArgs(new object[] {
                                mResult, vCount}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Returns the selected records plus two out integers, vCount and SearchRecNo, which reach
        /// the handler as the second and third elements. This method forwards both numbers exactly
        /// as the callee sets them and does not interpret either one.
        /// </summary>
        public void GetCashCompanyMasterViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int vCount = default(int);
                // Second out value that only this view call carries. Both integers start at 0 and
                // are boxed into the array after mResult.
                int SearchRecNo = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both branches write the two out integers directly into these locals, which
                    // the posted delegate then reads on the dispatcher thread after the worker has
                    // finished.
                    if (TwoTier)
                        mResult = new BLL.bllCashCompanyMaster(CurrentUserObj).GetCashCompanyMasterView(out vCount, out SearchRecNo, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCashCompanyMasterView(out vCount, out SearchRecNo, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCashCompanyMasterViewCompleted != null) {
                        this.GetCashCompanyMasterViewCompleted(this, new GetCashCompanyMasterViewCompletedEventArgs(new object[] {
                                mResult, vCount, SearchRecNo}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Loads details together with an out list named RoleButton. The list starts as null and
        /// stays null if the call fails before assigning it, so handlers should check it separately
        /// from mResult.
        /// </summary>
        public void GetCashCompanyMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // In both paths RoleButton is assigned only through the out argument; this
                    // method never creates or fills the list itself.
                    if (TwoTier)
                        mResult = new BLL.bllCashCompanyMaster(CurrentUserObj).GetCashCompanyMasterDetails(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCashCompanyMasterDetails(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCashCompanyMasterDetailsCompleted != null) {
                        this.GetCashCompanyMasterDetailsCompleted(this, new GetCashCompanyMasterDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Requests output built from lcMainString, a file name, a copy count, a file type, a firm
        /// name, an ordering, and start/end code and name ranges. All ten inputs are passed
        /// unchanged and in the same order to either path. The callee also reports p_OutputType
        /// through an out string, delivered as the second result element.
        /// </summary>
        public void GetDosCashCompanyMasterAsync(string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcOrderBy, string lcStartCode, string lcEndCode, string lcStartName, string lcEndName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts as null. The out argument is listed first in both callee signatures.
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCashCompanyMaster(CurrentUserObj).GetDosCashCompanyMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname, tcOrderBy, lcStartCode, lcEndCode, lcStartName, lcEndName);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDosCashCompanyMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname, tcOrderBy, lcStartCode, lcEndCode, lcStartName, lcEndName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDosCashCompanyMasterCompleted != null) {
                        this.GetDosCashCompanyMasterCompleted(this, new GetDosCashCompanyMasterCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Runs a search on lcSearchstring and lcSubString, with no option argument on either path.
        /// The handler gets a one-element array.
        /// </summary>
        public void SearchCashCompanyMasterAsync(string lcSearchstring, string lcSubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCashCompanyMaster(CurrentUserObj).SearchCashCompanyMaster(lcSearchstring, lcSubString);
                    else
                        mResult = ServiceFactory.CreateMasterClient().SearchCashCompanyMaster(lcSearchstring, lcSubString);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SearchCashCompanyMasterCompleted != null) {
                        this.SearchCashCompanyMasterCompleted(this, new SearchCashCompanyMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Saves vCashCompanyMasterParam under UserAction and reports the callee's string reply.
        /// The parameter object is read on the worker thread, so leave it unchanged until the
        /// Completed event arrives.
        /// </summary>
        public void GetCashCompanyMasterUpdateAsync(Model.CashCompanyMasterParam vCashCompanyMasterParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCashCompanyMaster(CurrentUserObj).GetCashCompanyMasterUpdate(vCashCompanyMasterParam, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCashCompanyMasterUpdate(vCashCompanyMasterParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCashCompanyMasterUpdateCompleted != null) {
                        this.GetCashCompanyMasterUpdateCompleted(this, new GetCashCompanyMasterUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Has three out values, vCount, vMaxBrok and RoleButton, which the handler receives in
        /// that order after mResult, for four elements in all. lcDevice and lcCalledFor are
        /// forwarded untouched to both paths.
        /// </summary>
        public void GetNormalBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int vCount = default(int);
                // A double, so it is boxed as double and must be unboxed as double in the handler,
                // not as int or decimal.
                double vMaxBrok = default(double);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllNormalBrokerage(CurrentUserObj).GetNormalBrokerageView(out vCount, out vMaxBrok, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcDevice, lcOptionType, lcCalledFor);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetNormalBrokerageView(out vCount, out vMaxBrok, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcDevice, lcOptionType, lcCalledFor);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetNormalBrokerageViewCompleted != null) {
                        // On failure the array is {null, vCount, vMaxBrok, RoleButton} with the
                        // exception set. The three out values are 0, 0.0 and null unless the
                        // callee assigned them before throwing.
                        this.GetNormalBrokerageViewCompleted(this, new GetNormalBrokerageViewCompletedEventArgs(new object[] {
                                mResult, vCount, vMaxBrok, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Saves vNormalBrokerageParam with UserAction and tcOptionType. Like the delivery update,
        /// and unlike the terminal, option-writer and carry-forward updates, it forwards an option
        /// type.
        /// </summary>
        public void GetNormalBrokerageUpdateAsync(Model.NormalBrokerageParam vNormalBrokerageParam, string UserAction, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllNormalBrokerage(CurrentUserObj).GetNormalBrokerageUpdate(vNormalBrokerageParam, UserAction, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetNormalBrokerageUpdate(vNormalBrokerageParam, UserAction, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetNormalBrokerageUpdateCompleted != null) {
                        this.GetNormalBrokerageUpdateCompleted(this, new GetNormalBrokerageUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Browse call that puts the integer tnAngelSelection ahead of the text filters, option
        /// type and tcCalledFor. p_Error is copied, and its possibly updated value comes back as
        /// the second element.
        /// </summary>
        public void GetNormalBrokerageBrowseAsync(int tnAngelSelection, string tcMainstring, string tcSubstring, string tcOptionType, string tcCalledFor, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error_ = p_Error;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllNormalBrokerage(CurrentUserObj).GetNormalBrokerageBrowse(tnAngelSelection, tcMainstring, tcSubstring, tcOptionType, tcCalledFor, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetNormalBrokerageBrowse(tnAngelSelection, tcMainstring, tcSubstring, tcOptionType, tcCalledFor, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetNormalBrokerageBrowseCompleted != null) {
                        this.GetNormalBrokerageBrowseCompleted(this, new GetNormalBrokerageBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Requests output for a tcStartCode to tcEndCode range with a file name, copy count, file
        /// type and tcOptionType, returning the model and the out p_OutputType. The delivery
        /// version takes the same arguments; the terminal, option-writer and carry-forward versions
        /// omit tcOptionType.
        /// </summary>
        public void GetDosNormalBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllNormalBrokerage(CurrentUserObj).GetDosNormalBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDosNormalBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDosNormalBrokerageCompleted != null) {
                        this.GetDosNormalBrokerageCompleted(this, new GetDosNormalBrokerageCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Mirrors the normal view call argument for argument but routes to bllDeliveryBrokerage or
        /// the matching service operation. It raises its own Completed event, so handlers for the
        /// two views never receive each other's results.
        /// </summary>
        public void GetDeliveryBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int vCount = default(int);
                double vMaxBrok = default(double);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Same out order as the normal view: count, then the double, then RoleButton.
                    // The result array follows that order.
                    if (TwoTier)
                        mResult = new BLL.bllDeliveryBrokerage(CurrentUserObj).GetDeliveryBrokerageView(out vCount, out vMaxBrok, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcDevice, lcOptionType, lcCalledFor);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDeliveryBrokerageView(out vCount, out vMaxBrok, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcDevice, lcOptionType, lcCalledFor);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDeliveryBrokerageViewCompleted != null) {
                        this.GetDeliveryBrokerageViewCompleted(this, new GetDeliveryBrokerageViewCompletedEventArgs(new object[] {
                                mResult, vCount, vMaxBrok, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Browse with main and sub strings, option type and tcCalledFor. Unlike the normal browse
        /// it has no tnAngelSelection, and p_Error's updated copy is returned at index 1.
        /// </summary>
        public void GetDeliveryBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string tcCalledFor, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error_ = p_Error;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDeliveryBrokerage(CurrentUserObj).GetDeliveryBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, tcCalledFor, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDeliveryBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, tcCalledFor, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDeliveryBrokerageBrowseCompleted != null) {
                        this.GetDeliveryBrokerageBrowseCompleted(this, new GetDeliveryBrokerageBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Saves vDeliveryBrokerageParam with UserAction and lcOptionType. It delivers the callee's
        /// string reply, or null together with the exception.
        /// </summary>
        public void GetDeliveryBrokerageUpdateAsync(Model.DeliveryBrokerageParam vDeliveryBrokerageParam, string UserAction, string lcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDeliveryBrokerage(CurrentUserObj).GetDeliveryBrokerageUpdate(vDeliveryBrokerageParam, UserAction, lcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDeliveryBrokerageUpdate(vDeliveryBrokerageParam, UserAction, lcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDeliveryBrokerageUpdateCompleted != null) {
                        this.GetDeliveryBrokerageUpdateCompleted(this, new GetDeliveryBrokerageUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes the same argument list as GetDosNormalBrokerageAsync but is routed to the delivery
        /// implementations; p_Error is not involved, and p_OutputType comes back as the second
        /// element.
        /// </summary>
        public void GetDosDeliveryBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDeliveryBrokerage(CurrentUserObj).GetDosDeliveryBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDosDeliveryBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDosDeliveryBrokerageCompleted != null) {
                        this.GetDosDeliveryBrokerageCompleted(this, new GetDosDeliveryBrokerageCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Paged view with two out values, vCount and RoleButton, giving a three-element result.
        /// Unlike the normal and delivery views, there is no vMaxBrok.
        /// </summary>
        public void GetTerminalBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The out arguments precede vRecordnumber and the filters in both callee
                    // signatures.
                    if (TwoTier)
                        mResult = new BLL.bllTerminalBrokerage(CurrentUserObj).GetTerminalBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetTerminalBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetTerminalBrokerageViewCompleted != null) {
                        this.GetTerminalBrokerageViewCompleted(this, new GetTerminalBrokerageViewCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Browse with main and sub strings and an option type only, with no tcCalledFor. The
        /// updated p_Error copy is returned at index 1.
        /// </summary>
        public void GetTerminalBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error_ = p_Error;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllTerminalBrokerage(CurrentUserObj).GetTerminalBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetTerminalBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetTerminalBrokerageBrowseCompleted != null) {
                        this.GetTerminalBrokerageBrowseCompleted(this, new GetTerminalBrokerageBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Saves vTerminalBrokerageParam under UserAction alone, with no option type, and reports
        /// the string reply.
        /// </summary>
        public void GetTerminalBrokerageUpdateAsync(Model.TerminalBrokerageParam vTerminalBrokerageParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllTerminalBrokerage(CurrentUserObj).GetTerminalBrokerageUpdate(vTerminalBrokerageParam, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetTerminalBrokerageUpdate(vTerminalBrokerageParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetTerminalBrokerageUpdateCompleted != null) {
                        this.GetTerminalBrokerageUpdateCompleted(this, new GetTerminalBrokerageUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Range output request without tcOptionType. It returns the model and p_OutputType, with
        /// p_OutputType null on failure unless the callee had set it before throwing.
        /// </summary>
        public void GetDosTerminalBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllTerminalBrokerage(CurrentUserObj).GetDosTerminalBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDosTerminalBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDosTerminalBrokerageCompleted != null) {
                        this.GetDosTerminalBrokerageCompleted(this, new GetDosTerminalBrokerageCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Fetches basic details and the out RoleButton list through the service only. Unlike the
        /// browse variant, it has no TwoTier branch.
        /// </summary>
        public void getBSETranBasicDtlsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Always uses the service client, so in two-tier mode this call still depends
                    // on the service being reachable.
                    mResult = ServiceFactory.CreateMasterClient().getBSETranBasicDtls(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBSETranBasicDtlsCompleted != null) {
                        // Two elements: the model first, then the RoleButton list, which may be
                        // null.
                        this.getBSETranBasicDtlsCompleted(this, new getBSETranBasicDtlsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// In two-tier mode this browse is served by bllOptionWriterBrokerage, the same class
        /// behind the option-writer calls. In service mode it calls getBSETranBasicDtlsBrowse on
        /// the master client. The updated p_Error copy is returned at index 1.
        /// </summary>
        public void getBSETranBasicDtlsBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error_ = p_Error;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllOptionWriterBrokerage(CurrentUserObj).getBSETranBasicDtlsBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getBSETranBasicDtlsBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBSETranBasicDtlsBrowseCompleted != null) {
                        this.getBSETranBasicDtlsBrowseCompleted(this, new getBSETranBasicDtlsBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Service-only view returning the model, vCount and RoleButton. It takes no option type,
        /// only the paging flags and lcOownCode.
        /// </summary>
        public void getBSETranBasicDtlsViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getBSETranBasicDtlsView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBSETranBasicDtlsViewCompleted != null) {
                        this.getBSETranBasicDtlsViewCompleted(this, new getBSETranBasicDtlsViewCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends the whole _BSETrnDtls list with tcOptionType and tcExchange in one service call
        /// and reports the string reply. The list is captured by reference and read only on the
        /// worker, so edits made before the worker reads it change what is sent; leave the list
        /// unmodified until the Completed event arrives.
        /// </summary>
        public void getBSETranBasicDtlsCrudAsync(System.Collections.Generic.List<Model.getBSETransDtls> _BSETrnDtls, string tcOptionType, string tcExchange, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Service only, even in two-tier mode; a null reply with no exception is
                    // passed on as is.
                    mResult = ServiceFactory.CreateMasterClient().getBSETranBasicDtlsCrud(_BSETrnDtls, tcOptionType, tcExchange);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBSETranBasicDtlsCrudCompleted != null) {
                        this.getBSETranBasicDtlsCrudCompleted(this, new getBSETranBasicDtlsCrudCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Paged view over bllOptionWriterBrokerage or the service, returning the model, vCount and
        /// RoleButton as three elements.
        /// </summary>
        public void GetOptionWriterBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllOptionWriterBrokerage(CurrentUserObj).GetOptionWriterBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetOptionWriterBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetOptionWriterBrokerageViewCompleted != null) {
                        this.GetOptionWriterBrokerageViewCompleted(this, new GetOptionWriterBrokerageViewCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Browse with main and sub strings and an option type. Both paths take p_Error by ref, and
        /// the result array pairs the model with the updated copy.
        /// </summary>
        public void GetOptionWriterBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error_ = p_Error;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllOptionWriterBrokerage(CurrentUserObj).GetOptionWriterBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetOptionWriterBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetOptionWriterBrokerageBrowseCompleted != null) {
                        this.GetOptionWriterBrokerageBrowseCompleted(this, new GetOptionWriterBrokerageBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Saves vOptionWriterBrokerageParam under UserAction and reports the string reply, or null
        /// with the exception.
        /// </summary>
        public void GetOptionWriterBrokerageUpdateAsync(Model.OptionWriterBrokerageParam vOptionWriterBrokerageParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllOptionWriterBrokerage(CurrentUserObj).GetOptionWriterBrokerageUpdate(vOptionWriterBrokerageParam, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetOptionWriterBrokerageUpdate(vOptionWriterBrokerageParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetOptionWriterBrokerageUpdateCompleted != null) {
                        this.GetOptionWriterBrokerageUpdateCompleted(this, new GetOptionWriterBrokerageUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Range output request without tcOptionType. The handler receives the model and
        /// p_OutputType.
        /// </summary>
        public void GetDosOptionWriterBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllOptionWriterBrokerage(CurrentUserObj).GetDosOptionWriterBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDosOptionWriterBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDosOptionWriterBrokerageCompleted != null) {
                        this.GetDosOptionWriterBrokerageCompleted(this, new GetDosOptionWriterBrokerageCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Paged view with an option type, returning the model, vCount and RoleButton. Its
        /// arguments match the terminal view's, but it is routed to bllCarryForwardBrokerage or the
        /// matching service operation.
        /// </summary>
        public void GetCarryForwardBrokerageViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCarryForwardBrokerage(CurrentUserObj).GetCarryForwardBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCarryForwardBrokerageView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCarryForwardBrokerageViewCompleted != null) {
                        this.GetCarryForwardBrokerageViewCompleted(this, new GetCarryForwardBrokerageViewCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Browse with main and sub strings and an option type. The updated p_Error copy is
        /// returned at index 1.
        /// </summary>
        public void GetCarryForwardBrokerageBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error_ = p_Error;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCarryForwardBrokerage(CurrentUserObj).GetCarryForwardBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCarryForwardBrokerageBrowse(tcMainstring, tcSubstring, tcOptionType, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCarryForwardBrokerageBrowseCompleted != null) {
                        this.GetCarryForwardBrokerageBrowseCompleted(this, new GetCarryForwardBrokerageBrowseCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Saves vCarryForwardBrokerageParam under UserAction and reports the string reply.
        /// </summary>
        public void GetCarryForwardBrokerageUpdateAsync(Model.CarryForwardBrokerageParam vCarryForwardBrokerageParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCarryForwardBrokerage(CurrentUserObj).GetCarryForwardBrokerageUpdate(vCarryForwardBrokerageParam, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCarryForwardBrokerageUpdate(vCarryForwardBrokerageParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCarryForwardBrokerageUpdateCompleted != null) {
                        this.GetCarryForwardBrokerageUpdateCompleted(this, new GetCarryForwardBrokerageUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Range output request without tcOptionType, returning the model and p_OutputType. Like
        /// every method here, it raises its Completed event on the dispatcher thread and never on
        /// the worker.
        /// </summary>
        public void GetDosCarryForwardBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCarryForwardBrokerage(CurrentUserObj).GetDosCarryForwardBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDosCarryForwardBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDosCarryForwardBrokerageCompleted != null) {
                        this.GetDosCarryForwardBrokerageCompleted(this, new GetDosCarryForwardBrokerageCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
