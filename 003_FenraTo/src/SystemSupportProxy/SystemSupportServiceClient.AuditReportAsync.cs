/*
 * Starts report, export, import and account requests in the background and reports each outcome
 * through that operation's own Completed event on the WPF UI thread. Every method follows one
 * pattern. A task runs either a business-layer class built with CurrentUserObj when TwoTier is
 * set, or the same operation on a fresh client from ServiceFactory, and it keeps the result or the
 * thrown exception. Those values are wrapped in the operation's event-args type, with cancelled
 * set to false and the caller's userState, and are queued through the Dispatcher of
 * Application.Current. Each method returns before any work is done, and the only client state it
 * reads is TwoTier, CurrentUserObj and its Completed event.
 */
namespace FenraTo.SystemSupportProxy {
    using System;
    
    
    public partial class SystemSupportServiceClient {
        
        

        /// <summary>
        /// Returns at once and gives back no task, so MyportfoliotransferCompleted is the only way
        /// to learn the outcome. The seven request values go unchanged, and in the same order, to
        /// both the business layer and the service, so the two signatures must stay aligned.
        /// </summary>
        public void MyportfoliotransferAsync(int tnTrfsettlement, int tnOnlyPortclient, string tcExportcriteria, string tcExchangecode, string tcMethod, int tnInternalcodecompare, bool tlOnlyFile, object userState = null) {
            // StartNew queues the delegate on the current task scheduler, which outside other
            // tasks is the thread pool. TwoTier and CurrentUserObj are therefore read when the
            // task runs, not when this method is called.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Both the worker delegate and the dispatcher lambda capture these two locals.
                // They are written only before BeginInvoke is called, so the UI-thread code sees
                // their final values.
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // The completion is created before the try block so that the catch block can still
                // record the failure in it. It also keeps its default null result when the call
                // throws, which means handlers see a null Result together with a non-null Error.
                _Exception = null;
                mResult = null;
                try {
                    // In two-tier mode the business logic runs in this process under the current
                    // user. Otherwise the request goes to the remote service. Both branches must
                    // return the same result type, so handlers cannot tell which path served the
                    // call.
                    if (this.TwoTier) {
                        // A new bllPortfolioPosition is built for each request and bound to the
                        // CurrentUserObj value read on the worker thread at this moment.
                        mResult = new BLL.bllPortfolioPosition(this.CurrentUserObj).Myportfoliotransfer(tnTrfsettlement, tnOnlyPortclient, tcExportcriteria, tcExchangecode, tcMethod, tnInternalcodecompare, tlOnlyFile);
                    }
                    else {
                        // A new service this is created for every request instead of sharing
                        // this this. A shared this could be faulted or busy while other
                        // background calls are in flight.
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        // This call blocks the worker thread until the reply arrives. A
                        // communication fault or timeout raised here lands in the catch below and
                        // never reaches the caller's thread as a thrown exception.
                        mResult = proxy.Myportfoliotransfer(tnTrfsettlement, tnOnlyPortclient, tcExportcriteria, tcExchangecode, tcMethod, tnInternalcodecompare, tlOnlyFile);
                    }
                }
                catch (System.Exception ex) {
                    // Every exception type is caught on purpose, including service and
                    // communication faults. The caller then always gets exactly one completed
                    // event, whether the call succeeded or failed.
                    _Exception = ex;
                }
                // BeginInvoke queues Raise on the WPF UI thread and returns at once. Handlers may
                // therefore touch controls directly, and the worker does not wait for them to
                // finish. This line needs a running WPF Application, because Application.Current
                // is read here.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // When no handler is attached, the outcome is dropped, and the stored
                    // exception goes with it.
                    if (this.MyportfoliotransferCompleted != null) {
                        // The userState passed to the event is the token the caller supplied when
                        // it started the request. Callers use it to match this completion to their
                        // own request when several requests are outstanding.
                        this.MyportfoliotransferCompleted(this, new MyportfoliotransferCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same pattern, with a date filter. ChkDate, DtFrom and DtTo go unchanged to
        /// UserReportDeatails, and a Model.clsZipFile comes back through
        /// UserReportDeatailsCompleted; it is null when the call throws.
        /// </summary>
        public void UserReportDeatailsAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            // Each call starts its own task, so two requests started back to back can complete in
            // either order. The userState argument is what lets handlers tell the completions
            // apart.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier is checked inside the task for each request. Changing it affects
                    // only requests whose task has not yet reached this line.
                    if (this.TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).UserReportDeatails(ChkDate, DtFrom, DtTo);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        // The request goes through the separate client returned by ServiceFactory,
                        // not through this instance, so this client is only the front for starting
                        // the work and raising the event.
                        mResult = proxy.UserReportDeatails(ChkDate, DtFrom, DtTo);
                    }
                }
                catch (System.Exception ex) {
                    // The exception is stored, not rethrown, so a failed call does not fault the
                    // task. The failure reaches handlers only as the error in the event args.
                    _Exception = ex;
                }
                // The completed event is raised on the UI thread, after the worker has finished
                // with the result.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // This check runs on the UI thread when the queued lambda executes. A handler
                    // attached after the request started, but before this point, still receives
                    // the outcome.
                    if (this.UserReportDeatailsCompleted != null) {
                        // The result is the only element of the array passed to the event-args
                        // constructor. Cancelled is false because none of these methods offers a
                        // way to cancel.
                        this.UserReportDeatailsCompleted(this, new UserReportDeatailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Takes no request values besides userState. The group profile report is produced by the
        /// business layer or the service alone and comes back as a clsZipFile.
        /// </summary>
        public void GroupProfileReportDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Even without arguments, the two-tier path still depends on the current
                        // user, because the business object is constructed with CurrentUserObj.
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).GroupProfileReportDetails();
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.GroupProfileReportDetails();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The lambda is queued even when no handler is attached. It checks for a handler
                // only when it runs on the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GroupProfileReportDetailsCompleted != null) {
                        this.GroupProfileReportDetailsCompleted(this, new GroupProfileReportDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same date-filtered pattern as UserReportDeatailsAsync, routed to AuditProfileDetails.
        /// DtFrom and DtTo are passed as given, with no check here that DtFrom comes before DtTo.
        /// </summary>
        public void AuditProfileDetailsAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // bllGroupMenuRoleUser serves all of the user, group, audit, login,
                        // password and disclaimer methods in this class. Each of them builds a
                        // fresh instance per request.
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).AuditProfileDetails(ChkDate, DtFrom, DtTo);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.AuditProfileDetails(ChkDate, DtFrom, DtTo);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.AuditProfileDetailsCompleted != null) {
                        // The event-args object carries the same userState reference the caller
                        // passed in, untouched, so callers can compare it by identity.
                        this.AuditProfileDetailsCompleted(this, new AuditProfileDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Runs the user audit report for the given filter. DtFrom and DtTo share a type, so
        /// swapping them in either call would compile and silently invert the range.
        /// </summary>
        public void UserAuditRepDeatailsAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).UserAuditRepDeatails(ChkDate, DtFrom, DtTo);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.UserAuditRepDeatails(ChkDate, DtFrom, DtTo);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // As in the methods above, the worker does not wait for the UI thread, so the task
                // finishes as soon as the completion is queued.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UserAuditRepDeatailsCompleted != null) {
                        this.UserAuditRepDeatailsCompleted(this, new UserAuditRepDeatailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same date-filtered pattern for the group audit report. The three filter values keep one
        /// order across both paths.
        /// </summary>
        public void GroupAuditRepDetailsAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).GroupAuditRepDetails(ChkDate, DtFrom, DtTo);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        // A fault here leaves mResult null and sets _Exception, so a handler must
                        // read the error before it trusts the result.
                        mResult = proxy.GroupAuditRepDetails(ChkDate, DtFrom, DtTo);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GroupAuditRepDetailsCompleted != null) {
                        this.GroupAuditRepDetailsCompleted(this, new GroupAuditRepDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same date-filtered pattern for the user login report, delivered through
        /// UserLoginRepDetailsCompleted.
        /// </summary>
        public void UserLoginRepDetailsAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).UserLoginRepDetails(ChkDate, DtFrom, DtTo);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.UserLoginRepDetails(ChkDate, DtFrom, DtTo);
                    }
                }
                catch (System.Exception ex) {
                    // All exception types end up here, so argument errors thrown by the business
                    // layer arrive the same way as service faults.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UserLoginRepDetailsCompleted != null) {
                        this.UserLoginRepDetailsCompleted(this, new UserLoginRepDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Passes twelve request values to Clientcodechange on bllClientIdModification or on the
        /// service. Like the report methods, it returns a single clsZipFile.
        /// </summary>
        public void ClientcodechangeAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, int tnIgnoreInstitution, int tnFamilyinstmovement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Argument order matters here because several neighbouring parameters
                        // share a type. Swapping two string or int arguments would still compile
                        // but would send wrong values.
                        mResult = new BLL.bllClientIdModification(this.CurrentUserObj).Clientcodechange(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcExchangeOperation, tcOddlotbooktypecode, tcOddlotBooktype, tnOddlotSettlement, tnIgnoreInstitution, tnFamilyinstmovement);
                    }
                    else {
                        // The service signature here matches the business-layer one argument for
                        // argument, with no ref or out value, unlike Clientcodechangeexport below.
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.Clientcodechange(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcExchangeOperation, tcOddlotbooktypecode, tcOddlotBooktype, tnOddlotSettlement, tnIgnoreInstitution, tnFamilyinstmovement);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // As in the other methods, a missing handler means the result of this client
                    // code change is never delivered anywhere.
                    if (this.ClientcodechangeCompleted != null) {
                        this.ClientcodechangeCompleted(this, new ClientcodechangeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Takes twenty-one request values plus userState. Besides the clsZipFile, the export
        /// yields a file name, and both are delivered to the handler.
        /// </summary>
        public void ClientcodechangeexportAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcFilepath, string tcBooktype, string tcExchangeOperation, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, int tnIgnoreInstitution, int tnFamilyinstmovement, string tcClichnXmlfile, string tcNExchangecode, string tcNBooktypecode, string tcNBooktype, int tnNSettlement, string tcNOddlotbooktypecode, string tcNOddlotBooktype, int tnNOddlotSettlement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Declared outside the try so that the dispatcher lambda can read it whatever the
                // outcome of the call.
                string tcClientcodeFiletoimport = string.Empty;
                // The field is given a value before the call because the business-layer overload
                // takes it by ref, and C# requires a ref argument to be definitely assigned. If
                // either call throws before setting it, handlers receive this empty string.
                try {
                    if (this.TwoTier) {
                        // The business layer takes the returned file name as a ref parameter in
                        // the middle of its argument list.
                        mResult = new BLL.bllClientIdModification(this.CurrentUserObj).Clientcodechangeexport(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcFilepath, tcBooktype, tcExchangeOperation, ref tcClientcodeFiletoimport, tcOddlotbooktypecode, tcOddlotBooktype, tnOddlotSettlement, tnIgnoreInstitution, tnFamilyinstmovement, tcClichnXmlfile, tcNExchangecode, tcNBooktypecode, tcNBooktype, tnNSettlement, tcNOddlotbooktypecode, tcNOddlotBooktype, tnNOddlotSettlement);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        // The service proxy returns the same file name as an out parameter placed
                        // first. The two calls therefore differ in where that argument goes, even
                        // though the values that follow are in the same order.
                        mResult = proxy.Clientcodechangeexport(out tcClientcodeFiletoimport, tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcFilepath, tcBooktype, tcExchangeOperation, tcOddlotbooktypecode, tcOddlotBooktype, tnOddlotSettlement, tnIgnoreInstitution, tnFamilyinstmovement, tcClichnXmlfile, tcNExchangecode, tcNBooktypecode, tcNBooktype, tnNSettlement, tcNOddlotbooktypecode, tcNOddlotBooktype, tnNOddlotSettlement);
                    }
                }
                catch (System.Exception ex) {
                    // When the call throws, the file name keeps whatever value it held at that
                    // moment. That is the empty string unless the business layer had already
                    // written the ref argument.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ClientcodechangeexportCompleted != null) {
                        // The array carries two values, result first and file name second. This is
                        // the only completion in this class with more than one value, so the order
                        // must match what ClientcodechangeexportCompletedEventArgs reads.
                        this.ClientcodechangeexportCompleted(this, new ClientcodechangeexportCompletedEventArgs(new object[] { mResult, tcClientcodeFiletoimport }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Takes twenty request values, including a Model.FormTypeName, and passes them unchanged
        /// to Cpdeals on bllClientIdModification or on the service. The result is a single
        /// clsZipFile.
        /// </summary>
        public void CpdealsAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcTradefile, int tnTerminalfile, string tcBooktype, string tcExchangeOperation, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, Model.FormTypeName _FormTypeName, int tnNewformat, string tcExTradefile, string tcT1booktypecode, int tnT1Settlement, string tcOddlotT1booktypecode, int tnT1OddlotSettlement, int tnCPMismatch, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // This call passes twenty positional arguments. Adjacent strings and ints
                        // of the same type must stay in the same order as the business-layer
                        // signature, because a swap would compile without error.
                        mResult = new BLL.bllClientIdModification(this.CurrentUserObj).Cpdeals(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcTradefile, tnTerminalfile, tcBooktype, tcExchangeOperation, tcOddlotbooktypecode, tcOddlotBooktype, tnOddlotSettlement, _FormTypeName, tnNewformat, tcExTradefile, tcT1booktypecode, tnT1Settlement, tcOddlotT1booktypecode, tnT1OddlotSettlement, tnCPMismatch);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        // Same twenty values, in the same order as the two-tier call. A parameter
                        // added to one signature has to be added at the same position in the other
                        // and in this method's own parameter list.
                        mResult = proxy.Cpdeals(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcTradefile, tnTerminalfile, tcBooktype, tcExchangeOperation, tcOddlotbooktypecode, tcOddlotBooktype, tnOddlotSettlement, _FormTypeName, tnNewformat, tcExTradefile, tcT1booktypecode, tnT1Settlement, tcOddlotT1booktypecode, tnT1OddlotSettlement, tnCPMismatch);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CpdealsCompleted != null) {
                        // CpdealsCompletedEventArgs receives only the result; no output values
                        // come back from this operation.
                        this.CpdealsCompleted(this, new CpdealsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Sends the confirmed password to UpdatePasswordExpired. Unlike the report methods, the
        /// result is a string, not a clsZipFile. The closure holds the password until the task has
        /// finished.
        /// </summary>
        public void UpdatePasswordExpiredAsync(string cConfirmPassword, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // A null result with no error can come only from the called method itself, because
                // a thrown call always sets _Exception.
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).UpdatePasswordExpired(cConfirmPassword);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.UpdatePasswordExpired(cConfirmPassword);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdatePasswordExpiredCompleted != null) {
                        this.UpdatePasswordExpiredCompleted(this, new UpdatePasswordExpiredCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Takes no request values and returns the string from GetUserLoginDetails. In two-tier
        /// mode the user comes from CurrentUserObj.
        /// </summary>
        public void GetUserLoginDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).GetUserLoginDetails();
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.GetUserLoginDetails();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetUserLoginDetailsCompleted != null) {
                        this.GetUserLoginDetailsCompleted(this, new GetUserLoginDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Fetches the disclaimer as a string. The method and its event both start with a
        /// lower-case letter, so handlers attach to getDisclaimerCompleted.
        /// </summary>
        public void getDisclaimerAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).getDisclaimer();
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.getDisclaimer();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDisclaimerCompleted != null) {
                        this.getDisclaimerCompleted(this, new getDisclaimerCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Sends a transaction date and an option string to bllExchangeSpanMargin or the service,
        /// and returns a clsZipFile. The option string is passed on without any check here.
        /// </summary>
        public void getTransactiondateDetailsAsync(System.DateTime tdTransactiondate, string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllExchangeSpanMargin(this.CurrentUserObj).getTransactiondateDetails(tdTransactiondate, Option);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.getTransactiondateDetails(tdTransactiondate, Option);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getTransactiondateDetailsCompleted != null) {
                        this.getTransactiondateDetailsCompleted(this, new getTransactiondateDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Imports the given list for one transaction date. The task reads the caller's list after
        /// this method has returned, so changing the list in the meantime changes what is imported
        /// or sent.
        /// </summary>
        public void ImportspanexchangemarginAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExchSpn, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The business-layer overload takes a message by ref, so a definitely
                        // assigned local is required to call it. The service call has no such
                        // parameter.
                        string message = string.Empty;
                        mResult = new BLL.bllExchangeSpanMargin(this.CurrentUserObj).Importspanexchangemargin(lstExchSpn, tdTransactiondate, ref message);
                    }
                    else {
                        // The remote path sends only the list and the date to the service.
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.Importspanexchangemargin(lstExchSpn, tdTransactiondate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ImportspanexchangemarginCompleted != null) {
                        this.ImportspanexchangemarginCompleted(this, new ImportspanexchangemarginCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Sends the settlement-master list to OddLotconversion and returns a clsZipFile. As with
        /// the import above, the task uses the list after this method returns.
        /// </summary>
        public void OddLotconversionAsync(System.Collections.Generic.List<Model.getSettlementMaster> Param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllExchangeSpanMargin(this.CurrentUserObj).OddLotconversion(Param);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.OddLotconversion(Param);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.OddLotconversionCompleted != null) {
                        this.OddLotconversionCompleted(this, new OddLotconversionCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Saves the conversion for the given list under FileName. It returns a List of clsZipFile
        /// rather than a single file, so its event carries the whole list as its one result.
        /// </summary>
        public void SaveOddlotconversionAsync(System.Collections.Generic.List<Model.getSettlementMaster> SaveParam, string FileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // A thrown call leaves this list null rather than empty, so handlers that iterate
                // it need a null check as well as an error check.
                System.Collections.Generic.List<Model.clsZipFile> mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllExchangeSpanMargin(this.CurrentUserObj).SaveOddlotconversion(SaveParam, FileName);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.SaveOddlotconversion(SaveParam, FileName);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveOddlotconversionCompleted != null) {
                        this.SaveOddlotconversionCompleted(this, new SaveOddlotconversionCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Sends a transaction date and an option name to bllImportExchange, the only method here
        /// that uses that class, or to the service, and returns a clsZipFile.
        /// </summary>
        public void getImportExchangeTransdateAsync(System.DateTime tdTransactiondate, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllImportExchange(this.CurrentUserObj).getImportExchangeTransdate(tdTransactiondate, OptionName);
                    }
                    else {
                        SystemSupportServiceClient proxy = ServiceFactory.CreateSystemSupportClient();
                        mResult = proxy.getImportExchangeTransdate(tdTransactiondate, OptionName);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // As everywhere in this class, the event is raised at most once per call, on
                    // the UI thread, whether the request succeeded or failed. It is raised only if
                    // a handler is attached when the queued lambda runs.
                    if (this.getImportExchangeTransdateCompleted != null) {
                        this.getImportExchangeTransdateCompleted(this, new getImportExchangeTransdateCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
