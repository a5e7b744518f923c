/*
 * Wraps MISReportsService operations as fire-and-forget methods that report back through a
 * matching Completed event on the WPF application dispatcher. The methods up to
 * getDormantSuspensionDetailAsync run the call on a task started with Task.Factory.StartNew, each
 * time through a fresh client from ServiceFactory.CreateMISReportsClient rather than this
 * instance's own channel. From getSettlementDetailsAsync on, the work itself is queued on the
 * dispatcher, and the TwoTier flag picks between an in-process BLL object built with
 * CurrentUserObj and the service proxy. In both patterns a thrown exception is caught and handed
 * to the event instead of propagating, and a handler must be attached by the time the result is
 * dispatched or the result is dropped.
 */
using System;
using System.Windows;

namespace FenraTo.MISReportProxy {
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MISReportProxy.MISReportsService>, FenraTo.MISReportProxy.MISReportsService {

        /// <summary>
        /// Starts the firm turnover call in the background and returns at once; the report and the
        /// XML file name arrive later through getFirmTurnplusbrokCompleted, never as a return
        /// value.
        /// </summary>
        public void getFirmTurnplusbrokAsync(int tnAngleselection, int tnEntireExchange, string tcExchangeCode, int tnEntireBookType, string tcBookTypeCode, int tnStartSettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcFirmFilter, int tnEntireproduct, string tcProductfilter, int tnTurnonStrike, string tcOptionType, object userState = null) {
            // The delegate captures every parameter, so the values used are those passed in, and
            // the call runs off the caller's thread.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The out value is declared before the try so it still exists, as null, when the
                // call throws and the event has to be raised anyway.
                string tcXMLFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Stays null on success; a non-null value here is the only failure signal handlers
                // receive.
                System.Exception _Exception = null;
                try {
                    // Each call builds a new client, so no channel state carries over between
                    // calls or between these methods.
                    mResult = ServiceFactory.CreateMISReportsClient().getFirmTurnplusbrok(out tcXMLFileName, tnAngleselection, tnEntireExchange, tcExchangeCode, tnEntireBookType, tcBookTypeCode, tnStartSettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tcFirmFilter, tnEntireproduct, tcProductfilter, tnTurnonStrike, tcOptionType);
                }
                catch (System.Exception e) {
                    // Any exception, including failures creating the client, is stored rather than
                    // rethrown, so the task itself completes normally and nothing surfaces on the
                    // thread pool.
                    _Exception = e;
                }
                // Raising the event through the dispatcher runs handlers on the UI thread, so they
                // may touch WPF controls directly; BeginInvoke queues it and does not wait.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscriber check happens only when the queued action runs, so a handler
                    // removed in the meantime simply gets nothing.
                    if (this.getFirmTurnplusbrokCompleted != null) {
                        // Results go in as an object array in a fixed order, the return value
                        // first and the out file name second; handlers read them back by that
                        // position, so reordering here changes what they see.
                        this.getFirmTurnplusbrokCompleted(this, new getFirmTurnplusbrokCompletedEventArgs(new object[] {
                                mResult, tcXMLFileName}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Follows the same background-then-dispatcher pattern, passing vFileName through unchanged
        /// and delivering the returned list, or null with the exception, through
        /// GetChartDataCompleted.
        /// </summary>
        public void GetChartDataAsync(string vFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<Model.getFirmTurnplusbrok> mResult = default(System.Collections.Generic.List<Model.getFirmTurnplusbrok>);
                System.Exception _Exception = null;
                try {
                    // A null list on success is passed on as it is; nothing here tells an empty or
                    // null result apart from a failure except _Exception.
                    mResult = ServiceFactory.CreateMISReportsClient().GetChartData(vFileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetChartDataCompleted != null) {
                        this.GetChartDataCompleted(this, new GetChartDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes no service arguments; only userState travels through to the event so a caller can
        /// tell overlapping requests apart.
        /// </summary>
        public void getBrOprProfileBasicDtlsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().getBrOprProfileBasicDtls();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBrOprProfileBasicDtlsCompleted != null) {
                        this.getBrOprProfileBasicDtlsCompleted(this, new getBrOprProfileBasicDtlsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Delivers two values: the profile result first and the RoleButton list second, both null
        /// when the call throws.
        /// </summary>
        public void getBranchOptProfileAsync(string tcOperator, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Filled only through the out parameter of getBranchOptProfile; if the call fails
                // before returning, the event carries null in the second slot.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().getBranchOptProfile(out RoleButton, tcOperator);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBranchOptProfileCompleted != null) {
                        this.getBranchOptProfileCompleted(this, new getBranchOptProfileCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// vBranchOperatorProfileParam is captured by reference, so changes the caller makes to
        /// that object before the task runs are what get sent.
        /// </summary>
        public void BranchOptProfileUpdateAsync(Model.BranchOperatorProfileParam vBranchOperatorProfileParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // The string reply is handed to BranchOptProfileUpdateCompleted unchanged.
                    mResult = ServiceFactory.CreateMISReportsClient().BranchOptProfileUpdate(vBranchOperatorProfileParam);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.BranchOptProfileUpdateCompleted != null) {
                        this.BranchOptProfileUpdateCompleted(this, new BranchOptProfileUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// The dates and option type are captured by value when the delegate is created; the report
        /// comes back through getITTurnoverReportCompleted.
        /// </summary>
        public void getITTurnoverReportAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().getITTurnoverReport(tdStartdate, tdEnddate, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getITTurnoverReportCompleted != null) {
                        this.getITTurnoverReportCompleted(this, new getITTurnoverReportCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Like the XML name in getFirmTurnplusbrokAsync, the service's out value p_OutputType
        /// rides in the second array slot behind the report.
        /// </summary>
        public void DosITTurnoverAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tnCopies, string tcFilename, string tcOptionType, string tcReportOutput, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Declared outside the try so that a failed call still yields a two-element array,
                // with null in both slots.
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().DosITTurnover(out p_OutputType, tdStartdate, tdEnddate, tnFileType, tnCopies, tcFilename, tcOptionType, tcReportOutput);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.DosITTurnoverCompleted != null) {
                        // Order matters here too: index 0 is the report, index 1 the output type.
                        this.DosITTurnoverCompleted(this, new DosITTurnoverCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Both dates are passed straight through; no check on their order is made on this side.
        /// </summary>
        public void getChangePymtReqStatusAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().getChangePymtReqStatus(tdStartdate, tdEnddate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getChangePymtReqStatusCompleted != null) {
                        this.getChangePymtReqStatusCompleted(this, new getChangePymtReqStatusCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// p_Error goes to the service as a ref value, and whatever the service leaves in it is
        /// returned as the event's second result alongside the reply string.
        /// </summary>
        public void SaveChangePymtReqStatusAsync(string p_Str, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The copy gives the call a local it can overwrite by ref; the caller's own
                // p_Error variable is never changed, so the updated text is reachable only through
                // the event.
                string p_Error_ = p_Error;
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // If this throws, p_Error_ still holds the caller's original text, which is
                    // what the event then reports in slot 1.
                    mResult = ServiceFactory.CreateMISReportsClient().SaveChangePymtReqStatus(p_Str, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveChangePymtReqStatusCompleted != null) {
                        // Slot 0 is the service reply and slot 1 the possibly rewritten error
                        // text.
                        this.SaveChangePymtReqStatusCompleted(this, new SaveChangePymtReqStatusCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Both flags are forwarded as given; the result arrives through
        /// getClientriskDataCompleted.
        /// </summary>
        public void getClientriskDataAsync(bool RecAddClient, int tnIgnoreswprovider, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().getClientriskData(RecAddClient, tnIgnoreswprovider);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientriskDataCompleted != null) {
                        this.getClientriskDataCompleted(this, new getClientriskDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// tcStatus and fileName are forwarded unchanged in that order; swapping the two strings
        /// would still compile.
        /// </summary>
        public void GetRMClientDetailsAsync(string tcStatus, string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().GetRMClientDetails(tcStatus, fileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetRMClientDetailsCompleted != null) {
                        this.GetRMClientDetailsCompleted(this, new GetRMClientDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// DormantSuspansionParam is shared with the caller by reference until the background call
        /// reads it.
        /// </summary>
        public void getDormantSuspensionDetailAsync(Model.DormantSuspensionDetail DormantSuspansionParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The whole parameter object is passed as one argument, so adding fields to it
                    // does not change this call.
                    mResult = ServiceFactory.CreateMISReportsClient().getDormantSuspensionDetail(DormantSuspansionParam);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDormantSuspensionDetailCompleted != null) {
                        this.getDormantSuspensionDetailCompleted(this, new getDormantSuspensionDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Unlike the methods above, no task is started: the work is posted to the dispatcher, so
        /// the BLL or service call runs on the UI thread when that item is processed.
        /// </summary>
        public void getSettlementDetailsAsync(string tcDateCategory, DateTime tdTransactionDate, string tcSegment, object userState = null)
        {
            // BeginInvoke returns immediately, so the caller still continues before any result
            // exists, even though the work later runs on the dispatcher thread.
            Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {

                    // TwoTier selects the in-process path: a BLLSettlementDetails object built
                    // with CurrentUserObj does the work and no service client is created.
                    if (TwoTier)
                        mResult = new BLL.BLLSettlementDetails(CurrentUserObj).getSettlementDetails(tcDateCategory, tdTransactionDate, tcSegment);
                    else
                    {

                        // Only the service path creates a client, and it is created fresh for this
                        // one call.
                        var proxy = ServiceFactory.CreateMISReportsClient();
                        {
                            mResult = proxy.getSettlementDetails(tcDateCategory, tdTransactionDate, tcSegment);
                        }
                    }
                }
                catch (Exception ex) { _Exception = ex; }
                // A second BeginInvoke posts the event as its own dispatcher item, so handlers run
                // after the current item finishes rather than inside it.
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    // As in the task-based methods, a missing handler means the result and any
                    // exception are discarded.
                    if (this.getSettlementDetailsCompleted != null)
                      this.getSettlementDetailsCompleted(this, new getSettlementDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));

                }));
            }));
        }

        /// <summary>
        /// userState has no default here, unlike the other methods, so every caller must pass it
        /// explicitly.
        /// </summary>
        public void getSebiReportSaveAsync(DateTime TransDate, DateTime PayinDate, string ModeofSettle, int TotalClient, string lcFileName, DateTime tdVoucherDate, string BatchNo, object userState)
        {
            Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {

                    // On the two-tier path the save goes through BLLClientLedger, not a
                    // report-specific class, with the same argument order as the service call
                    // below.
                    if (TwoTier)
                        mResult = new BLL.BLLClientLedger(CurrentUserObj).SebiReportSave(TransDate, PayinDate, ModeofSettle, TotalClient, lcFileName, tdVoucherDate, BatchNo);
                    else
                    {

                        var proxy = ServiceFactory.CreateMISReportsClient();
                        {
                            mResult = proxy.SebiReportSave(TransDate, PayinDate, ModeofSettle, TotalClient, lcFileName, tdVoucherDate, BatchNo);
                        }
                    }
                }
                catch (Exception ex) { _Exception = ex; }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if (this.SebiReportSaveCompleted != null)
                        this.SebiReportSaveCompleted(this, new SebiReportSaveCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));

                }));
            }));
        }

        /// <summary>
        /// Carries no inputs besides userState; the two-tier branch builds a BLLClientLedger with
        /// CurrentUserObj to produce the same result type as the service.
        /// </summary>
        public void getClientLedgerAndStockClearanceDetailsAsync(object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {

                    // Constructing the BLL object sits inside the try, so a failure in its
                    // constructor also reaches the handler as _Exception.
                    if (TwoTier)
                        mResult = new BLL.BLLClientLedger(CurrentUserObj).getClientLedgerAndStockClearanceDetails();
                    else
                    {

                        var proxy = ServiceFactory.CreateMISReportsClient();
                        {
                            mResult = proxy.getClientLedgerAndStockClearanceDetails();
                        }
                    }
                }
                catch (Exception ex) { _Exception = ex; }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if (this.getClientLedgerAndStockClearanceDetailsCompleted != null)
                        this.getClientLedgerAndStockClearanceDetailsCompleted(this, new getClientLedgerAndStockClearanceDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));

                }));
            }));
        }

        /// <summary>
        /// Forwards a long positional argument list to one of two targets; both calls below must
        /// keep exactly this order, because neighbouring parameters of the same type, such as
        /// tdMarketdate, tdPoadate and tdMaxdate, can be swapped without a compile error.
        /// </summary>
        public void fundsecflushoutAsync(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, DateTime tdMarketdate, DateTime tdPoadate, DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, DateTime tdIntstartdate, DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, int tnClearstocks, int Collateraladd, double tnStocktimes, int tnEntirebank, string tcBankcode, short tnIgnorespanmaster, short tnIgnoreInstitution, int tnIngoreInactiveClient, short tnConsideralldone, int tnProcessall, int tnIncludeTurnover, DateTime tdIlliquiddate, int tnIgnoresebimtfclient, int tnTotaldays, int tnIgnoreProaccounts, int tnIgnoreSebimtfproduct, int tnPledgeignore, DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnIgnoreAdhoc, double tnMaximumretentionamount, int tnIgnorecusaaccount, int tnZeroAccount, DateTime tdSettlementdate, int tnOnlycreditaccount, double tnAdditionalpercentage, DateTime tdPayindate, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {

                    // Two-tier path: the flush-out runs in-process through BLLClientLedger with
                    // the same arguments as the service call.
                    if (TwoTier)
                        mResult = new BLL.BLLClientLedger(CurrentUserObj).fundsecflushout(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tnClearstocks, Collateraladd, tnStocktimes, tnEntirebank, tcBankcode, tnIgnorespanmaster, tnIgnoreInstitution, tnIngoreInactiveClient, tnConsideralldone, tnProcessall, tnIncludeTurnover, tdIlliquiddate, tnIgnoresebimtfclient, tnTotaldays, tnIgnoreProaccounts, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnIgnoreAdhoc, tnMaximumretentionamount, tnIgnorecusaaccount, tnZeroAccount, tdSettlementdate, tnOnlycreditaccount, tnAdditionalpercentage, tdPayindate);
                    else
                    {

                        var proxy = ServiceFactory.CreateMISReportsClient();
                        {
                            // Must mirror the BLL call above argument for argument so both tiers
                            // compute the same result from the same inputs.
                            mResult = proxy.fundsecflushout(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tnClearstocks, Collateraladd, tnStocktimes, tnEntirebank, tcBankcode, tnIgnorespanmaster, tnIgnoreInstitution, tnIngoreInactiveClient, tnConsideralldone, tnProcessall, tnIncludeTurnover, tdIlliquiddate, tnIgnoresebimtfclient, tnTotaldays, tnIgnoreProaccounts, tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket, tnIgnoreAdhoc, tnMaximumretentionamount, tnIgnorecusaaccount, tnZeroAccount, tdSettlementdate, tnOnlycreditaccount, tnAdditionalpercentage, tdPayindate);
                        }
                    }
                }
                catch (Exception ex) { _Exception = ex; }
                // Whichever path ran, the outcome is reported the same way: the zip result in slot
                // 0, or null with the caught exception.
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    if (this.fundsecflushoutCompleted != null)
                        this.fundsecflushoutCompleted(this, new fundsecflushoutCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));

                }));
            }));
        }

        /// <summary>
        /// Shares its leading parameters with fundsecflushoutAsync but diverges after
        /// tnIgnoreHaircut, and here tnIgnorespanmaster is an int rather than a short, so argument
        /// lists cannot be copied between the two methods.
        /// </summary>
        public void fundsecannexureAsync(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, DateTime tdMarketdate, DateTime tdPoadate, DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, DateTime tdIntstartdate, DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, short tnConsideralldone, DateTime tdPayindate, int tnApplyhaircuttorelstock, int tnBatchnumber, DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnIgnoreAdhoc, DateTime tdSettlementdate, int tnIgnorespanmaster, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {

                    // Two-tier path through BLLClientLedger, taking the same ordered argument list
                    // as the service operation.
                    if (TwoTier)
                        mResult = new BLL.BLLClientLedger(CurrentUserObj).fundsecannexure(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tnConsideralldone, tdPayindate, tnApplyhaircuttorelstock, tnBatchnumber, tdIlliquiddate, tnIgnoreSebimtfproduct, tnIgnoreAdhoc, tdSettlementdate, tnIgnorespanmaster);
                    else
                    {

                        var proxy = ServiceFactory.CreateMISReportsClient();
                        {
                            // Any change to the parameter list has to be made in the signature, in
                            // this call and in the BLL call together.
                            mResult = proxy.fundsecannexure(tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tcLedgerFilter, tdTodaydate, tnAngleselection, tcClientFilter, tcCollateralFilter, tcDbfalias, tnScripvarmargin, tnClearbalance, tnEntireexchange, tdMarketdate, tdPoadate, tdMaxdate, tnIgnoreIlliquid, tnCloseout, tnAdditionalmargin, tcDatacriteria, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnIncludemargin, tnExcludefo, tnSetoff, tcExchangecode, interestAbove, tnIgnoreHaircut, tnConsideralldone, tdPayindate, tnApplyhaircuttorelstock, tnBatchnumber, tdIlliquiddate, tnIgnoreSebimtfproduct, tnIgnoreAdhoc, tdSettlementdate, tnIgnorespanmaster);
                        }
                    }
                }
                catch (Exception ex) { _Exception = ex; }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate()
                {
                    // Reported on the dispatcher like every other method here, with userState
                    // passed back unchanged for correlation.
                    if (this.fundsecannexureCompleted != null)
                        this.fundsecannexureCompleted(this, new fundsecannexureCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));

                }));
            }));
        }
    }
}
