/*
 * Asynchronous wrappers for the MIS report operations on this WCF client. Each ...Async method
 * queues its work on the thread pool. There it either calls the matching business-layer class in
 * this process, when the instance's TwoTier flag is set, or creates a new service client and calls
 * that client's synchronous operation. Any exception is caught and kept instead of being thrown.
 * The outcome is then posted to the WPF application's dispatcher, where the matching ...Completed
 * event, if it has subscribers, is raised with the result values, the error, a not-cancelled flag
 * and the caller's userState. A call does not wait for earlier ones, so several can run at once
 * and their events can arrive in any order.
 */
namespace FenraTo.MISReportProxy {
    using System;

    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {

        /// <summary>
        /// Starts the menu-operator-loaded report for the date range and software and source
        /// filters, then returns at once. The result reaches callers only through
        /// MenuOperatorLoadedCompleted. Unlike most methods in this file, userState has no default
        /// value and must be passed.
        /// </summary>
        public virtual void MenuOperatorLoadedAsync(System.DateTime dtFromDate, System.DateTime dtToDate, string cSoftwareType, string cFiredFrom, object userState) {
            // All of the work, including the choice of path, runs on a thread-pool thread, so a
            // slow report never blocks the calling UI thread.
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                // Captured so the completion lambda reads the event on this same instance and
                // passes it as the sender.
                MISReportsServiceClient owner = this;
                // Stays null on success. A non-null value in the event args is how a subscriber
                // tells a failure apart from an empty result.
                Exception error = null;
                Model.clsZipFile result = null;
                // Both paths sit inside the try, so a failure to create the client is reported
                // through the event like any other error.
                try {
                    // TwoTier selects where the work runs: true calls the business-layer class
                    // directly with CurrentUserObj, false goes through a service client. The flag
                    // is read on the worker thread when the work starts, not when the Async method
                    // is called.
                    if (owner.TwoTier) {
                        // The in-process method name differs from the service operation name, but
                        // both results are assigned to the same clsZipFile variable, so
                        // subscribers see one type whichever path ran.
                        result = new BLL.bllAuditDailyHit(CurrentUserObj).EntireMenuOperatorLoaded(dtFromDate, dtToDate, cSoftwareType, cFiredFrom);
                    }
                    else {
                        // A new client is created for every call instead of reusing this instance.
                        // This instance only schedules the work and raises the event, and the
                        // request itself goes through the new client.
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        // This is a blocking call, but it blocks only this pool thread until the
                        // service replies or throws.
                        result = client.MenuOperatorLoadedEvent(dtFromDate, dtToDate, cSoftwareType, cFiredFrom);
                    }
                }
                catch (Exception ex) {
                    // A failure from either path is stored here and delivered through the event
                    // instead of propagating, so it cannot escape on the pool thread. In that case
                    // result keeps its initial null.
                    error = ex;
                }
                // BeginInvoke posts the completion to the WPF dispatcher thread and does not wait
                // for it. Handlers therefore run on the UI thread and may update controls, and the
                // worker thread ends right after posting.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    // The subscriber check runs on the UI thread at completion time, so a handler
                    // added after the call started still receives the event, and with no
                    // subscribers the outcome is dropped. The array holds the results in the order
                    // the args class reads them. False marks the call as not cancelled, and
                    // userState is returned unchanged so a caller can match overlapping calls.
                    // Exceptions thrown by the handlers themselves are not caught here.
                    if ((owner.MenuOperatorLoadedCompleted != null)) owner.MenuOperatorLoadedCompleted(owner, new MenuOperatorLoadedEventCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }
        /// <summary>
        /// Same flow for daily-hit data. The whole parameter object is passed unchanged to
        /// whichever path runs, and userState defaults to null.
        /// </summary>
        public virtual void getDailyHitDataAsync(Model.modDailyHitParam DailyHitParam, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.bllAuditDailyHit(CurrentUserObj).DailyHit(DailyHitParam);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getDailyHitData(DailyHitParam);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    // Raises getDailyHitDataCompleted with its single clsZipFile result at index
                    // 0.
                    if ((owner.getDailyHitDataCompleted != null)) owner.getDailyHitDataCompleted(owner, new getDailyHitDataCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }
        /// <summary>
        /// Completion event for MenuOperatorLoadedAsync. Each call raises it at most once, on the
        /// dispatcher thread, whether the call succeeded or failed.
        /// </summary>
        public event System.EventHandler<MenuOperatorLoadedEventCompletedEventArgs> MenuOperatorLoadedCompleted;

        /// <summary>
        /// Loads the initial exchange-comparison data and takes no input besides userState.
        /// </summary>
        public virtual void getExchCompInitialDetailsAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        // Uses bllExchOurComparision, the same business class that
                        // getExchourCompareAsync below uses on its in-process path.
                        result = new BLL.bllExchOurComparision(CurrentUserObj).getExchOurCompareDetails();
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getExchCompInitialDetails();
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getExchCompInitialDetailsCompleted != null)) owner.getExchCompInitialDetailsCompleted(owner, new getExchCompInitialDetailsCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Runs the comparison with the caller's parameter object. Its result has the same
        /// clsZipFile type as the initial-details call above.
        /// </summary>
        public virtual void getExchourCompareAsync(Model.ExchOurComparisionParam ExchOurComparParam, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.bllExchOurComparision(CurrentUserObj).ExchCompareDetails(ExchOurComparParam);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getExchourCompare(ExchOurComparParam);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getExchourCompareCompleted != null)) owner.getExchourCompareCompleted(owner, new getExchourCompareCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// The thirteen filter arguments are forwarded in the same order to both paths, so any
        /// change to the parameter list must be made in both calls and in the service contract.
        /// </summary>
        public virtual void getActualProfitLossAsync(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        // Business class bllActualProLoss is also used by
                        // getDosActualProfitLossAsync below.
                        result = new BLL.bllActualProLoss(CurrentUserObj).getActualProfitLoss(tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, tcFirmfilter, tdMarketdate);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getActualProfitLoss(tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, tcFirmfilter, tdMarketdate);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getActualProfitLossCompleted != null)) owner.getActualProfitLossCompleted(owner, new getActualProfitLossCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Takes the same profit-and-loss filters plus the output settings tnFileType, tncopies,
        /// tcfilename, OptionType and tcReportOutput. It returns a second value, the output type,
        /// alongside the zip.
        /// </summary>
        public virtual void getDosActualProfitLossAsync(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                // Starts as an empty string because the in-process call takes it by ref, and C#
                // requires a ref argument to be assigned first. The service call assigns it
                // through out. The event carries it whether or not the call succeeded.
                string p_OutputType = string.Empty;
                try {
                    if (owner.TwoTier) {
                        // The output type is the last argument here, passed by ref.
                        result = new BLL.bllActualProLoss(CurrentUserObj).getDosActualProfitLoss(tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, tcFirmfilter, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput, tdMarketdate, ref p_OutputType);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        // Here the output type comes first and is passed out, while the in-process
                        // call has it last as ref. Keep this order difference in mind when editing
                        // either call.
                        result = client.getDosActualProfitLoss(out p_OutputType, tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, tcFirmfilter, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput, tdMarketdate);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    // Two results: index 0 is the zip, index 1 is the output type string.
                    if ((owner.getDosActualProfitLossCompleted != null)) owner.getDosActualProfitLossCompleted(owner, new getDosActualProfitLossCompletedEventArgs(new object[] {
                                result,
                                    p_OutputType}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Fetches audit account general details. It produces two zips: the main result and a
        /// second one returned through loUccDetails.
        /// </summary>
        public virtual void getAuditAcGeneralDtlsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, bool llCSVFile, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                // The second output stays null until the call assigns it. It is passed by ref in
                // process and out to the service, and it reaches the event as null if the call
                // fails before setting it.
                Model.clsZipFile loUccDetails = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.bllAuditAcGeneralDtls(CurrentUserObj).getAuditAcGeneralDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname, llCSVFile, ref loUccDetails);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getAuditAcGeneralDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname, llCSVFile, out loUccDetails);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    // The array order is result, then loUccDetails, matching the two outputs
                    // above.
                    if ((owner.getAuditAcGeneralDtlsCompleted != null)) owner.getAuditAcGeneralDtlsCompleted(owner, new getAuditAcGeneralDtlsCompletedEventArgs(new object[] {
                                result,
                                    loUccDetails}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Loads audit master details with no inputs. It uses the same business class as
        /// getAuditAcGeneralDtlsAsync.
        /// </summary>
        public virtual void getAuditMasterDtlsAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.bllAuditAcGeneralDtls(CurrentUserObj).getAuditMasterDtls();
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getAuditMasterDtls();
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getAuditMasterDtlsCompleted != null)) owner.getAuditMasterDtlsCompleted(owner, new getAuditMasterDtlsCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Runs the buy/sell report for a start and end date, a ledger date and the Option string.
        /// All are forwarded unchanged to either path.
        /// </summary>
        public virtual void getBuySellAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdLedgerdate, string Option, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.BLLSimplyBuySell(CurrentUserObj).getBuySell(tdStartdate, tdEnddate, tdLedgerdate, Option);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getBuySell(tdStartdate, tdEnddate, tdLedgerdate, Option);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getBuySellCompleted != null)) owner.getBuySellCompleted(owner, new getBuySellCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Loads net income details with no inputs. It shares BLLNetIncome with
        /// getBranchIncomeAsync below.
        /// </summary>
        public virtual void getNetIncomeDetailsAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.BLLNetIncome(CurrentUserObj).getNetIncomeDetails();
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getNetIncomeDetails();
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getNetIncomeDetailsCompleted != null)) owner.getNetIncomeDetailsCompleted(owner, new getNetIncomeDetailsCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// The ten arguments are forwarded in the same order to BLLNetIncome.getBranchIncome or to
        /// the service operation. Keep both argument lists in step.
        /// </summary>
        public virtual void getBranchIncomeAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.BLLNetIncome(CurrentUserObj).getBranchIncome(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getBranchIncome(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getBranchIncomeCompleted != null)) owner.getBranchIncomeCompleted(owner, new getBranchIncomeCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Reads audit branch data. SaveAuditBranchAsync below writes through the same
        /// BLLAuditBrMismatch class.
        /// </summary>
        public virtual void getAuditBranchAsync(object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.BLLAuditBrMismatch(CurrentUserObj).getAuditBranch();
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getAuditBranch();
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getAuditBranchCompleted != null)) owner.getAuditBranchCompleted(owner, new getAuditBranchCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Saves the data named by tcBrMisMatchFile and reports a bool instead of a zip.
        /// </summary>
        public virtual void SaveAuditBranchAsync(string tcBrMisMatchFile, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                // Defaults to false, so a failed call reaches subscribers as false with Error set.
                // Check Error to tell a failure apart from a save that returned false.
                bool result = false;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.BLLAuditBrMismatch(CurrentUserObj).SaveAuditBranch(tcBrMisMatchFile);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.SaveAuditBranch(tcBrMisMatchFile);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.SaveAuditBranchCompleted != null)) owner.SaveAuditBranchCompleted(owner, new SaveAuditBranchCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Runs the lien fund transfer report for a date range with the entire-date, option,
        /// missing-PAN and across-segment selectors.
        /// </summary>
        public virtual void getLienFundTrAsync(int lnEntireDate, System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, int MissingPan, int tnAcrosssegment, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        // The in-process method takes one more argument than the service
                        // operation, a string fixed to "" in fourth position. The service call has
                        // no such argument.
                        result = new BLL.BLLLienFund(CurrentUserObj).getLienFundTransfer(lnEntireDate, ldStartDate, ldEndDate, "", OptionName, MissingPan, tnAcrosssegment);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getLienFundTr(lnEntireDate, ldStartDate, ldEndDate, OptionName, MissingPan, tnAcrosssegment);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getLienFundTrCompleted != null)) owner.getLienFundTrCompleted(owner, new getLienFundTrCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Runs getPercOfExchTurn for the date range and OptionName through whichever path TwoTier
        /// selects.
        /// </summary>
        public virtual void getPercOfExchTurnAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.BLLPercOfExchTurn(CurrentUserObj).getPercOfExchTurn(ldStartDate, ldEndDate, OptionName);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getPercOfExchTurn(ldStartDate, ldEndDate, OptionName);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getPercOfExchTurnCompleted != null)) owner.getPercOfExchTurnCompleted(owner, new getPercOfExchTurnCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Calls getExchangeOfDate for a single transaction date. It shares BLLBulkDeal with the
        /// three bulk-deal methods below.
        /// </summary>
        public virtual void getExchangeOfDateAsync(System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.BLLBulkDeal(CurrentUserObj).getExchangeOfDate(tdTransactiondate);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getExchangeOfDate(tdTransactiondate);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getExchangeOfDateCompleted != null)) owner.getExchangeOfDateCompleted(owner, new getExchangeOfDateCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Fetches bulk deal details. lnBulkPerc is a double and is passed unchanged, together with
        /// the settlement filter and the two filter strings.
        /// </summary>
        public virtual void getBulkdealdetailsAsync(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.BLLBulkDeal(CurrentUserObj).getBulkdealdetails(lcCashSettleFilter, lnBulkPerc, lcMainString, lcSubstring);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getBulkdealdetails(lcCashSettleFilter, lnBulkPerc, lcMainString, lcSubstring);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getBulkdealdetailsCompleted != null)) owner.getBulkdealdetailsCompleted(owner, new getBulkdealdetailsCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Takes the same filters as getBulkdealdetailsAsync plus a transaction date, and returns a
        /// string result instead of a zip.
        /// </summary>
        public virtual void BulkExportAsync(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring, System.DateTime ldTranDate, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                // Null is what subscribers see when the export fails, with Error set.
                string result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.BLLBulkDeal(CurrentUserObj).BulkExport(lcCashSettleFilter, lnBulkPerc, lcMainString, lcSubstring, ldTranDate);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.BulkExport(lcCashSettleFilter, lnBulkPerc, lcMainString, lcSubstring, ldTranDate);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.BulkExportCompleted != null)) owner.BulkExportCompleted(owner, new BulkExportCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Sends FilePath to CreateBulkZip and returns the string it produces. With TwoTier true
        /// the path goes to code in this process, otherwise it is sent in the service request.
        /// </summary>
        public virtual void CreateBulkZipAsync(string FilePath, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                string result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.BLLBulkDeal(CurrentUserObj).CreateBulkZip(FilePath);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.CreateBulkZip(FilePath);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.CreateBulkZipCompleted != null)) owner.CreateBulkZipCompleted(owner, new CreateBulkZipCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }

        /// <summary>
        /// Runs getOurGainCalc for a date range and the lnReversal value. Like
        /// MenuOperatorLoadedAsync, userState has no default here.
        /// </summary>
        public virtual void getOurGainCalcAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, int lnReversal, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(_ => {
                MISReportsServiceClient owner = this;
                Exception error = null;
                Model.clsZipFile result = null;
                try {
                    if (owner.TwoTier) {
                        result = new BLL.BLLOurGainCalc(CurrentUserObj).getOurGainCalc(ldStartDate, ldEndDate, lnReversal);
                    }
                    else {
                        MISReportsServiceClient client = ServiceFactory.CreateMISReportsClient();
                        result = client.getOurGainCalc(ldStartDate, ldEndDate, lnReversal);
                    }
                }
                catch (Exception ex) {
                    error = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(((System.Action)(() => {
                    if ((owner.getOurGainCalcCompleted != null)) owner.getOurGainCalcCompleted(owner, new getOurGainCalcCompletedEventArgs(new object[] {
                                result}, error, false, userState));
                })));
            });
        }
        /// <summary>
        /// Completion event for getOurGainCalcAsync, raised on the dispatcher thread with the zip
        /// result or the captured error.
        /// </summary>
        public event System.EventHandler<getOurGainCalcCompletedEventArgs> getOurGainCalcCompleted;
    }
}
