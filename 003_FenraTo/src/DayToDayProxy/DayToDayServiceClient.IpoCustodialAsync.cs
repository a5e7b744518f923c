/*
 * Runs day-to-day back-office operations as fire-and-forget calls and reports each outcome through
 * a matching Completed event on the WPF UI thread. Each Async method queues a delegate with
 * Task.Factory.StartNew. Inside it, the operation runs in one of two ways: when TwoTier is true,
 * the methods that offer it build a new BLL object with CurrentUserObj and call it in-process;
 * otherwise, and in every method without that branch, it goes through a client from
 * ServiceFactory.CreateDayToDayClient(). Exceptions are caught and kept rather than rethrown. The
 * result, any out values and the caught exception are then posted with Dispatcher.BeginInvoke to
 * the event, so callers must subscribe and read errors from the event arguments.
 */
namespace FenraTo.DayToDayProxy {
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        /// <summary>
        /// Returns at once with nothing. The clsZipFile result reaches subscribers of
        /// getSebiMtfSqrOffCompleted later. userState defaults to null and is handed unchanged to
        /// the event arguments, so a handler can match an event to the call that started it.
        /// </summary>
        public void getSebiMtfSqrOffAsync(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, System.DateTime tdLedgerdate, int tnOnlyproductcr, string OptionName, int tnMtfvalfactor, double tnManualvalfactor, System.DateTime tdPreviousDt, object userState = null) {
            // StartNew queues the work on the current task scheduler, which outside another task
            // is the thread pool. The calling thread is therefore not held while the valuation
            // call runs.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // These locals are created fresh for each invocation and captured by the
                // dispatcher lambda below. Two overlapping calls therefore never overwrite each
                // other's result or exception.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Stays null on success. Because the catch below never rethrows, a non-null value
                // here is the only sign of failure a handler receives.
                System.Exception _Exception = null;
                try {
                    // TwoTier picks the path. True runs bllNBFCValuation in this process with the
                    // current user object; false sends the same nine arguments, in the same order,
                    // through a DayToDay service client. Both branches assign one local, so both
                    // must return Model.clsZipFile.
                    if (TwoTier)
                        mResult = new BLL.bllNBFCValuation(CurrentUserObj).getSebiMtfSqrOff(tnProductcode, tcProducttype, tdTransactiondate, tdLedgerdate, tnOnlyproductcr, OptionName, tnMtfvalfactor, tnManualvalfactor, tdPreviousDt);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getSebiMtfSqrOff(tnProductcode, tcProducttype, tdTransactiondate, tdLedgerdate, tnOnlyproductcr, OptionName, tnMtfvalfactor, tnManualvalfactor, tdPreviousDt);
                }
                catch (System.Exception e) {
                    // Catches every exception type, including one thrown while creating the client
                    // or the BLL object. mResult then keeps its null default, and the failure is
                    // carried to the event instead of ending the task.
                    _Exception = e;
                }
                // BeginInvoke posts to the UI dispatcher without waiting. Handlers therefore run
                // on the UI thread and may touch controls, while the worker task ends as soon as
                // the post is queued.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The null check runs on the UI thread at delivery time. A handler added after
                    // the call started, but before delivery, still receives the result. With no
                    // subscriber, both the result and any exception are dropped.
                    if (this.getSebiMtfSqrOffCompleted != null) {
                        // The result is wrapped in a one-element array. The third argument is
                        // always false because no method here offers a way to cancel.
                        this.getSebiMtfSqrOffCompleted(this, new getSebiMtfSqrOffCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Eleven arguments are forwarded in signature order to setSebiMtfSqrOff on either path.
        /// The result is a clsZipFile rather than a status string.
        /// </summary>
        public void setSebiMtfSqrOffAsync(string tcFileName, string tcExchangecode, string tcBooktypecode, string tcExchangeOperation, string tcBooktype, string tcProducttype, System.DateTime tdTransactiondate, int tnSettlement, int tnProductcode, string tcSqExchangecode, string tcSqExchangeOperation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Uses the same TwoTier switch and the same bllNBFCValuation class as the get
                    // counterpart above. No check is made here on any of the eleven arguments.
                    if (TwoTier)
                        mResult = new BLL.bllNBFCValuation(CurrentUserObj).setSebiMtfSqrOff(tcFileName, tcExchangecode, tcBooktypecode, tcExchangeOperation, tcBooktype, tcProducttype, tdTransactiondate, tnSettlement, tnProductcode, tcSqExchangecode, tcSqExchangeOperation);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().setSebiMtfSqrOff(tcFileName, tcExchangecode, tcBooktypecode, tcExchangeOperation, tcBooktype, tcProducttype, tdTransactiondate, tnSettlement, tnProductcode, tcSqExchangecode, tcSqExchangeOperation);
                }
                catch (System.Exception e) {
                    // This exception becomes the error of setSebiMtfSqrOffCompleted. Handlers
                    // should check it before using the result, which is null whenever the call
                    // threw.
                    _Exception = e;
                }
                // Delivery goes through the UI dispatcher, so the handler never runs on the worker
                // thread that did the call.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.setSebiMtfSqrOffCompleted != null) {
                        this.setSebiMtfSqrOffCompleted(this, new setSebiMtfSqrOffCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// IsNsdl is a bool while IsDP28file is an int. Both pass through unchanged, so their
        /// meaning is settled by getipoallocation on whichever path runs.
        /// </summary>
        public void getipoallocationAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDp29file, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, bool IsNsdl, int IsDP28file, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The in-process path here uses bllBeneficiaryDivAllocation rather than the
                    // valuation class, still built per call with CurrentUserObj.
                    if (TwoTier)
                        mResult = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).getipoallocation(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tcDp29file, tdTransactiondate, tcBooktype, tcExchangeOperation, IsNsdl, IsDP28file);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getipoallocation(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tcDp29file, tdTransactiondate, tcBooktype, tcExchangeOperation, IsNsdl, IsDP28file);
                }
                catch (System.Exception e) {
                    // Captured for the handler. tcDp29file and the other inputs are not echoed
                    // back, so a handler needing them must keep them in userState.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getipoallocationCompleted != null) {
                        this.getipoallocationCompleted(this, new getipoallocationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The result is a string, so the event carries a string in its single result slot.
        /// tnMarketrate travels as a double with no rounding here.
        /// </summary>
        public void saveipoallocAsync(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcScripcode, string tcXmlFile, System.DateTime tdTransactiondt, double tnMarketrate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // default(string) is null, which is what the handler sees when the save throws.
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Both paths take the seven arguments in the same order. The in-process one
                    // again goes through bllBeneficiaryDivAllocation.
                    if (TwoTier)
                        mResult = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).saveipoalloc(tcExchcode, tcBooktypecode, tnSettlement, tcScripcode, tcXmlFile, tdTransactiondt, tnMarketrate);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().saveipoalloc(tcExchcode, tcBooktypecode, tnSettlement, tcScripcode, tcXmlFile, tdTransactiondt, tnMarketrate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.saveipoallocCompleted != null) {
                        this.saveipoallocCompleted(this, new saveipoallocCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Five int values and three strings are forwarded untouched. Nothing here checks their
        /// range, so an unacceptable value shows up only as the exception in the completed event.
        /// </summary>
        public void ExProcTurnbrokrestoremktprocAsync(string tcOption, string tcxmlfile, System.DateTime tdTrandate, int tnOptionpremiumcheck, int tnIgnorecustodiantrad, int tnManualoverride, int tnOnlyInst, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // bllInstitutionalsumm handles this call and the next five on the in-process
                    // path.
                    if (TwoTier)
                        mResult = new BLL.bllInstitutionalsumm(CurrentUserObj).ExProcTurnbrokrestoremktproc(tcOption, tcxmlfile, tdTrandate, tnOptionpremiumcheck, tnIgnorecustodiantrad, tnManualoverride, tnOnlyInst, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().ExProcTurnbrokrestoremktproc(tcOption, tcxmlfile, tdTrandate, tnOptionpremiumcheck, tnIgnorecustodiantrad, tnManualoverride, tnOnlyInst, tcOptionType);
                }
                catch (System.Exception e) {
                    // A failure here leaves mResult as a null string, and the exception goes to
                    // ExProcTurnbrokrestoremktprocCompleted.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcTurnbrokrestoremktprocCompleted != null) {
                        this.ExProcTurnbrokrestoremktprocCompleted(this, new ExProcTurnbrokrestoremktprocCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no inputs beyond userState. The only work is choosing the path and fetching a
        /// clsZipFile.
        /// </summary>
        public void getProductAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // With TwoTier true, a new bllInstitutionalsumm is built for this single call
                    // and is not kept afterwards.
                    if (TwoTier)
                        mResult = new BLL.bllInstitutionalsumm(CurrentUserObj).getProduct();
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getProduct();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // The empty-input call still completes asynchronously, so the product data is
                // available only inside getProductCompleted, never on return.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getProductCompleted != null) {
                        this.getProductCompleted(this, new getProductCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Shares its seven arguments with the last seven of getBulkbrokeragedetAsync, which puts
        /// four brokerage values in front of them. This one returns a string instead of a
        /// clsZipFile.
        /// </summary>
        public void UpdateBulkbrokerageAsync(string tcXmlfilename, System.DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // The three bool flags keep their positions, with the product code after the
                    // first and the client code last, on both paths.
                    if (TwoTier)
                        mResult = new BLL.bllInstitutionalsumm(CurrentUserObj).UpdateBulkbrokerage(tcXmlfilename, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().UpdateBulkbrokerage(tcXmlfilename, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Calls run concurrently, so two quick calls can complete in either order.
                // userState is the way to tie each event to its call.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateBulkbrokerageCompleted != null) {
                        this.UpdateBulkbrokerageCompleted(this, new UpdateBulkbrokerageCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// tnBrokerage is a double passed as is. The bool flags sit in the same positions relative
        /// to each other as in UpdateBulkbrokerageAsync.
        /// </summary>
        public void getBulkbrokeragedetAsync(string tcXmlfilename, double tnBrokerage, string tcBroktype, string tcOptionname, string tcBrokcode, System.DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Eleven arguments go through unchanged to bllInstitutionalsumm or the service
                    // client.
                    if (TwoTier)
                        mResult = new BLL.bllInstitutionalsumm(CurrentUserObj).getBulkbrokeragedet(tcXmlfilename, tnBrokerage, tcBroktype, tcOptionname, tcBrokcode, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getBulkbrokeragedet(tcXmlfilename, tnBrokerage, tcBroktype, tcOptionname, tcBrokcode, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
                }
                catch (System.Exception e) {
                    // As elsewhere, the error replaces nothing and is only reported. mResult stays
                    // null.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBulkbrokeragedetCompleted != null) {
                        this.getBulkbrokeragedetCompleted(this, new getBulkbrokeragedetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends an XML file name and a brokerage amount and gets back a clsZipFile.
        /// setLotbrokAsync below takes only the file name and returns a string.
        /// </summary>
        public void getLotbrokAsync(string tcXmlfile, double tnBrokerageamount, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both paths pass the file name first and the double amount second.
                    if (TwoTier)
                        mResult = new BLL.bllInstitutionalsumm(CurrentUserObj).getLotbrok(tcXmlfile, tnBrokerageamount);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getLotbrok(tcXmlfile, tnBrokerageamount);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getLotbrokCompleted != null) {
                        this.getLotbrokCompleted(this, new getLotbrokCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// The only input is the XML file name. The string result comes back through
        /// setLotbrokCompleted.
        /// </summary>
        public void setLotbrokAsync(string tcXmlfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // With TwoTier false, a fresh service client is requested from ServiceFactory
                    // for this call.
                    if (TwoTier)
                        mResult = new BLL.bllInstitutionalsumm(CurrentUserObj).setLotbrok(tcXmlfile);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().setLotbrok(tcXmlfile);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // The event fires once per call, whether the call succeeded or threw.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.setLotbrokCompleted != null) {
                        this.setLotbrokCompleted(this, new setLotbrokCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Besides its clsZipFile return value, the underlying call fills two out parameters: an
        /// output file name and a second clsZipFile. Both are collected and forwarded with the
        /// result.
        /// </summary>
        public void NonEligibleScripsAsync(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnOdinfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Out arguments need real variables. These per-call locals receive them and are
                // later captured by the dispatcher lambda.
                string tcOutputfile = default(string);
                Model.clsZipFile vFileDetail = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both paths pass the two out arguments first, ahead of the nine inputs,
                    // following the NonEligibleScrips signature on bllNBFCValuation and on the
                    // service client.
                    if (TwoTier)
                        mResult = new BLL.bllNBFCValuation(CurrentUserObj).NonEligibleScrips(out tcOutputfile, out vFileDetail, tnProductcode, tcProducttype, tdTransactiondate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tcExchangeOperation, tnOdinfile);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().NonEligibleScrips(out tcOutputfile, out vFileDetail, tnProductcode, tcProducttype, tdTransactiondate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tcExchangeOperation, tnOdinfile);
                }
                catch (System.Exception e) {
                    // If the call throws, the out locals may still hold their null defaults, so
                    // handlers must not rely on them when an error is reported.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.NonEligibleScripsCompleted != null) {
                        // The results array holds the result, then the output file name, then the
                        // file detail. Anything reading these results by index depends on this
                        // order.
                        this.NonEligibleScripsCompleted(this, new NonEligibleScripsCompletedEventArgs(new object[] {
                                mResult, tcOutputfile, vFileDetail}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Unlike the methods above, this one has no TwoTier branch. The call always goes through
        /// the service client, even when TwoTier is true.
        /// </summary>
        public void mtfstockmovementAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcClientfilter, string tcCalledFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The date range and the three other inputs are forwarded as is. Nothing here
                    // checks that the start date comes before the end date.
                    mResult = ServiceFactory.CreateDayToDayClient().mtfstockmovement(tdStartdate, tdEnddate, tnAngleselection, tcClientfilter, tcCalledFor);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // The clsZipFile, or null on failure, is posted to mtfstockmovementCompleted on
                // the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.mtfstockmovementCompleted != null) {
                        this.mtfstockmovementCompleted(this, new mtfstockmovementCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// One of the later methods that still honours TwoTier. It uses bllNotionalProfitLossDer
        /// in-process.
        /// </summary>
        public void getCompanyListAsync(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // tnAngleselection, both filter strings and the date go to getCompanyList in
                    // signature order on either path.
                    if (TwoTier)
                        mResult = new BLL.bllNotionalProfitLossDer(CurrentUserObj).getCompanyList(tnAngleselection, tcMainstring, tcSubstring, tdTransactiondate);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getCompanyList(tnAngleselection, tcMainstring, tcSubstring, tdTransactiondate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Handlers of getCompanyListCompleted run on the UI thread, in the order their
                // posts reach the dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCompanyListCompleted != null) {
                        this.getCompanyListCompleted(this, new getCompanyListCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// vExchangeCode defaults to a single space rather than null or empty, and that space is
        /// sent as the exchange code when the caller omits it. dEndDate is nullable and passed
        /// through, null included.
        /// </summary>
        public void getCustodialTradesPOARequestAsync(System.DateTime dPOADate, string cScripfilter, System.DateTime tdFinancedate, string cCutOffTime, string OptionName, System.Nullable<System.DateTime> dEndDate, string vExchangeCode = " ", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Client path only. The arguments match the async signature one for one, with
                    // vExchangeCode last.
                    mResult = ServiceFactory.CreateDayToDayClient().getCustodialTradesPOARequest(dPOADate, cScripfilter, tdFinancedate, cCutOffTime, OptionName, dEndDate, vExchangeCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // The result slot holds the clsZipFile, or null after an exception.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCustodialTradesPOARequestCompleted != null) {
                        this.getCustodialTradesPOARequestCompleted(this, new getCustodialTradesPOARequestCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Shares the single-space default for vExchangeCode with the POA variant. It takes a
        /// client filter and has no cut-off time or end date.
        /// </summary>
        public void getCustodialTradesNonPOARequestAsync(System.DateTime dPOADate, string cClientFilter, string cScripFilter, System.DateTime tdFinanceDate, string OptionName, string vExchangeCode = " ", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Six arguments go to getCustodialTradesNonPOARequest on the service client in
                    // signature order.
                    mResult = ServiceFactory.CreateDayToDayClient().getCustodialTradesNonPOARequest(dPOADate, cClientFilter, cScripFilter, tdFinanceDate, OptionName, vExchangeCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Subscribers of the non-POA event are separate from those of the POA event above,
                // so each screen hears only its own request.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCustodialTradesNonPOARequestCompleted != null) {
                        this.getCustodialTradesNonPOARequestCompleted(this, new getCustodialTradesNonPOARequestCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The async signature puts IsNonPOA third, but the service call takes it last. Callers use
        /// this method's order, and the call below maps it.
        /// </summary>
        public void setCustodialTradesPOARequestAsync(string tcPoaxmlfile, System.DateTime tdPoadate, bool IsNonPOA, System.Nullable<System.DateTime> dEndDate, string cCutOffTime, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Argument positions differ from the signature above. Any edit must keep this
                    // mapping: tcPoaxmlfile, tdPoadate, dEndDate, cCutOffTime, IsNonPOA.
                    mResult = ServiceFactory.CreateDayToDayClient().setCustodialTradesPOARequest(tcPoaxmlfile, tdPoadate, dEndDate, cCutOffTime, IsNonPOA);
                }
                catch (System.Exception e) {
                    // A failed update still raises the event, with a null string result and this
                    // exception.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.setCustodialTradesPOARequestCompleted != null) {
                        this.setCustodialTradesPOARequestCompleted(this, new setCustodialTradesPOARequestCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The result is a clsZipFile. vExchangeCode has no default here and must be supplied,
        /// unlike the two read methods above.
        /// </summary>
        public void setOfferForSaleRequestAsync(string tcPoaxmlfile, System.DateTime tdPoadate, string vExchangeCode, string vOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Four arguments are forwarded in signature order to the service client only.
                    mResult = ServiceFactory.CreateDayToDayClient().setOfferForSaleRequest(tcPoaxmlfile, tdPoadate, vExchangeCode, vOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.setOfferForSaleRequestCompleted != null) {
                        this.setOfferForSaleRequestCompleted(this, new setOfferForSaleRequestCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards a filter string and an option type to GetExchangeList on the service client
        /// only.
        /// </summary>
        public void GetExchangeListAsync(string mFilterString, string vOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The clsZipFile returned here is the only value delivered.
                    mResult = ServiceFactory.CreateDayToDayClient().GetExchangeList(mFilterString, vOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetExchangeListCompleted != null) {
                        // The only method here whose event-argument type comes from
                        // FenraTo.MasterProxy instead of this namespace.
                        this.GetExchangeListCompleted(this, new FenraTo.MasterProxy.GetExchangeListCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The service yields two clsZipFile values: the return value and an out parameter,
        /// ExportDataView. The out parameter is passed last, after the four inputs.
        /// </summary>
        public void OfferForSellExportAsync(System.DateTime dPOADate, string cScripfilter, string vExchangeCode, string vExchangeOperation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Declared outside the try so it stays in scope for the dispatcher lambda along
                // with the result.
                Model.clsZipFile ExportDataView = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The out argument comes last here, while NonEligibleScrips takes its out
                    // arguments first. Each call follows its own target signature.
                    mResult = ServiceFactory.CreateDayToDayClient().OfferForSellExport(dPOADate, cScripfilter, vExchangeCode, vExchangeOperation, out ExportDataView);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.OfferForSellExportCompleted != null) {
                        // Results are ordered result, then ExportDataView. The export view may
                        // still be null if the call failed before setting it.
                        this.OfferForSellExportCompleted(this, new OfferForSellExportCompletedEventArgs(new object[] {
                                mResult, ExportDataView}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes a List of BeneficiaryDivAllocationSC and hands that same reference to the client
        /// without copying it, so the caller should leave it unchanged until the event arrives.
        /// </summary>
        public void GetPOADivAllocationAsync(System.Collections.Generic.List<Model.BeneficiaryDivAllocationSC> mList, string tcScripcode, System.DateTime tdRecorddate, double tnRatepershare, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // tnRatepershare is passed as a double without rounding, along with the scrip
                    // code and both dates.
                    mResult = ServiceFactory.CreateDayToDayClient().GetPOADivAllocation(mList, tcScripcode, tdRecorddate, tnRatepershare, tdEnddate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The allocation result goes to GetPOADivAllocationCompleted.
                    // SavePoaDivallocAsync below is the separate call that takes an XML file name.
                    if (this.GetPOADivAllocationCompleted != null) {
                        this.GetPOADivAllocationCompleted(this, new GetPOADivAllocationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends an XML file name and a record date and gets back a string. The handler gets null
        /// when the call throws.
        /// </summary>
        public void SavePoaDivallocAsync(string tcXmlFile, System.DateTime tdRecorddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Client path only. There is no TwoTier branch for this save.
                    mResult = ServiceFactory.CreateDayToDayClient().SavePoaDivalloc(tcXmlFile, tdRecorddate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SavePoaDivallocCompleted != null) {
                        this.SavePoaDivallocCompleted(this, new SavePoaDivallocCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The only method here whose main result is a List of Model.tblld rather than a clsZipFile
        /// or string. A string out value, IsSoftwareUsed, comes back with it.
        /// </summary>
        public void CheckSoftwareInstalledAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Receives the out string. It stays null if the service call fails before setting
                // it.
                string IsSoftwareUsed = default(string);
                System.Collections.Generic.List<Model.tblld> mResult = default(System.Collections.Generic.List<Model.tblld>);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().CheckSoftwareInstalled(out IsSoftwareUsed);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CheckSoftwareInstalledCompleted != null) {
                        // Results are the list first, then IsSoftwareUsed, the same order as
                        // declared above.
                        this.CheckSoftwareInstalledCompleted(this, new CheckSoftwareInstalledCompletedEventArgs(new object[] {
                                mResult, IsSoftwareUsed}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends a date range, a client code and a status string to the service client. No TwoTier
        /// branch exists.
        /// </summary>
        public void GetIpvDetailsAsync(System.DateTime dStartDate, System.DateTime dEndDate, string cClientCode, string cStatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The four arguments are forwarded in signature order.
                    mResult = ServiceFactory.CreateDayToDayClient().GetIpvDetails(dStartDate, dEndDate, cClientCode, cStatus);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetIpvDetailsCompleted != null) {
                        this.GetIpvDetailsCompleted(this, new GetIpvDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes the same date range and client code as GetIpvDetailsAsync, with a file name in
        /// place of the status, and also returns a clsZipFile.
        /// </summary>
        public void SetIpvDetailsAsync(System.DateTime dStartDate, System.DateTime dEndDate, string cClientCode, string cFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Client path only, in signature order.
                    mResult = ServiceFactory.CreateDayToDayClient().SetIpvDetails(dStartDate, dEndDate, cClientCode, cFileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetIpvDetailsCompleted != null) {
                        this.SetIpvDetailsCompleted(this, new SetIpvDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Five filters go through unchanged: receipt date, client code, mobile number, document
        /// type and status.
        /// </summary>
        public void GetIpvDocumentDetailsAsync(System.DateTime dReceiptDate, string cClientCode, string cMobileNo, string cDocumentType, string cStatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // No argument is trimmed or checked here, so empty or null strings reach the
                    // service as given.
                    mResult = ServiceFactory.CreateDayToDayClient().GetIpvDocumentDetails(dReceiptDate, cClientCode, cMobileNo, cDocumentType, cStatus);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetIpvDocumentDetailsCompleted != null) {
                        this.GetIpvDocumentDetailsCompleted(this, new GetIpvDocumentDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// All four inputs are strings, forwarded in order. Null or empty values are passed on as
        /// they are.
        /// </summary>
        public void GetsearchtdsClientAsync(string tcFirmnumber, string tcFiltercond, string tcBranchFilter, string tcSubstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().GetsearchtdsClient(tcFirmnumber, tcFiltercond, tcBranchFilter, tcSubstring);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results and errors reach GetsearchtdsClientCompleted on the UI thread.
                    if (this.GetsearchtdsClientCompleted != null) {
                        this.GetsearchtdsClientCompleted(this, new GetsearchtdsClientCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// tcMachinIP and tcEntryDoneAt are taken from the caller as is; nothing here fills them
        /// in. The string result reports the outcome of the update.
        /// </summary>
        public void UpdatePoatoMarginPledgeAsync(string tcPledgeeDpcode, string tcPledgeeDpid, string tcMarginreqfile, string tcMachinIP, string tcEntryDoneAt, System.DateTime tdExecutiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Six arguments go to UpdatePoatoMarginPledge in signature order, ending with
                    // the execution date.
                    mResult = ServiceFactory.CreateDayToDayClient().UpdatePoatoMarginPledge(tcPledgeeDpcode, tcPledgeeDpid, tcMarginreqfile, tcMachinIP, tcEntryDoneAt, tdExecutiondate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdatePoatoMarginPledgeCompleted != null) {
                        this.UpdatePoatoMarginPledgeCompleted(this, new UpdatePoatoMarginPledgeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Nine arguments go through in signature order. tcXmlfile is the last input, after
        /// tnAngleselection and tcOptiontype.
        /// </summary>
        public void getPoatoMarginPledgeAsync(System.DateTime tdPoadate, string tcScripfilter, string tcClientfilter, System.DateTime tdMarketdate, string tcPledgeedpcode, string tcPledgeedpid, int tnAngleselection, string tcOptiontype, string tcXmlfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Service client only. The clsZipFile result goes to
                    // getPoatoMarginPledgeCompleted.
                    mResult = ServiceFactory.CreateDayToDayClient().getPoatoMarginPledge(tdPoadate, tcScripfilter, tcClientfilter, tdMarketdate, tcPledgeedpcode, tcPledgeedpid, tnAngleselection, tcOptiontype, tcXmlfile);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getPoatoMarginPledgeCompleted != null) {
                        this.getPoatoMarginPledgeCompleted(this, new getPoatoMarginPledgeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no inputs and returns a string. The value arrives only through
        /// getPledgeExecutiondtCompleted.
        /// </summary>
        public void getPledgeExecutiondtAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // A failure leaves the string null and reports the exception instead.
                    mResult = ServiceFactory.CreateDayToDayClient().getPledgeExecutiondt();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getPledgeExecutiondtCompleted != null) {
                        this.getPledgeExecutiondtCompleted(this, new getPledgeExecutiondtCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// A no-input fetch through the service client only, unlike getProductAsync above, which
        /// honours TwoTier.
        /// </summary>
        public void getproductdetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The returned clsZipFile is delivered as is, with no processing here.
                    mResult = ServiceFactory.CreateDayToDayClient().getproductdetails();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getproductdetailsCompleted != null) {
                        this.getproductdetailsCompleted(this, new getproductdetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends a file name, an exchange operation, and a bank code and name, and receives a
        /// clsZipFile.
        /// </summary>
        public void ExchangerecpayconversionAsync(string tcRecpayfile, string tcExchangeOperation, string tcBankcode, string tcBankname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Client path only. The four strings are passed in signature order.
                    mResult = ServiceFactory.CreateDayToDayClient().Exchangerecpayconversion(tcRecpayfile, tcExchangeOperation, tcBankcode, tcBankname);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // As with every method here, the completion is posted to the UI dispatcher rather
                // than raised on the worker thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExchangerecpayconversionCompleted != null) {
                        this.ExchangerecpayconversionCompleted(this, new ExchangerecpayconversionCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
