/*
 * Runs report and lookup requests off the calling thread and reports each result back through a
 * matching Completed event on the WPF application dispatcher. Every method follows one pattern:
 * queue a thread-pool work item, then choose a path. When TwoTier is set, the work item calls a
 * business-layer class directly with CurrentUserObj. Otherwise it calls the same operation on a
 * client made by ServiceFactory. The result, or the caught exception, is then posted to the UI
 * thread together with the caller's userState, and the cancelled flag is passed as false.
 */
namespace FenraTo.QueryDataProxy {
    /// <remarks/>
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        
        /// <summary>
        /// Returns as soon as the work is queued; the outcome arrives only through
        /// demattransactionCompleted, so handlers should be attached before calling.
        /// </summary>
        public void demattransactionAsync(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, string tcClientfilter, int tnEntireexchange, string tcExchangecode, string tcStartclientnamefilter, string tcEndclientnamefilter, object userState = null) {
            // The anonymous delegate captures every parameter and userState, so the worker reads
            // them later on a pool thread without blocking the caller.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                // Both locals start as null, so a failed call still raises the event with a null
                // result and the exception set.
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier selects the in-process path: a BLLClientDematConf built for the
                    // current user does the work here instead of a remote service.
                    if (this.TwoTier) {
                        mResult = new BLL.BLLClientDematConf(this.CurrentUserObj).demattransaction(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tcClientfilter, tnEntireexchange, tcExchangecode, tcStartclientnamefilter, tcEndclientnamefilter);
                    }
                    else {
                        // The remote call goes through a client created by ServiceFactory for this
                        // request, not through this proxy instance.
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.demattransaction(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tcClientfilter, tnEntireexchange, tcExchangecode, tcStartclientnamefilter, tcEndclientnamefilter);
                    }
                }
                catch (System.Exception ex) {
                    // The exception is stored instead of rethrown, so the completion step below
                    // still runs and hands the error to subscribers.
                    _Exception = ex;
                }
                // BeginInvoke queues the delegate on the application's UI dispatcher and does not
                // wait, so handlers run on the UI thread where they can update controls; the empty
                // array supplies no extra arguments.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    // With no subscriber the result and any error are dropped without notice.
                    if ((this.demattransactionCompleted != null)) {
                        // The result is wrapped in a one-element array; the exception, a false
                        // cancelled flag and the caller's userState go alongside it.
                        this.demattransactionCompleted(this, new demattransactionCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Same pattern as demattransactionAsync, but the operation also yields an output-type
        /// string besides the zip result.
        /// </summary>
        public void getDosdemattransactionAsync(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts empty so the event carries a defined string even when the call throws
                // before setting it.
                string p_OutputType = string.Empty;
                try {
                    if (this.TwoTier) {
                        // The business layer returns the output type through a ref argument placed
                        // last.
                        mResult = new BLL.BLLClientDematConf(this.CurrentUserObj).getDosdemattransaction(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, ref p_OutputType);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        // The service client takes the output type as an out argument in first
                        // position, so the two paths order their arguments differently.
                        mResult = client.getDosdemattransaction(out p_OutputType, tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getDosdemattransactionCompleted != null)) {
                        // The zip result sits in the first slot and the output type in the second;
                        // this order fixes where each value lands in the event args.
                        this.getDosdemattransactionCompleted(this, new getDosdemattransactionCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Passes the three period dates, the three profit dates and the angle selection unchanged
        /// to bllArbitrageSummary or to the service.
        /// </summary>
        public void getArbitrageSummaryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // A new bllArbitrageSummary is built for each request, tied to the current
                        // user object.
                        mResult = new BLL.bllArbitrageSummary(this.CurrentUserObj).getArbitrageSummary(tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getArbitrageSummary(tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getArbitrageSummaryCompleted != null)) {
                        this.getArbitrageSummaryCompleted(this, new getArbitrageSummaryCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Looks up a date related to the given transaction date; the answer comes back as a zip
        /// result like the other operations.
        /// </summary>
        public void getLastTradeDateAsync(System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The in-process path calls GetDates while the remote path calls
                        // getLastTradeDate; both results fill the same event.
                        mResult = new BLL.bllArbitrageSummary(this.CurrentUserObj).GetDates(tdTransactiondate);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getLastTradeDate(tdTransactiondate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getLastTradeDateCompleted != null)) {
                        this.getLastTradeDateCompleted(this, new getLastTradeDateCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Summary variant that also takes file type, copies, file name and option type, and
        /// returns an output-type string with the result.
        /// </summary>
        public void getDosArbitrageSmryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Empty until the call sets it, so a failure still reports a non-null output type.
                string p_OutputType = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllArbitrageSummary(this.CurrentUserObj).getDosArbitrageSmry(tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection, tnFileType, tncopies, tcfilename, OptionType, ref p_OutputType);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        // As with the demat variant, the service signature puts the out output
                        // type first.
                        mResult = client.getDosArbitrageSmry(out p_OutputType, tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection, tnFileType, tncopies, tcfilename, OptionType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getDosArbitrageSmryCompleted != null)) {
                        // Result first, output type second, matching getDosdemattransactionAsync.
                        this.getDosArbitrageSmryCompleted(this, new getDosArbitrageSmryCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Passes the single option string to BLLExciseTaxPayable or to the service, with no checks
        /// here.
        /// </summary>
        public void getDetailsForExciseAsync(string lcOption, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The business object is created per request with the current user object,
                        // like the other in-process calls.
                        mResult = new BLL.BLLExciseTaxPayable(this.CurrentUserObj).getDetailsForExcise(lcOption);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getDetailsForExcise(lcOption);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if ((this.getDetailsForExciseCompleted != null)) {
                        this.getDetailsForExciseCompleted(this, new getDetailsForExciseCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// Sends one turnover criteria model instead of separate arguments; it is captured by the
        /// delegate and read when the worker runs.
        /// </summary>
        public void getClientTurnplusbrokAsync(Model.ModTurnoverSC _Turnover, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // bllTurnoverdetails receives the model as is and does the work in
                        // process.
                        mResult = new BLL.bllTurnoverdetails(this.CurrentUserObj).getClientTurnplusbrok(_Turnover);
                    }
                    else {
                        QuanevoDataServiceClient client = ServiceFactory.CreateQuanevoDataClient();
                        mResult = client.getClientTurnplusbrok(_Turnover);
                    }
                }
                catch (System.Exception ex) {
                    // Errors from either path end up in the event args, not on the calling thread.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    // Handlers of getClientTurnplusbrokCompleted run on the UI thread after the
                    // work item has finished.
                    if ((this.getClientTurnplusbrokCompleted != null)) {
                        this.getClientTurnplusbrokCompleted(this, new getClientTurnplusbrokCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
    }
}
