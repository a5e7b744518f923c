/*
 * Runs a set of service operations off the calling thread and reports each outcome through a
 * matching Completed event raised on the WPF dispatcher. Every Async method follows the same path:
 * a thread-pool task either calls a business-layer class in process, built from CurrentUserObj,
 * when TwoTier is set, or gets a new Service1Client from ServiceFactory and makes the synchronous
 * remote call. Any exception is caught and packed into the event arguments along with the result
 * and any ref or out values; cancelled is always false and the caller's userState is passed
 * through. The methods return at once, so callers learn the outcome only from the event, and
 * concurrent calls finish in no fixed order; userState is how a handler tells them apart.
 */
namespace FenraTo.ServiceReference1 {
    using System;
    
    
    public partial class Service1Client : System.ServiceModel.ClientBase<FenraTo.ServiceReference1.Service1>, FenraTo.ServiceReference1.Service1 {
        

        /// <summary>
        /// Forwards every argument unchanged and in the same order to LD_AutoScheduler on either
        /// the business layer or the remote client, with no checks of its own. P_Error goes in as
        /// an input, but the event reports the value it holds after the call, not the value the
        /// caller passed.
        /// </summary>
        public void LD_AutoSchedulerAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmnumber, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientmasterfilter, int tnIgnoreExtra, string tcDatastring, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnAmount, string tcDbfalias, int tnEntiredate, int tnEntirebranch, string tcBranchcode, string tcSegment, System.DateTime tdTodaydate, int tnSebiturnover, int tnAdjustrefund, string cLDParam1, string cLDParam2, string tcRkDataString, System.DateTime tdAsOnDate, string tcExchange, bool tbTradeOnsameTerm, string tcLocalOutPutDirectory, string tcCalledFrom, string tcRkBranchCode, string tcComputerName, string tcQuerySelection, bool tbTurnOnStrkPrice, bool tbEntireExchange, string tcScripCode, string tcSegmentType, string tcExpiryDate, string tcStrikePrice, string tcOptionType, string tcUserid, string tcUserpass, string tcFinancialyear, string tcOptionName, string tcOperationType, string tcFilePath, int tnCommodity, string tcStockOutputFilename, string tcPositionfile, int tnProductcontrol, int tnEntirecompanies, System.DateTime tdPoadate, bool tlMarginacrosscompanies, bool tlPoastockacrosscompanies, int tnListboxitem, string tcSelectedFirmnumber, bool tlIgnoreprodr, string tcExportdatafor, int tnIgnoresales, int tnVarmargin, int tnDealermaster, int tnDealerFrontendcode, string tcVersioncontrol, int tnRegionsorting, int tnEntirestock, int tnTodelbenefit, int tnHaircut, int tnProductwise, int tnchkPoa, string tcExchOperation, string tcBooktype, string tcGroupcode, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, int tnBalancemargin, int tnProductgroup, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, string P_Error, object userState = null) {
            // StartNew queues the work and returns without waiting, and the returned Task is
            // discarded, so the Completed event is the only way the outcome reaches the caller.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Stays null if the call throws, so a handler then sees a null first result
                // alongside the exception.
                Model.clsZipFile mResult = null;
                Service1Client client;
                try {
                    // TwoTier selects in-process execution: a new bllService1 does the work
                    // directly with no remote hop, otherwise the request goes through a service
                    // client.
                    if (this.TwoTier) {
                        // P_Error is a parameter captured by the closure, so passing it by ref
                        // updates the captured variable, and the dispatcher callback below reads
                        // that updated value.
                        mResult = new BLL.bllService1(this.CurrentUserObj).LD_AutoScheduler(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcFirmnumber, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientmasterfilter, tnIgnoreExtra, tcDatastring, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnAmount, tcDbfalias, tnEntiredate, tnEntirebranch, tcBranchcode, tcSegment, tdTodaydate, tnSebiturnover, tnAdjustrefund, cLDParam1, cLDParam2, tcRkDataString, tdAsOnDate, tcExchange, tbTradeOnsameTerm, tcLocalOutPutDirectory, tcCalledFrom, tcRkBranchCode, tcComputerName, tcQuerySelection, tbTurnOnStrkPrice, tbEntireExchange, tcScripCode, tcSegmentType, tcExpiryDate, tcStrikePrice, tcOptionType, tcUserid, tcUserpass, tcFinancialyear, tcOptionName, tcOperationType, tcFilePath, tnCommodity, tcStockOutputFilename, tcPositionfile, tnProductcontrol, tnEntirecompanies, tdPoadate, tlMarginacrosscompanies, tlPoastockacrosscompanies, tnListboxitem, tcSelectedFirmnumber, tlIgnoreprodr, tcExportdatafor, tnIgnoresales, tnVarmargin, tnDealermaster, tnDealerFrontendcode, tcVersioncontrol, tnRegionsorting, tnEntirestock, tnTodelbenefit, tnHaircut, tnProductwise, tnchkPoa, tcExchOperation, tcBooktype, tcGroupcode, tnlosspercentage, tnProfitpercentage, tnExcludevb, tdCashpayindate, tdFopayindate, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tnBalancemargin, tnProductgroup, tdSpandate, tnIgnorePoabenefitflag, ref P_Error);
                    }
                    else {
                        // A new client is obtained from ServiceFactory on every call, so each
                        // remote request uses its own client instance rather than this one.
                        client = ServiceFactory.CreateService1Client();
                        mResult = client.LD_AutoScheduler(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcFirmnumber, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientmasterfilter, tnIgnoreExtra, tcDatastring, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnAmount, tcDbfalias, tnEntiredate, tnEntirebranch, tcBranchcode, tcSegment, tdTodaydate, tnSebiturnover, tnAdjustrefund, cLDParam1, cLDParam2, tcRkDataString, tdAsOnDate, tcExchange, tbTradeOnsameTerm, tcLocalOutPutDirectory, tcCalledFrom, tcRkBranchCode, tcComputerName, tcQuerySelection, tbTurnOnStrkPrice, tbEntireExchange, tcScripCode, tcSegmentType, tcExpiryDate, tcStrikePrice, tcOptionType, tcUserid, tcUserpass, tcFinancialyear, tcOptionName, tcOperationType, tcFilePath, tnCommodity, tcStockOutputFilename, tcPositionfile, tnProductcontrol, tnEntirecompanies, tdPoadate, tlMarginacrosscompanies, tlPoastockacrosscompanies, tnListboxitem, tcSelectedFirmnumber, tlIgnoreprodr, tcExportdatafor, tnIgnoresales, tnVarmargin, tnDealermaster, tnDealerFrontendcode, tcVersioncontrol, tnRegionsorting, tnEntirestock, tnTodelbenefit, tnHaircut, tnProductwise, tnchkPoa, tcExchOperation, tcBooktype, tcGroupcode, tnlosspercentage, tnProfitpercentage, tnExcludevb, tdCashpayindate, tdFopayindate, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tnBalancemargin, tnProductgroup, tdSpandate, tnIgnorePoabenefitflag, ref P_Error);
                    }
                }
                catch (System.Exception e) {
                    // Held rather than rethrown so it can reach the UI thread inside the event
                    // arguments. If the callee had already set P_Error before throwing, that value
                    // is reported; otherwise the caller's input is.
                    _Exception = e;
                }
                // BeginInvoke queues the callback on the application's UI dispatcher without
                // waiting, so handlers run on the UI thread and may touch controls; this requires
                // System.Windows.Application.Current to be set.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event field is read when the callback runs, not when the call began, so
                    // a handler added in between still receives the result. With no subscribers,
                    // the outcome, including any exception, is dropped.
                    if (this.LD_AutoSchedulerCompleted != null) {
                        // Packs the result at index 0 and the post-call P_Error at index 1;
                        // cancelled is always false because nothing here can cancel the work.
                        this.LD_AutoSchedulerCompleted.Invoke(this, new LD_AutoSchedulerCompletedEventArgs(new object[] {
                                    mResult,
                                    P_Error}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same dispatch pattern with no ref parameter, so the event carries only the returned
        /// date.
        /// </summary>
        public void GetCorrectDateAsync(System.DateTime p_tdTransactiondate, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // If the call fails, the event reports default(DateTime), which is
                // DateTime.MinValue, so handlers should check the exception before trusting the
                // date.
                System.DateTime mResult = default(System.DateTime);
                Service1Client client;
                try {
                    if (this.TwoTier) {
                        // A new bllService1 is constructed for every request, both here and in
                        // each of the other methods.
                        mResult = new BLL.bllService1(this.CurrentUserObj).GetCorrectDate(p_tdTransactiondate, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear);
                    }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        mResult = client.GetCorrectDate(p_tdTransactiondate, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Marshals the outcome back to the UI thread exactly as LD_AutoSchedulerAsync
                // does.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCorrectDateCompleted != null) {
                        this.GetCorrectDateCompleted.Invoke(this, new GetCorrectDateCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// p_Str is sent as given. The returned string and the p_Error value left by the callee are
        /// reported together, in that order.
        /// </summary>
        public void LD_DebtCrdtSaveAsync(string p_Str, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Remains null unless the save call returns normally.
                string mResult = null;
                Service1Client client;
                try {
                    if (this.TwoTier) {
                        // The ref p_Error writes into the captured parameter, which is what the
                        // event later reports at index 1.
                        mResult = new BLL.bllService1(this.CurrentUserObj).LD_DebtCrdtSave(p_Str, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, ref p_Error);
                    }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        mResult = client.LD_DebtCrdtSave(p_Str, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, ref p_Error);
                    }
                }
                catch (System.Exception e) {
                    // A failure in either branch ends up here, so local and remote errors reach
                    // handlers the same way.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.LD_DebtCrdtSaveCompleted != null) {
                        this.LD_DebtCrdtSaveCompleted.Invoke(this, new LD_DebtCrdtSaveCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Passes every argument, including p_UserName and p_Password, straight through to
        /// getSettlementmaster. Delivers a clsZipFile result plus p_Error through
        /// getSettlementmasterCompleted.
        /// </summary>
        public void getSettlementmasterAsync(int tnDatasessionid, int tnAngleselection, string tcDatacriteria, string p_UserName, string p_Password, string tcDatastring, string tcFirmnumber, string tcFinancialyear, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Null is what the event carries if the call throws.
                Model.clsZipFile mResult = null;
                Service1Client client;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllService1(this.CurrentUserObj).getSettlementmaster(tnDatasessionid, tnAngleselection, tcDatacriteria, p_UserName, p_Password, tcDatastring, tcFirmnumber, tcFinancialyear, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, ref p_Error);
                    }
                    else {
                        // Remote path: the generated client returns the clsZipFile and writes
                        // p_Error back through ref.
                        client = ServiceFactory.CreateService1Client();
                        mResult = client.getSettlementmaster(tnDatasessionid, tnAngleselection, tcDatacriteria, p_UserName, p_Password, tcDatastring, tcFirmnumber, tcFinancialyear, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, ref p_Error);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Same marshalling as above: the event is raised on the UI thread only if a
                // handler is attached when the callback runs.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSettlementmasterCompleted != null) {
                        this.getSettlementmasterCompleted.Invoke(this, new getSettlementmasterCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same shape as getSettlementmasterAsync with fewer filters. Returns a clsZipFile result
        /// and the post-call p_Error through getsetupparametersCompleted.
        /// </summary>
        public void getsetupparametersAsync(int tnDatasessionid, int tnAngleselection, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Service1Client client;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllService1(this.CurrentUserObj).getsetupparameters(tnDatasessionid, tnAngleselection, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, ref p_Error);
                    }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        mResult = client.getsetupparameters(tnDatasessionid, tnAngleselection, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, ref p_Error);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // The result goes at index 0 and p_Error at index 1, matching the other methods
                // that return a clsZipFile.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getsetupparametersCompleted != null) {
                        this.getsetupparametersCompleted.Invoke(this, new getsetupparametersCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Takes parallel lists holding one job per index across all of them. The count of
        /// tcJobName sets how many jobs run in process, so every other list needs at least that
        /// many entries.
        /// </summary>
        public void LD_SetJob_CollAsync(System.Collections.Generic.List<string> tcJobName, System.Collections.Generic.List<string> tcJobUrl, System.Collections.Generic.List<string> tcStartDate, System.Collections.Generic.List<string> tcHour, System.Collections.Generic.List<string> tcMinuts, System.Collections.Generic.List<string> tcUserid, System.Collections.Generic.List<string> tcUserpass, System.Collections.Generic.List<string> tcDatastring, System.Collections.Generic.List<string> Freq, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // In the in-process branch this is assigned before the loop, so a failure part way
                // through still reports the entries already added, together with the exception.
                System.Collections.Generic.List<string> _Result = null;
                Service1Client client;
                try {
                    if (this.TwoTier) {
                        _Result = new System.Collections.Generic.List<string>();
                        // Example: with three job names but only two hour entries, jobs 0 and 1
                        // are set up and added, then tcHour[2] throws ArgumentOutOfRangeException,
                        // which is caught and sent with a two-item list. An empty tcJobName yields
                        // an empty list and makes no calls.
                        for (int i = 0; (i < tcJobName.Count); i = (i + 1)) {
                            // Each job is a separate single-job LD_SetJob call on a fresh
                            // bllService1, and nothing here rolls back jobs already set up if a
                            // later one fails.
                            string jobResult = new BLL.bllService1(this.CurrentUserObj).LD_SetJob(tcJobName[i], tcJobUrl[i], tcStartDate[i], tcHour[i], tcMinuts[i], tcUserid[i], tcUserpass[i], tcDatastring[i], Freq[i]);
                            _Result.Add(jobResult);
                        }
                    }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        // Remotely, all the lists go in one LD_SetJob_Coll request and the
                        // returned list is used as is; the per-index loop runs only in process.
                        _Result = client.LD_SetJob_Coll(tcJobName, tcJobUrl, tcStartDate, tcHour, tcMinuts, tcUserid, tcUserpass, tcDatastring, Freq);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.LD_SetJob_CollCompleted != null) {
                        // Only the list of per-job results is reported, at index 0.
                        this.LD_SetJob_CollCompleted.Invoke(this, new LD_SetJob_CollCompletedEventArgs(new object[] {
                                    _Result}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Single-job counterpart of LD_SetJob_CollAsync: takes one set of strings and reports one
        /// string result.
        /// </summary>
        public void LD_SetJobAsync(string tcJobName, string tcJobUrl, string tcStartDate, string tcHour, string tcMinuts, string tcUserid, string tcUserpass, string tcDatastring, string Freq, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                Service1Client client;
                try {
                    if (this.TwoTier) {
                        // The same LD_SetJob call that the collection variant repeats once per
                        // index.
                        mResult = new BLL.bllService1(this.CurrentUserObj).LD_SetJob(tcJobName, tcJobUrl, tcStartDate, tcHour, tcMinuts, tcUserid, tcUserpass, tcDatastring, Freq);
                    }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        mResult = client.LD_SetJob(tcJobName, tcJobUrl, tcStartDate, tcHour, tcMinuts, tcUserid, tcUserpass, tcDatastring, Freq);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.LD_SetJobCompleted != null) {
                        this.LD_SetJobCompleted.Invoke(this, new LD_SetJobCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Two strings come back: the method's result and FOPayindate. Both start as string.Empty,
        /// so a failed call reports empty strings unless the callee had already assigned them.
        /// </summary>
        public void GetDateAsync(System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = string.Empty;
                string FOPayindate = string.Empty;
                Service1Client client;
                try {
                    if (this.TwoTier) {
                        // In process, the work goes to bllPaymentDeterminationReport rather than
                        // bllService1, and both values come back through ref parameters instead of
                        // a return value.
                        new BLL.bllPaymentDeterminationReport(this.CurrentUserObj).GetDate(tdTransactiondate, ref mResult, ref FOPayindate);
                    }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        // The remote contract returns the first value and fills FOPayindate
                        // through an out parameter, which comes before the date argument.
                        mResult = client.GetDate(out FOPayindate, tdTransactiondate);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDateCompleted != null) {
                        // Reports mResult at index 0 and FOPayindate at index 1, in the same order
                        // for both branches.
                        this.GetDateCompleted.Invoke(this, new GetDateCompletedEventArgs(new object[] {
                                    mResult,
                                    FOPayindate}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
