/*
 * Runs report, export and transfer requests and reports each result through a Completed event.
 * Each XxxAsync method does the work on the calling thread. When TwoTier is set it calls a local
 * BLL class built from CurrentUserObj; otherwise it calls a fresh service client from
 * ServiceFactory. It keeps the result or any exception in locals, then queues a delegate on the
 * application dispatcher that raises the matching Completed event with those values and the
 * caller's userState. The methods return nothing, so callers must subscribe to the Completed
 * event, and the request has already finished by the time the method returns.
 */
namespace FenraTo.QueryDataProxy {
    using System.ServiceModel;
    using Model;
    
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        /// <summary>
        /// Looks up a notional file by name and reports a string result. The method blocks until
        /// the lookup finishes, even though its name ends in Async; only raising the event is
        /// deferred. If it is called on the UI thread, the UI waits for the whole local or remote
        /// call.
        /// </summary>
        public void GetNotionalfileAsync(string filename, object userState = null) {
            // The dispatcher delegate below captures this alias, so the event is raised on this
            // same client object even though the delegate runs later.
            QuanevoDataServiceClient client = this;
            // Both locals start null. On failure the event still fires with a null result and the
            // captured exception; on success the exception slot stays null.
            System.Exception _Exception = null;
            string mResult = null;
            try {
                // TwoTier chooses in-process business logic over a remote call. Both branches
                // yield the same type, so the event args are built the same way whichever path
                // ran.
                if (TwoTier) {
                    // A new business object is built for each call from the current user, so no
                    // BLL state carries over between requests.
                    mResult = new BLL.bllEarlyPayIn(this.CurrentUserObj).GetNotionalfile(filename);
                }
                else {
                    // The remote call goes through a separately created client, and the blocking
                    // operation is invoked on it rather than on this object.
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    mResult = instance.GetNotionalfile(filename);
                }
            }
            catch (System.Exception ex) {
                // An exception from either branch is kept rather than rethrown, so it reaches
                // subscribers through the event args instead of reaching the caller.
                _Exception = ex;
            }
            // Posting sits outside the try, so only the fetch is guarded. BeginInvoke only queues
            // the delegate, so handlers run after this method returns, even when the caller is
            // already on the UI thread.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                // The subscriber check runs when the queued delegate executes. A handler attached
                // after the call but before dispatch still gets the result; with no subscribers
                // the result is dropped.
                if ((client.GetNotionalfileCompleted != null)) {
                    // The result is wrapped in an object array, false marks the operation as not
                    // cancelled, and userState is handed back unchanged so a caller can tell
                    // concurrent requests apart.
                    client.GetNotionalfileCompleted(client, new GetNotionalfileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        /// <summary>
        /// Builds a collateral statement delivered as a clsZipFile. All fourteen arguments go in
        /// the same order to both paths, so a change to the parameter list has to be made to the
        /// BLL method, the service operation and this wrapper together.
        /// </summary>
        public void getCollateralStatementAsync(int tnAngleselection, string tcClientfilter, string tcStartclientname, string tcEndclientname, System.DateTime tdStartTransactiondate, System.DateTime tdEndTransactiondate, string tcStatus, string tcExchangecode, string tcStartclientcode, string tcEndclientcode, string tcFileName, int tnNoOfCopies, int tnPageSkip, string tcReportselect, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // The local path uses bllNotionalProfitLossDer. Its argument list has to line
                    // up position for position with the service operation for the two branches to
                    // be interchangeable.
                    mResult = new BLL.bllNotionalProfitLossDer(this.CurrentUserObj).getCollateralStatement(tnAngleselection, tcClientfilter, tcStartclientname, tcEndclientname, tdStartTransactiondate, tdEndTransactiondate, tcStatus, tcExchangecode, tcStartclientcode, tcEndclientcode, tcFileName, tnNoOfCopies, tnPageSkip, tcReportselect);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    mResult = instance.getCollateralStatement(tnAngleselection, tcClientfilter, tcStartclientname, tcEndclientname, tdStartTransactiondate, tdEndTransactiondate, tcStatus, tcExchangecode, tcStartclientcode, tcEndclientcode, tcFileName, tnNoOfCopies, tnPageSkip, tcReportselect);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            // The closure captures mResult and _Exception, but the try/catch has already set both
            // for good before the delegate is queued, so handlers see final values.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                if ((client.getCollateralStatementCompleted != null)) {
                    client.getCollateralStatementCompleted(client, new getCollateralStatementCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Forwards twenty-six filter, range and flag arguments unchanged, with no checks here. For
        /// example, a tdStartdate later than tdEnddate is passed straight through, and any
        /// resulting error shows up only as the Completed event's exception.
        /// </summary>
        public void getDerBillBreakupAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, string tcProductfilter, string tcScripfilter, int tnExcludeOptionsbf, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // Uses bllCashSegmentCumulative, the same business class that
                    // getAccountaddressAsync uses below.
                    mResult = new BLL.bllCashSegmentCumulative(this.CurrentUserObj).getDerBillBreakup(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmfilter, tcProductfilter, tcScripfilter, tnExcludeOptionsbf);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    mResult = instance.getDerBillBreakup(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmfilter, tcProductfilter, tcScripfilter, tnExcludeOptionsbf);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                if ((client.getDerBillBreakupCompleted != null)) {
                    client.getDerBillBreakupCompleted(client, new getDerBillBreakupCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Forwards a date range, a firm flag and three filter strings, six arguments in all, and
        /// reports a clsZipFile through getJournalacctbifurCompleted.
        /// </summary>
        public void getJournalacctbifurAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcMainstring, string tcFirmfilter, string tcGroupcode, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // The local path builds bllBranchwise with the current user.
                    mResult = new BLL.bllBranchwise(this.CurrentUserObj).getJournalacctbifur(tdStartdate, tdEnddate, tnIgnorefirmnumber, tcMainstring, tcFirmfilter, tcGroupcode);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    mResult = instance.getJournalacctbifur(tdStartdate, tdEnddate, tnIgnorefirmnumber, tcMainstring, tcFirmfilter, tcGroupcode);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                if ((client.getJournalacctbifurCompleted != null)) {
                    client.getJournalacctbifurCompleted(client, new getJournalacctbifurCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Like GetNotionalfileAsync, this method yields a plain string rather than a clsZipFile,
        /// so a failed call delivers a null string with the exception.
        /// </summary>
        public void getAccountaddressAsync(string tcMainstring, string tcAccountFilter, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            string mResult = null;
            try {
                if (TwoTier) {
                    // Takes the main string and account filter in that order; the remote call
                    // below uses the same order.
                    mResult = new BLL.bllCashSegmentCumulative(this.CurrentUserObj).getAccountaddress(tcMainstring, tcAccountFilter);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    mResult = instance.getAccountaddress(tcMainstring, tcAccountFilter);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                if ((client.getAccountaddressCompleted != null)) {
                    client.getAccountaddressCompleted(client, new getAccountaddressCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Takes one Model.ModClientlist object instead of separate arguments. The local path hands
        /// the BLL the same reference, while the remote path sends it through the service client.
        /// </summary>
        public void getSEBIMTFClientlistAsync(Model.ModClientlist _Client, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // bllTurnoverdetails also serves SebimtfclientreportAsync below, with a new
                    // instance per call.
                    mResult = new BLL.bllTurnoverdetails(this.CurrentUserObj).getSEBIMTFClientlist(_Client);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    mResult = instance.getSEBIMTFClientlist(_Client);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                if ((client.getSEBIMTFClientlistCompleted != null)) {
                    client.getSEBIMTFClientlistCompleted(client, new getSEBIMTFClientlistCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Has the same single-object shape as getSEBIMTFClientlistAsync, taking a
        /// Model.ModTurnoverSC and reporting a clsZipFile.
        /// </summary>
        public void SebimtfclientreportAsync(Model.ModTurnoverSC _param, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    mResult = new BLL.bllTurnoverdetails(this.CurrentUserObj).Sebimtfclientreport(_param);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    mResult = instance.Sebimtfclientreport(_param);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                if ((client.SebimtfclientreportCompleted != null)) {
                    client.SebimtfclientreportCompleted(client, new SebimtfclientreportCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        /// <summary>
        /// Forwards fourteen exchange, book type and settlement arguments to bllBillSummary or the
        /// service, including the separate square-off and T1 sets.
        /// </summary>
        public void SebimtfSaudaOthtransferAsync(int tnProductcode, string tcProducttype, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, int tnIgnoremargincheck, int tnSebimtfinboth, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    mResult = new BLL.bllBillSummary(this.CurrentUserObj).SebimtfSaudaOthtransfer(tnProductcode, tcProducttype, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode, tnSqsettlement, tnIgnoremargincheck, tnSebimtfinboth, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    mResult = instance.SebimtfSaudaOthtransfer(tnProductcode, tcProducttype, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode, tnSqsettlement, tnIgnoremargincheck, tnSebimtfinboth, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                // The event raised here is SebimtfSaudaothtransferCompleted, with a lowercase o in
                // oth, so subscribers must attach to that exact member.
                if ((client.SebimtfSaudaothtransferCompleted != null)) {
                    client.SebimtfSaudaothtransferCompleted(client, new SebimtfSaudaothtransferCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// This is the longest argument list in the group, and arguments are matched by position
        /// only. Many neighbours share a type, such as tdPreviousdate and tdBankpreviousdate, both
        /// DateTime, so swapping two of them would still compile and send the wrong values.
        /// </summary>
        public void SaveSebimtfSaudaothertransferAsync(int tnProductcode, string tcSebimtfxmlfile, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, System.DateTime tdTransactiondate, int tnIgnoremargincheck, string tcProducttype, string tcCashsettlementfilter, bool tnSaveNormalTrade, System.DateTime tdPreviousdate, System.DateTime tdBankpreviousdate, int tnClearBalance, System.DateTime tdFinancedate, int tnIncludefo, int tnApplyelmonNormalstk, System.DateTime tdVardate, int tnIncludenormalstk, int tnIncludemarginac, System.DateTime tdSqoffdate, System.DateTime tdGlobalstartdate, System.DateTime tdFundedstockdate, System.DateTime tdSpandate, int tnIncludemarginbenstocks, System.DateTime tdPoadate, string tcSebimtfMainxmlfile, int tnStopfurthertransfer, int tnIncludenoneligible, string tcVoucherseries, System.DateTime tdVoucherdate, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, string tcSeriestag, string tcOffsettaccount, int tnSqoffsebimtffirst, int tnFundedstockatcost, int tnSebimtfinbothexchng, int tnIgnoreIntradayTrades, int tnMarksebimtffirst, int tnIncluderepledge, int tnCtclDefaultSquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // The BLL call repeats the same positional list, so any reordering in the
                    // signature has to be mirrored here and in the remote call.
                    mResult = new BLL.bllBillSummary(this.CurrentUserObj).SaveSebimtfSaudaothertransfer(tnProductcode, tcSebimtfxmlfile, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode, tnSqsettlement, tdTransactiondate, tnIgnoremargincheck, tcProducttype, tcCashsettlementfilter, tnSaveNormalTrade, tdPreviousdate, tdBankpreviousdate, tnClearBalance, tdFinancedate, tnIncludefo, tnApplyelmonNormalstk, tdVardate, tnIncludenormalstk, tnIncludemarginac, tdSqoffdate, tdGlobalstartdate, tdFundedstockdate, tdSpandate, tnIncludemarginbenstocks, tdPoadate, tcSebimtfMainxmlfile, tnStopfurthertransfer, tnIncludenoneligible, tcVoucherseries, tdVoucherdate, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tcSeriestag, tcOffsettaccount, tnSqoffsebimtffirst, tnFundedstockatcost, tnSebimtfinbothexchng, tnIgnoreIntradayTrades, tnMarksebimtffirst, tnIncluderepledge, tnCtclDefaultSquareoff, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    // The service operation receives the identical argument sequence, so both
                    // tiers get the same inputs.
                    mResult = instance.SaveSebimtfSaudaothertransfer(tnProductcode, tcSebimtfxmlfile, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode, tnSqsettlement, tdTransactiondate, tnIgnoremargincheck, tcProducttype, tcCashsettlementfilter, tnSaveNormalTrade, tdPreviousdate, tdBankpreviousdate, tnClearBalance, tdFinancedate, tnIncludefo, tnApplyelmonNormalstk, tdVardate, tnIncludenormalstk, tnIncludemarginac, tdSqoffdate, tdGlobalstartdate, tdFundedstockdate, tdSpandate, tnIncludemarginbenstocks, tdPoadate, tcSebimtfMainxmlfile, tnStopfurthertransfer, tnIncludenoneligible, tcVoucherseries, tdVoucherdate, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tcSeriestag, tcOffsettaccount, tnSqoffsebimtffirst, tnFundedstockatcost, tnSebimtfinbothexchng, tnIgnoreIntradayTrades, tnMarksebimtffirst, tnIncluderepledge, tnCtclDefaultSquareoff, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                if ((client.SaveSebimtfSaudaothertransferCompleted != null)) {
                    client.SaveSebimtfSaudaothertransferCompleted(client, new SaveSebimtfSaudaothertransferCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        /// <summary>
        /// Shares many arguments with SaveSebimtfSaudaothertransferAsync but in a different order.
        /// For example, tdTransactiondate is third here and ninth there, so values cannot be copied
        /// between the two call sites by position.
        /// </summary>
        public void SebimtfSaudatransferAsync(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, System.DateTime tdPreviousdate, System.DateTime tdBankpreviousdate, int tnClearBalance, System.DateTime tdFinancedate, int tnIncludefo, int tnApplyelmonNormalstk, System.DateTime tdVardate, int tnIncludenormalstk, int tnIncludemarginac, System.DateTime tdSqoffdate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, System.DateTime tdGlobalstartdate, System.DateTime tdFundedstockdate, System.DateTime tdSpandate, int tnIncludemarginbenstocks, System.DateTime tdPoadate, int tnIncludenoneligible, int tnFundedstockatcost, int tnMarksebimtffirst, int tnSebimtfinbothexchng, int tnIncluderepledge, int tnCtclDefaultSquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // The local path again uses bllBillSummary, built fresh from CurrentUserObj
                    // like the other two transfer methods.
                    mResult = new BLL.bllBillSummary(this.CurrentUserObj).SebimtfSaudatransfer(tnProductcode, tcProducttype, tdTransactiondate, tdPreviousdate, tdBankpreviousdate, tnClearBalance, tdFinancedate, tnIncludefo, tnApplyelmonNormalstk, tdVardate, tnIncludenormalstk, tnIncludemarginac, tdSqoffdate, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode, tnSqsettlement, tdGlobalstartdate, tdFundedstockdate, tdSpandate, tnIncludemarginbenstocks, tdPoadate, tnIncludenoneligible, tnFundedstockatcost, tnMarksebimtffirst, tnSebimtfinbothexchng, tnIncluderepledge, tnCtclDefaultSquareoff, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    mResult = instance.SebimtfSaudatransfer(tnProductcode, tcProducttype, tdTransactiondate, tdPreviousdate, tdBankpreviousdate, tnClearBalance, tdFinancedate, tnIncludefo, tnApplyelmonNormalstk, tdVardate, tnIncludenormalstk, tnIncludemarginac, tdSqoffdate, tcExchangecode, tcBooktypecode, tnSettlement, tcSqExchangecode, tcSqbooktypcode, tnSqsettlement, tdGlobalstartdate, tdFundedstockdate, tdSpandate, tnIncludemarginbenstocks, tdPoadate, tnIncludenoneligible, tnFundedstockatcost, tnMarksebimtffirst, tnSebimtfinbothexchng, tnIncluderepledge, tnCtclDefaultSquareoff, tcT1Booktypecode, tnT1Settlement, tcT1Sqbooktypcode, tnT1Sqsettlement);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                if ((client.SebimtfSaudatransferCompleted != null)) {
                    client.SebimtfSaudatransferCompleted(client, new SebimtfSaudatransferCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Returns a Model.EmailParameter for one client code. On failure the subscriber sees a
        /// null EmailParameter together with the exception.
        /// </summary>
        public void GetClientEmailDetailsAsync(string cClientCode, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            Model.EmailParameter mResult = null;
            try {
                if (TwoTier) {
                    // The local path uses bllClientControl and passes only the client code.
                    mResult = new BLL.bllClientControl(this.CurrentUserObj).GetClientEmailDetails(cClientCode);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    mResult = instance.GetClientEmailDetails(cClientCode);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                if ((client.GetClientEmailDetailsCompleted != null)) {
                    client.GetClientEmailDetailsCompleted(client, new GetClientEmailDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// Forwards eleven arguments, including two end-date DateTime values, tdenddate second and
        /// tcEndDate ninth. Each keeps its own position.
        /// </summary>
        public void getbenaccountAsync(System.DateTime tdStartdate, System.DateTime tdenddate, int tnPledgetminus1, string tcExchangeOperation, int tnIncludeOwnPoaccount, string lcFileName, int tnNewFormat, string tcExchangecode, System.DateTime tcEndDate, int tnIgnoreRemissier, int tnSingleproaccount, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // Uses bllBeneficiaryHolding, the same business class as getbenfilexportAsync
                    // below.
                    mResult = new BLL.bllBeneficiaryHolding(this.CurrentUserObj).getbenaccount(tdStartdate, tdenddate, tnPledgetminus1, tcExchangeOperation, tnIncludeOwnPoaccount, lcFileName, tnNewFormat, tcExchangecode, tcEndDate, tnIgnoreRemissier, tnSingleproaccount);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    mResult = instance.getbenaccount(tdStartdate, tdenddate, tnPledgetminus1, tcExchangeOperation, tnIncludeOwnPoaccount, lcFileName, tnNewFormat, tcExchangecode, tcEndDate, tnIgnoreRemissier, tnSingleproaccount);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                if ((client.getbenaccountCompleted != null)) {
                    client.getbenaccountCompleted(client, new getbenaccountCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }
            }));
        }
        
        /// <summary>
        /// This is the only method here that reports a second value: an export file name returned
        /// through an out parameter.
        /// </summary>
        public void getbenfilexportAsync(string tcFilepath, string tcxmlfilename, System.DateTime dtstartdate, string tcOperation, string tcExchangecode, int tnOldformat, string lcFileName, object userState = null) {
            QuanevoDataServiceClient client = this;
            System.Exception _Exception = null;
            Model.clsZipFile mResult = null;
            // Starts as string.Empty so the event always carries a string. If the call throws
            // before assigning the out value, subscribers get an empty string alongside the
            // exception.
            string tcexporfile = string.Empty;
            try {
                if (TwoTier) {
                    // The out argument sits fourth, between dtstartdate and tcOperation, and the
                    // local and remote calls use the same position.
                    mResult = new BLL.bllBeneficiaryHolding(this.CurrentUserObj).getbenfilexport(tcFilepath, tcxmlfilename, dtstartdate, out tcexporfile, tcOperation, tcExchangecode, tnOldformat, lcFileName);
                }
                else {
                    QuanevoDataServiceClient instance = ServiceFactory.CreateQuanevoDataClient();
                    // The remote call fills tcexporfile through the same out parameter, so both
                    // tiers deliver the file name the same way.
                    mResult = instance.getbenfilexport(tcFilepath, tcxmlfilename, dtstartdate, out tcexporfile, tcOperation, tcExchangecode, tnOldformat, lcFileName);
                }
            }
            catch (System.Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                if ((client.getbenfilexportCompleted != null)) {
                    // The array holds the zip result first and the exported file name second, and
                    // the event args receive them in that order.
                    client.getbenfilexportCompleted(client, new getbenfilexportCompletedEventArgs(new object[] {
                                    mResult,
                                    tcexporfile}, _Exception, false, userState));
                }
            }));
        }
    }
}
