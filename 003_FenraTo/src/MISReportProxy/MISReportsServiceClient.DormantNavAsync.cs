/*
 * Runs MIS report requests in the background and reports each outcome through a matching Completed
 * event. The outcome is either a report package or a status string. Each method starts a Task that
 * is never awaited. Inside it, the TwoTier flag picks the route: in two-tier mode a business-layer
 * object is built for CurrentUserObj and called in-process; otherwise a client is taken from
 * ServiceFactory and the matching synchronous call is made. Any exception is caught and kept. The
 * result and the exception are then posted to the WPF application dispatcher, which raises the
 * event with the caller's userState on the UI thread.
 */
namespace FenraTo.MISReportProxy {
    using System.Xml.Serialization;
    using System;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getThirdPartychequedetailsAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, int lnReversal, object userState = null) {
            // The Task is created and started but neither returned nor awaited, so this method
            // returns at once. The caller learns the outcome only through
            // getThirdPartychequedetailsCompleted. Two calls made in a row may complete in either
            // order, and userState is the only value that tells them apart.
            new System.Threading.Tasks.Task(delegate() {
                // _Exception stays null on success, so a null error in the completed event means
                // the chosen route returned normally.
                Exception _Exception = null;
                // Both locals are captured by the dispatcher delegate below. They keep their null
                // defaults when the call throws, so a failed call reports a null result together
                // with the exception.
                Model.clsZipFile mResult = null;
                try
                {
                    // TwoTier is read inside the background task when it runs, not when the Async
                    // method was called, so a change made in between decides the route.
                    if (this.TwoTier)
                    {
                        // Two-tier route: a new business object bound to CurrentUserObj is built
                        // for this one call, and the three arguments go in unchanged, in the same
                        // order as on the service route.
                        mResult = new BLL.BLLThirdPartyChq(this.CurrentUserObj).getThirdPartychequedetails(ldStartDate, ldEndDate, lnReversal);
                    }
                    else
                    {
                        // Service route: a client is obtained from ServiceFactory for this call,
                        // and its synchronous method blocks this background thread rather than the
                        // UI thread.
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        mResult = tbase.getThirdPartychequedetails(ldStartDate, ldEndDate, lnReversal);
                    }
                }
                catch (Exception e)
                {
                    // Catching every exception keeps a failure from escaping into the unobserved
                    // Task. The exception is handed to the event arguments instead and is not
                    // rethrown.
                    _Exception = e;
                }
                // BeginInvoke queues the completion on the WPF dispatcher without waiting, so the
                // event fires on the UI thread after this task has finished. Because the work is
                // queued after the try/catch, mResult and _Exception already hold their final
                // values when the delegate reads them.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    // The subscriber check runs on the UI thread at dispatch time. A handler
                    // attached after the Async call, but before the queued delegate runs, still
                    // receives the result; with no subscriber, both the result and any exception
                    // are dropped silently.
                    if ((this.getThirdPartychequedetailsCompleted != null))
                    {
                        // The single result goes at index 0 of the results array, a constant false
                        // is passed for every outcome, and userState is handed back unchanged.
                        this.getThirdPartychequedetailsCompleted(this, new getThirdPartychequedetailsCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }
        
        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getDormantaccountdetailsAsync(System.DateTime ldTranDate, int tnTotaldays, int tnIncludepreviousyear, string OptionType, bool tldormant, object userState = null) {
            // Follows the same background-task pattern but produces two outputs: the report
            // package and a file-name string filled in by the callee through a by-reference
            // argument.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starting from string.Empty means the event carries an empty string, not null, as
                // the second result whenever the call throws without setting it.
                string tcDormantAccfile = string.Empty;
                try
                {
                    // The two routes differ here in how the file name comes back (ref against out)
                    // and in argument count, so a change to either signature must be mirrored on
                    // the other route by hand.
                    if (this.TwoTier)
                    {
                        // Two-tier route: the file name is passed by ref, and a trailing false
                        // follows tldormant that the service route does not send.
                        mResult = new BLL.BLLDormantAcc(this.CurrentUserObj).getDormantaccountdetails(ldTranDate, tnTotaldays, tnIncludepreviousyear, OptionType, ref tcDormantAccfile, tldormant, false);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        // Service route: the file name arrives through an out parameter, so
                        // whatever the client assigns replaces the empty default.
                        mResult = tbase.getDormantaccountdetails(ldTranDate, tnTotaldays, tnIncludepreviousyear, OptionType, out tcDormantAccfile, tldormant);
                    }
                }
                catch (Exception e)
                {
                    // On failure, any value already written to tcDormantAccfile is still reported
                    // next to the exception.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.getDormantaccountdetailsCompleted != null))
                    {
                        // The results array order matters to the event arguments: index 0 is the
                        // report package and index 1 is the file name, so both must stay in that
                        // order.
                        this.getDormantaccountdetailsCompleted(this, new getDormantaccountdetailsCompletedEventArgs(new object[] {
                                                        mResult,
                                                        tcDormantAccfile}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }

        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getCriteriaDetailsAsync(object userState = null) {
            // A parameterless request. Only userState is forwarded, to be echoed back unchanged on
            // getCriteriaDetailsCompleted.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: served by the same business class as
                        // getClientLevelnonusageAsync, though each call constructs its own
                        // instance.
                        mResult = new BLL.BLLCliNonUsingSw(this.CurrentUserObj).getCriteriaDetails();
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        // Service route: like every method in this class, it creates its own
                        // client rather than reusing this instance's channel.
                        mResult = tbase.getCriteriaDetails();
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    // No handler means no notice at all, including of a failure captured above.
                    if ((this.getCriteriaDetailsCompleted != null))
                    {
                        this.getCriteriaDetailsCompleted(this, new getCriteriaDetailsCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }

        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getClientLevelnonusageAsync(int lnEntireBranch, string lcBranchFilter, int lnEntireZone, string lcZoneFilter, int lnEntireRegion, string lcRegionFilter, object userState = null) {
            // The six filters arrive as integer/string pairs for branch, zone and region.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: both calls must keep the interleaved pair order (branch,
                        // zone, region). Swapping one route alone would still compile, because
                        // neighbouring parameters share types.
                        mResult = new BLL.BLLCliNonUsingSw(this.CurrentUserObj).getClientLevelnonusage(lnEntireBranch, lcBranchFilter, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        // Service route: same positional arguments as the two-tier call, so each
                        // Entire flag stays next to its filter string.
                        mResult = tbase.getClientLevelnonusage(lnEntireBranch, lcBranchFilter, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.getClientLevelnonusageCompleted != null))
                    {
                        // The result is the report package alone; the filter inputs are not echoed
                        // back, so a handler that needs them must carry them in userState.
                        this.getClientLevelnonusageCompleted(this, new getClientLevelnonusageCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }

        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void ClientpiecomparisionAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlypremium, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdStartSettledate, System.DateTime tdEndSettledate, string Option, int tnTopclients, string tcClientfile, object userState = null) {
            // Fourteen arguments are passed positionally and unchanged on both routes. The filter
            // order here is branch, region, zone, unlike getClientLevelnonusageAsync, which uses
            // branch, zone, region.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: tcClientfile goes in as a plain input string and nothing
                        // comes back through it, so the event carries only the report package.
                        mResult = new BLL.BLLPercOfBrInRs(this.CurrentUserObj).Clientpiecomparision(tdStartdate, tdEnddate, tnOnlypremium, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdStartSettledate, tdEndSettledate, Option, tnTopclients, tcClientfile);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        // Service route: the two settle-date parameters sit next to the trade-date
                        // pair and share its DateTime type, so a misordered edit would compile.
                        mResult = tbase.Clientpiecomparision(tdStartdate, tdEnddate, tnOnlypremium, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdStartSettledate, tdEndSettledate, Option, tnTopclients, tcClientfile);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.ClientpiecomparisionCompleted != null))
                    {
                        // As elsewhere, a failed call yields a null package at index 0 next to the
                        // captured exception.
                        this.ClientpiecomparisionCompleted(this, new ClientpiecomparisionCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }

        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getAllCriDetailsAsync(object userState = null) {
            // Takes no request data, like getCriteriaDetailsAsync, but is served by the same
            // business class as ClientpiecomparisionAsync.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.BLLPercOfBrInRs(this.CurrentUserObj).getAllCriDetails();
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        mResult = tbase.getAllCriDetails();
                    }
                }
                catch (Exception e)
                {
                    // The failure is reported only through getAllCriDetailsCompleted; it never
                    // surfaces at the call site, because the method has already returned.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.getAllCriDetailsCompleted != null))
                    {
                        this.getAllCriDetailsCompleted(this, new getAllCriDetailsCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }

        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getProdForBookTypeAsync(object userState = null) {
            // First of three methods served by the same business class on the two-tier route. Each
            // call constructs its own instance of that class.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: no arguments beyond the user object bound at
                        // construction.
                        mResult = new BLL.BLLBookTypeTotTurn(this.CurrentUserObj).getProdForBookType();
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        mResult = tbase.getProdForBookType();
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    // Raised on the UI thread, so a handler may update WPF controls directly.
                    if ((this.getProdForBookTypeCompleted != null))
                    {
                        this.getProdForBookTypeCompleted(this, new getProdForBookTypeCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }

        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getExchForBooktypeAsync(object userState = null) {
            // A parameterless lookup like getProdForBookTypeAsync, handled by the same business
            // class but reported through its own event.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.BLLBookTypeTotTurn(this.CurrentUserObj).getExchForBooktype();
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        // Service route: the client comes from ServiceFactory on each call, so
                        // repeated lookups each make their own request.
                        mResult = tbase.getExchForBooktype();
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.getExchForBooktypeCompleted != null))
                    {
                        this.getExchForBooktypeCompleted(this, new getExchForBooktypeCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }
        
        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getBooktypeTurnAsync(string tcExchBooktypeFilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcFirmfilter, int tnEntireproduct, int tnProductcode, int tnOptTurn, string tcMainstring, string tcSubstring, object userState = null) {
            // Eleven arguments pass straight through in the same order on both routes.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: the paired flag/value parameters (tnEntiredate with the
                        // date range, tnIgnorefirmnumber with tcFirmfilter, tnEntireproduct with
                        // tnProductcode) must keep their positions, since several share int or
                        // string types.
                        mResult = new BLL.BLLBookTypeTotTurn(this.CurrentUserObj).getBooktypeTurn(tcExchBooktypeFilter, tnEntiredate, tdStartdate, tdEnddate, tnIgnorefirmnumber, tcFirmfilter, tnEntireproduct, tnProductcode, tnOptTurn, tcMainstring, tcSubstring);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        mResult = tbase.getBooktypeTurn(tcExchBooktypeFilter, tnEntiredate, tdStartdate, tdEnddate, tnIgnorefirmnumber, tcFirmfilter, tnEntireproduct, tnProductcode, tnOptTurn, tcMainstring, tcSubstring);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.getBooktypeTurnCompleted != null))
                    {
                        // Only the report package is returned; tcMainstring and tcSubstring are
                        // inputs only.
                        this.getBooktypeTurnCompleted(this, new getBooktypeTurnCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }
        
        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void getBranchCodeDetailsAsync(object userState = null) {
            // Parameterless lookup, served on the two-tier route by the same business class as
            // GetNonTradeDaysAsync and GetFranchiseeTurnoverAsync.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllCWNonTradeDays(this.CurrentUserObj).getBranchCodeDetails();
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        mResult = tbase.getBranchCodeDetails();
                    }
                }
                catch (Exception e)
                {
                    // The exception object is passed along as caught, without wrapping, so its
                    // type and message reach the handler unchanged.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.getBranchCodeDetailsCompleted != null))
                    {
                        this.getBranchCodeDetailsCompleted(this, new getBranchCodeDetailsCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }
        
        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void GetNonTradeDaysAsync(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, int lnEntirebranch, string lcBranchcode, System.DateTime ldTodaydate, int tnAcrosssegment, object userState = null) {
            // Seven arguments pass through unchanged. ldTodaydate is supplied by the caller rather
            // than read here, so both routes use the caller's notion of today.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: the three DateTime arguments are adjacent and share a
                        // type, so their order is kept only by position, on both routes.
                        mResult = new BLL.bllCWNonTradeDays(this.CurrentUserObj).GetNonTradeDays(lnEntiredate, ldStartdate, ldEnddate, lnEntirebranch, lcBranchcode, ldTodaydate, tnAcrosssegment);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        mResult = tbase.GetNonTradeDays(lnEntiredate, ldStartdate, ldEnddate, lnEntirebranch, lcBranchcode, ldTodaydate, tnAcrosssegment);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.GetNonTradeDaysCompleted != null))
                    {
                        // The event fires once per call whether the call succeeded or failed.
                        this.GetNonTradeDaysCompleted(this, new GetNonTradeDaysCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }
        
        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void GetClientOpeningDateAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string lcStatus, object userState = null) {
            // Three inputs from the caller; both routes receive the same values.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: a trailing false is appended that the service call
                        // lacks, so the two routes pass different argument lists for what is
                        // reported through the same event.
                        mResult = new BLL.bllClientOpeningDate(this.CurrentUserObj).GetClientOpeningDate(ldStartDate, ldEndDate, lcStatus, false);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        // Service route: only the three caller arguments are sent.
                        mResult = tbase.GetClientOpeningDate(ldStartDate, ldEndDate, lcStatus);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.GetClientOpeningDateCompleted != null))
                    {
                        // A failed call reports a null package next to the exception.
                        this.GetClientOpeningDateCompleted(this, new GetClientOpeningDateCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }
        
        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void GetFranchiseeTurnoverAsync(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string lcExchangefilter, int lnIncludePrevYear, object userState = null) {
            // Five arguments pass through unchanged. lnEntiredate comes before the date range,
            // following the same leading-flag layout as GetNonTradeDaysAsync.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: shares its business class with the non-trade-days
                        // methods, though each call gets its own instance.
                        mResult = new BLL.bllCWNonTradeDays(this.CurrentUserObj).GetFranchiseeTurnover(lnEntiredate, ldStartdate, ldEnddate, lcExchangefilter, lnIncludePrevYear);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        mResult = tbase.GetFranchiseeTurnover(lnEntiredate, ldStartdate, ldEnddate, lcExchangefilter, lnIncludePrevYear);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.GetFranchiseeTurnoverCompleted != null))
                    {
                        // Only the report package is returned; the exchange filter is not echoed
                        // back.
                        this.GetFranchiseeTurnoverCompleted(this, new GetFranchiseeTurnoverCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }
        
        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void GetNavDetailsAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, int tnOnlyTdaybalance, string OptionName, object userState = null) {
            // Four inputs pass through unchanged; the two-tier route uses the same business class
            // as GetClientOpeningDateAsync and InsertNavDetailsAsync.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: unlike GetClientOpeningDate on the same class, no extra
                        // trailing argument is added here.
                        mResult = new BLL.bllClientOpeningDate(this.CurrentUserObj).GetNavDetails(tdStartDate, tdEndDate, tnOnlyTdaybalance, OptionName);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        mResult = tbase.GetNavDetails(tdStartDate, tdEndDate, tnOnlyTdaybalance, OptionName);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.GetNavDetailsCompleted != null))
                    {
                        // The event is raised on the UI thread with the report package at index 0.
                        this.GetNavDetailsCompleted(this, new GetNavDetailsCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }
        
        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void InsertNavDetailsAsync(System.Collections.Generic.List<Model.NAVRateUpdateSC> lstNav, object userState = null) {
            // The task reads the same list object the caller passed, at whatever time it runs, so
            // changes the caller makes to the list before the task runs can reach the call.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                // The result here is a string, not a report package, and it stays null if either
                // route throws.
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: the list is handed in as is, with no copying or
                        // validation at this layer.
                        mResult = new BLL.bllClientOpeningDate(this.CurrentUserObj).InsertNavDetails(lstNav);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        mResult = tbase.InsertNavDetails(lstNav);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.InsertNavDetailsCompleted != null))
                    {
                        // The string result goes at index 0 in the same way as the report packages
                        // elsewhere, so the handler reads it from the same slot.
                        this.InsertNavDetailsCompleted(this, new InsertNavDetailsCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }

        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void GetBusinessDetailsAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOrderamount, object userState = null) {
            // Three inputs pass through unchanged. tnOrderamount is a double on both routes.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: first of three methods served by the same business
                        // class, each call constructing its own instance.
                        mResult = new BLL.bllBusinessIntel(this.CurrentUserObj).GetBusinessDetails(tdStartdate, tdEnddate, tnOrderamount);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        mResult = tbase.GetBusinessDetails(tdStartdate, tdEnddate, tnOrderamount);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.GetBusinessDetailsCompleted != null))
                    {
                        // A failed call reports a null package next to the exception.
                        this.GetBusinessDetailsCompleted(this, new GetBusinessDetailsCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }
        
        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void GetPldgeUnPledgeDetailsAsync(System.DateTime tdTransdate, System.DateTime tdMarketdate, System.DateTime tdSpandate, double tnfundsrequire, int tnIncludemargin, int tnClearbal, int tnExcludeShort, System.DateTime tcTplus2Date, double tnUptoLedBal, int tnfutureflag, System.DateTime tdFuturedate, string tcPledgeCode, int tnIncludeCreditor, double tnUptoScripVal, int tnIncludeCashmargin, int tnIncludeExpPayout, string tcDPCode, string tcDpID, string OptionName, string tcNonSebiMTF, int tnPoaProcess, System.DateTime tdPoadate, object userState = null) {
            // Twenty-two arguments pass through positionally and identically on both routes.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: many neighbours share a type (the int flags
                        // tnIncludemargin, tnClearbal and tnExcludeShort; the string codes
                        // tcDPCode and tcDpID), so a swap in either call would compile and only
                        // change behaviour.
                        mResult = new BLL.bllBusinessIntel(this.CurrentUserObj).GetPldgeUnPledgeDetails(tdTransdate, tdMarketdate, tdSpandate, tnfundsrequire, tnIncludemargin, tnClearbal, tnExcludeShort, tcTplus2Date, tnUptoLedBal, tnfutureflag, tdFuturedate, tcPledgeCode, tnIncludeCreditor, tnUptoScripVal, tnIncludeCashmargin, tnIncludeExpPayout, tcDPCode, tcDpID, OptionName, tcNonSebiMTF, tnPoaProcess, tdPoadate);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        // Service route: the argument order must match the two-tier call exactly,
                        // because nothing here maps parameters by name.
                        mResult = tbase.GetPldgeUnPledgeDetails(tdTransdate, tdMarketdate, tdSpandate, tnfundsrequire, tnIncludemargin, tnClearbal, tnExcludeShort, tcTplus2Date, tnUptoLedBal, tnfutureflag, tdFuturedate, tcPledgeCode, tnIncludeCreditor, tnUptoScripVal, tnIncludeCashmargin, tnIncludeExpPayout, tcDPCode, tcDpID, OptionName, tcNonSebiMTF, tnPoaProcess, tdPoadate);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.GetPldgeUnPledgeDetailsCompleted != null))
                    {
                        // Only the report package comes back; none of the inputs are echoed.
                        this.GetPldgeUnPledgeDetailsCompleted(this, new GetPldgeUnPledgeDetailsCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }
        
        /// <remarks/>
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
        public void SaveDataAsync(System.DateTime tdTransdate, System.DateTime tdMarketdate, System.DateTime tdSpandate, double tnfundsrequire, int tnIncludemargin, int tnClearbal, int tnExcludeShort, System.DateTime tcTplus2Date, double tnUptoLedBal, double tnBrFund, double tnStockValue, int tnfutureflag, System.DateTime tdFuturedate, string tcPledgeCode, int tnIncludeCreditor, double tnUptoScripVal, int tnIncludeCashmargin, int tnIncludeExpPayout, string tcDPCode, string tcDpID, string OptionName, string tcNonSebiMTF, int tnPoaProcess, System.DateTime tdPoadate, object userState = null) {
            // Takes the same arguments as GetPldgeUnPledgeDetailsAsync plus tnBrFund and
            // tnStockValue, inserted right after tnUptoLedBal, giving twenty-four in all.
            new System.Threading.Tasks.Task(delegate() {
                Exception _Exception = null;
                // As with InsertNavDetailsAsync, the outcome is a string that stays null if the
                // call throws.
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Two-tier route: the two extra doubles sit between tnUptoLedBal and
                        // tnfutureflag in both calls. Moving either one shifts every later double
                        // argument without a compile error.
                        mResult = new BLL.bllBusinessIntel(this.CurrentUserObj).SaveData(tdTransdate, tdMarketdate, tdSpandate, tnfundsrequire, tnIncludemargin, tnClearbal, tnExcludeShort, tcTplus2Date, tnUptoLedBal, tnBrFund, tnStockValue, tnfutureflag, tdFuturedate, tcPledgeCode, tnIncludeCreditor, tnUptoScripVal, tnIncludeCashmargin, tnIncludeExpPayout, tcDPCode, tcDpID, OptionName, tcNonSebiMTF, tnPoaProcess, tdPoadate);
                    }
                    else
                    {
                        MISReportsServiceClient tbase = ServiceFactory.CreateMISReportsClient();
                        // Service route: same positional list as the two-tier call; the two must
                        // be edited together.
                        mResult = tbase.SaveData(tdTransdate, tdMarketdate, tdSpandate, tnfundsrequire, tnIncludemargin, tnClearbal, tnExcludeShort, tcTplus2Date, tnUptoLedBal, tnBrFund, tnStockValue, tnfutureflag, tdFuturedate, tcPledgeCode, tnIncludeCreditor, tnUptoScripVal, tnIncludeCashmargin, tnIncludeExpPayout, tcDPCode, tcDpID, OptionName, tcNonSebiMTF, tnPoaProcess, tdPoadate);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if ((this.SaveDataCompleted != null))
                    {
                        // The string result is delivered at index 0 on the UI thread, with
                        // userState returned unchanged.
                        this.SaveDataCompleted(this, new SaveDataCompletedEventArgs(new object[] {
                                                        mResult}, _Exception, false, userState));
                    }
                }));
            }).Start();
        }
    }
}
