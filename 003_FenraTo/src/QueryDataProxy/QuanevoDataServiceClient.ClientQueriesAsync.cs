/*
 * Runs each QuanevoDataService operation on a background task and reports the outcome through that
 * operation's own Completed event. Every ...Async method queues a delegate with
 * Task.Factory.StartNew and returns at once. The delegate calls the matching method on the
 * ClientBase Channel with the arguments in the order received, then raises the event with a null
 * error on success or the caught exception on failure. Every event-args constructor here gets null
 * first, false third and the caller's userState last, so handlers learn whether a call failed but
 * receive no result object. Besides the channel and the events, the only instance state touched is
 * the RoleButton field, which getBranchDetailsAsync and getExchBookDetailsAsync both fill through
 * an out argument.
 */
namespace FenraTo.QueryDataProxy {
    using System;

    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        /// <summary>
        /// Forwards eight inputs to the channel and receives two file names through out variables
        /// declared inside the delegate. Those strings go out of scope when the delegate ends, so
        /// they reach neither the caller nor getAutobooktypetransferCompleted.
        /// </summary>
        public void getAutobooktypetransferAsync(int tnAngleSelection, string tcMainDematsettlementfilter, string tcCashsettlementfilter, string tcNodelsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcExCashSettlementfilter, System.DateTime tdTransactionDate, object userState = null) {
            // StartNew queues the delegate and this method returns before the service is
            // contacted. The Task it creates is not kept, so a caller cannot await it and learns
            // the outcome only from the event, raised on the worker thread rather than the
            // caller's.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getAutobooktypetransfer(out string tcFileName1, out string tcFileName2, tnAngleSelection, tcMainDematsettlementfilter, tcCashsettlementfilter, tcNodelsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcExCashSettlementfilter, tdTransactionDate);
                    // With no handler attached, the outcome of the call, success or failure, is
                    // not reported anywhere.
                    if ((this.getAutobooktypetransferCompleted != null)) {
                        // This raise sits inside the try. If a handler throws here, the catch
                        // below raises the same event a second time, carrying that handler's
                        // exception.
                        this.getAutobooktypetransferCompleted(this, new getAutobooktypetransferCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    // Every exception type is caught, so a failing channel call does not escape
                    // the task. It becomes the error of a second kind of event args instead.
                    if ((this.getAutobooktypetransferCompleted != null)) {
                        // The exception goes in the second slot, and the first stays null as on
                        // the success path. Handlers tell failure from success only by whether
                        // that exception is set.
                        this.getAutobooktypetransferCompleted(this, new getAutobooktypetransferCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Passes two file names and three dates through unchanged, in the order of its own
        /// parameters. The delegate captures the parameters, and this method never reassigns them,
        /// so the task sends exactly the values passed in.
        /// </summary>
        public void SaveAutobooktypetransferAsync(string tcDelFilename, string tcToBeDelFilename, System.DateTime tdExecutionDate, System.DateTime tdDoExecutionDate, System.DateTime tdTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // There are no out or ref arguments here. The channel call's effect on the
                    // service is the whole work of the task.
                    this.Channel.SaveAutobooktypetransfer(tcDelFilename, tcToBeDelFilename, tdExecutionDate, tdDoExecutionDate, tdTransactionDate);
                    if ((this.SaveAutobooktypetransferCompleted != null)) {
                        // userState is the caller's object, handed back unchanged. Overlapping
                        // saves all raise this one event, so a shared handler needs distinct
                        // userState values to match each completion to the call that started it.
                        this.SaveAutobooktypetransferCompleted(this, new SaveAutobooktypetransferCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.SaveAutobooktypetransferCompleted != null)) {
                        this.SaveAutobooktypetransferCompleted(this, new SaveAutobooktypetransferCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Takes four List&lt;string&gt; filters by reference. A caller that edits a list after
        /// this returns, but before the task reaches the channel call, changes what the channel is
        /// given. Leave the lists alone until getExchObligationDataCompleted fires.
        /// </summary>
        public void getExchObligationDataAsync(System.Collections.Generic.List<string> loExchange, System.Collections.Generic.List<string> loSegmentPermitted, System.Collections.Generic.List<string> loExchangeOperation, System.DateTime tdStartDate, System.DateTime tdEndDate, int lnIncludeCustodian, System.Collections.Generic.List<string> WapOperation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // lnIncludeCustodian travels as an int, not a bool, and WapOperation goes last
                    // even though it is another list. The channel parameters are positional, so
                    // the order here must match the contract.
                    this.Channel.getExchObligationData(loExchange, loSegmentPermitted, loExchangeOperation, tdStartDate, tdEndDate, lnIncludeCustodian, WapOperation);
                    if ((this.getExchObligationDataCompleted != null)) {
                        this.getExchObligationDataCompleted(this, new getExchObligationDataCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getExchObligationDataCompleted != null)) {
                        this.getExchObligationDataCompleted(this, new getExchObligationDataCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Takes nothing but userState, which defaults to null. Two overlapping calls made without
        /// userState raise getExchObligationDetailsCompleted with the same arguments unless one
        /// fails, so a handler cannot tell them apart.
        /// </summary>
        public void getExchObligationDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // The call has no arguments. Any failure, such as a faulted channel, arrives
                    // only as the exception in the event args.
                    this.Channel.getExchObligationDetails();
                    if ((this.getExchObligationDetailsCompleted != null)) {
                        this.getExchObligationDetailsCompleted(this, new getExchObligationDetailsCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getExchObligationDetailsCompleted != null)) {
                        this.getExchObligationDetailsCompleted(this, new getExchObligationDetailsCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Sends tnOptionType and lets the channel write its out value straight into this client's
        /// RoleButton field. After a successful call the field is set before
        /// getBranchDetailsCompleted is raised, so a handler reads the value from the client, not
        /// from the event args.
        /// </summary>
        public void getBranchDetailsAsync(int tnOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // The out target is a field, not a local, so the value outlives the delegate.
                    // getExchBookDetailsAsync writes the same field, so when both run at once,
                    // whichever finishes last decides what a handler sees.
                    this.Channel.getBranchDetails(tnOptionType, out RoleButton);
                    if ((this.getBranchDetailsCompleted != null)) {
                        this.getBranchDetailsCompleted(this, new getBranchDetailsCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getBranchDetailsCompleted != null)) {
                        this.getBranchDetailsCompleted(this, new getBranchDetailsCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Forwards eight criteria in their own order: the transaction date first, then three
        /// string filters, the int tnAngleselection fifth, two more filters and the int
        /// tnIncludecustodian last. A new call site must follow this signature, not that of the
        /// other report calls.
        /// </summary>
        public void getBrokTallyAsync(System.DateTime tdTransactiondate, string tcBillfilter, string tcLedgerfilter, string tcBranchfilter, int tnAngleselection, string tcCashfilter, string tcFofilter, int tnIncludecustodian, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // All six strings sit in adjacent or nearby positions. Swapping two filters
                    // still compiles, so order is checked only by reading the channel contract.
                    this.Channel.getBrokTally(tdTransactiondate, tcBillfilter, tcLedgerfilter, tcBranchfilter, tnAngleselection, tcCashfilter, tcFofilter, tnIncludecustodian);
                    if ((this.getBrokTallyCompleted != null)) {
                        this.getBrokTallyCompleted(this, new getBrokTallyCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getBrokTallyCompleted != null)) {
                        this.getBrokTallyCompleted(this, new getBrokTallyCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Passes one Model.BrokTallyCriteria instead of loose filters. GetBrokTallyReportNameAsync
        /// takes the same type, so one filled instance can drive both calls, each raising its own
        /// event.
        /// </summary>
        public void getBrokTallyDosFileAsync(Model.BrokTallyCriteria objBrokTallyCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // The criteria object is shared by reference with the task. Changes made to it
                    // after this method returns may or may not be seen, depending on when the task
                    // runs.
                    this.Channel.getBrokTallyDosFile(objBrokTallyCriteria);
                    if ((this.getBrokTallyDosFileCompleted != null)) {
                        this.getBrokTallyDosFileCompleted(this, new getBrokTallyDosFileCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getBrokTallyDosFileCompleted != null)) {
                        this.getBrokTallyDosFileCompleted(this, new getBrokTallyDosFileCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Starts with a capital G, unlike most methods here, and raises
        /// GetBrokTallyReportNameCompleted. Subscribers must use that exact name. Whatever the
        /// channel call returns is not placed in the event args.
        /// </summary>
        public void GetBrokTallyReportNameAsync(Model.BrokTallyCriteria objBrokTallyCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.GetBrokTallyReportName(objBrokTallyCriteria);
                    if ((this.GetBrokTallyReportNameCompleted != null)) {
                        this.GetBrokTallyReportNameCompleted(this, new GetBrokTallyReportNameCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.GetBrokTallyReportNameCompleted != null)) {
                        this.GetBrokTallyReportNameCompleted(this, new GetBrokTallyReportNameCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Like getExchObligationDetailsAsync and getExchAsync, it needs only the optional
        /// userState. The channel call takes no inputs, so repeated calls differ only in that state
        /// object.
        /// </summary>
        public void getGeneralUltimateStatusDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getGeneralUltimateStatusDetails();
                    if ((this.getGeneralUltimateStatusDetailsCompleted != null)) {
                        this.getGeneralUltimateStatusDetailsCompleted(this, new getGeneralUltimateStatusDetailsCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getGeneralUltimateStatusDetailsCompleted != null)) {
                        this.getGeneralUltimateStatusDetailsCompleted(this, new getGeneralUltimateStatusDetailsCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Forwards ten values of mixed types. For example, getNetFinalDeliveryAsync(1, f, d, 2, c,
        /// s, 3, p, 0, false, tag) reaches the channel as the ten values 1, f, d, 2, c, s, 3, p, 0,
        /// false in that order. It then raises getNetFinalDeliveryCompleted with tag as the last
        /// constructor argument.
        /// </summary>
        public void getNetFinalDeliveryAsync(int tnAngleselection, string tcFirmFilter, System.DateTime tdStartdate, int tnProductgroup, string tcClientfilter, string tcScripfilter, int tnLoginfirm, string _ProductFilter, int tnOnlymismatch, bool IsDashBoad, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // IsDashBoad and _ProductFilter keep their declared names and positions.
                    // Nothing is defaulted or filtered on the client, so null or empty strings
                    // reach the service as given.
                    this.Channel.getNetFinalDelivery(tnAngleselection, tcFirmFilter, tdStartdate, tnProductgroup, tcClientfilter, tcScripfilter, tnLoginfirm, _ProductFilter, tnOnlymismatch, IsDashBoad);
                    if ((this.getNetFinalDeliveryCompleted != null)) {
                        this.getNetFinalDeliveryCompleted(this, new getNetFinalDeliveryCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getNetFinalDeliveryCompleted != null)) {
                        this.getNetFinalDeliveryCompleted(this, new getNetFinalDeliveryCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Passes the three underscore-named parameters and tdPoadate through unchanged. No
        /// client-side checks run, so an empty _MainString or _Ordercriteria is sent as is.
        /// </summary>
        public void getNetFinalClientListAsync(int _Angleselection, string _Ordercriteria, string _MainString, System.DateTime tdPoadate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getNetFinalClientList(_Angleselection, _Ordercriteria, _MainString, tdPoadate);
                    if ((this.getNetFinalClientListCompleted != null)) {
                        this.getNetFinalClientListCompleted(this, new getNetFinalClientListCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getNetFinalClientListCompleted != null)) {
                        this.getNetFinalClientListCompleted(this, new getNetFinalClientListCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Pairs a client code string with a Model.UltimateStatusDeliveryCriteria.
        /// getGlobalDelSharesDosFileAsync also takes that criteria type as its last argument, so a
        /// criteria instance built for one can be passed to the other.
        /// </summary>
        public void getUltimateDosFileAsync(string ClientCode, Model.UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getUltimateDosFile(ClientCode, objUltimateStatusDeliveryCriteria);
                    if ((this.getUltimateDosFileCompleted != null)) {
                        this.getUltimateDosFileCompleted(this, new getUltimateDosFileCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getUltimateDosFileCompleted != null)) {
                        this.getUltimateDosFileCompleted(this, new getUltimateDosFileCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Takes eleven values: Transactiondate and Previousdate as separate DateTime arguments,
        /// filters, four start and end client code and name strings, then tlBrowseData. None is
        /// validated here, so a start code that sorts after the end code is sent unchanged.
        /// </summary>
        public void getClientSpanMarginAsync(System.DateTime Transactiondate, int Angleselection, string Clientfilter, string Scripfilter, string Mainstring, System.DateTime Previousdate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, bool tlBrowseData, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // The argument order matches the parameter list exactly. Adding a parameter to
                    // the contract means inserting it at the same position in both lists.
                    this.Channel.getClientSpanMargin(Transactiondate, Angleselection, Clientfilter, Scripfilter, Mainstring, Previousdate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tlBrowseData);
                    if ((this.getClientSpanMarginCompleted != null)) {
                        this.getClientSpanMarginCompleted(this, new getClientSpanMarginCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getClientSpanMarginCompleted != null)) {
                        this.getClientSpanMarginCompleted(this, new getClientSpanMarginCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// _CheckLedgerBalance defaults to false and comes before userState. To pass userState by
        /// position, a caller must also supply it, as in getClientSpanClientListAsync(1, m, c, s,
        /// x, false, tag). Otherwise use the named form userState: tag.
        /// </summary>
        public void getClientSpanClientListAsync(int _Angleselection, string _MainString, string _ClientCode, string _ScripCode, string tcExchange, bool _CheckLedgerBalance = false, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getClientSpanClientList(_Angleselection, _MainString, _ClientCode, _ScripCode, tcExchange, _CheckLedgerBalance);
                    if ((this.getClientSpanClientListCompleted != null)) {
                        this.getClientSpanClientListCompleted(this, new getClientSpanClientListCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getClientSpanClientListCompleted != null)) {
                        this.getClientSpanClientListCompleted(this, new getClientSpanClientListCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// tlBrowseData is required here, unlike the optional _CheckLedgerBalance above. It goes
        /// after the Model.ClientSpanMarginCriteria object, both in this signature and in the
        /// channel call.
        /// </summary>
        public void getSpanMarginDosFileAsync(string ClientCode, Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getSpanMarginDosFile(ClientCode, objClientSpanMarginCriteria, tlBrowseData);
                    if ((this.getSpanMarginDosFileCompleted != null)) {
                        this.getSpanMarginDosFileCompleted(this, new getSpanMarginDosFileCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getSpanMarginDosFileCompleted != null)) {
                        this.getSpanMarginDosFileCompleted(this, new getSpanMarginDosFileCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Sends an exchange string and one transaction date. The date is a value type, so later
        /// changes by the caller to its own variable do not affect this call.
        /// </summary>
        public void getSettleDtlsAsync(string tcExchange, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getSettleDtls(tcExchange, tdTransactiondate);
                    if ((this.getSettleDtlsCompleted != null)) {
                        this.getSettleDtlsCompleted(this, new getSettleDtlsCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getSettleDtlsCompleted != null)) {
                        this.getSettleDtlsCompleted(this, new getSettleDtlsCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// The single date is the only input. Overlapping calls for different dates raise one
        /// shared event, so handlers should use userState to tell them apart.
        /// </summary>
        public void getDateCriteriaAsync(System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getDateCriteria(tdTransactiondate);
                    if ((this.getDateCriteriaCompleted != null)) {
                        this.getDateCriteriaCompleted(this, new getDateCriteriaCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getDateCriteriaCompleted != null)) {
                        this.getDateCriteriaCompleted(this, new getDateCriteriaCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Here the out argument comes first, before the two dates, the reverse of
        /// getBranchDetailsAsync. Both calls write the RoleButton field, so a handler reading it
        /// sees the value from whichever channel call finished last.
        /// </summary>
        public void getExchBookDetailsAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // tdStartDate and tdEndDate are passed without an order check. An end date
                    // before the start date reaches the service unchanged.
                    this.Channel.getExchBookDetails(out RoleButton, tdStartDate, tdEndDate);
                    if ((this.getExchBookDetailsCompleted != null)) {
                        this.getExchBookDetailsCompleted(this, new getExchBookDetailsCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getExchBookDetailsCompleted != null)) {
                        this.getExchBookDetailsCompleted(this, new getExchBookDetailsCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// mParamResult is an ordinary by-value parameter of this method. The delegate captures it
        /// and hands it to the channel by ref.
        /// </summary>
        public void getSubBrokerageAsync(string FileName, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker, int Position, string mParamResult, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // A value the channel writes back through ref changes only the captured
                    // variable. Nothing reads that variable afterwards, and the caller's own
                    // string cannot change, because the outer parameter is not ref.
                    this.Channel.getSubBrokerage(FileName, tnEntirebranch, tcBranchcode, tnRegisteredsubroker, Position, ref mParamResult);
                    if ((this.getSubBrokerageCompleted != null)) {
                        this.getSubBrokerageCompleted(this, new getSubBrokerageCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getSubBrokerageCompleted != null)) {
                        this.getSubBrokerageCompleted(this, new getSubBrokerageCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Forwards eleven arguments, including tnTdspercentage as a double. It is not rounded or
        /// range-checked here, so 12.5 reaches the service as 12.5 and a negative value is not
        /// rejected.
        /// </summary>
        public void UpdateSubBrokPostingAsync(string tcSubBrokFile, string tcBrokPostingFile, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker, int Position, int tnUseselectedSeries, double tnTdspercentage, string tcTdsperaccount, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // Both file names come first and the date pair last, matching the parameter
                    // order. The int switches in between all share one type, so swapping two of
                    // them still compiles.
                    this.Channel.UpdateSubBrokPosting(tcSubBrokFile, tcBrokPostingFile, tnEntirebranch, tcBranchcode, tnRegisteredsubroker, Position, tnUseselectedSeries, tnTdspercentage, tcTdsperaccount, tdStartdate, tdEnddate);
                    if ((this.UpdateSubBrokPostingCompleted != null)) {
                        this.UpdateSubBrokPostingCompleted(this, new UpdateSubBrokPostingCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.UpdateSubBrokPostingCompleted != null)) {
                        this.UpdateSubBrokPostingCompleted(this, new UpdateSubBrokPostingCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Sends only tcSubstring. A handler learns only whether an exception occurred, because the
        /// first slot of the event args is null here as everywhere else in this class.
        /// </summary>
        public void getClientValidateAsync(string tcSubstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getClientValidate(tcSubstring);
                    if ((this.getClientValidateCompleted != null)) {
                        this.getClientValidateCompleted(this, new getClientValidateCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getClientValidateCompleted != null)) {
                        this.getClientValidateCompleted(this, new getClientValidateCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Passes two strings and then two ints, in order. tnAngleselection and tnMarkettype share
        /// the type int, so callers must keep them in this order, or the service receives them the
        /// wrong way round without any compile error.
        /// </summary>
        public void getClientListDetailsAsync(string tcMainString, string tcOrderCriteria, int tnAngleselection, int tnMarkettype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getClientListDetails(tcMainString, tcOrderCriteria, tnAngleselection, tnMarkettype);
                    if ((this.getClientListDetailsCompleted != null)) {
                        this.getClientListDetailsCompleted(this, new getClientListDetailsCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getClientListDetailsCompleted != null)) {
                        this.getClientListDetailsCompleted(this, new getClientListDetailsCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Shares its pair of parameters, a Model.RunningBalanceCriteria and a client filter
        /// string, with getRunningBalanceDosFileAsync. The same criteria object can be handed to
        /// both, and each raises its own event.
        /// </summary>
        public void getInterestCalculationAsync(Model.RunningBalanceCriteria objRunningBalanceCriteria, string tcClientFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // The criteria object goes by reference into the task. Edits made to it before
                    // the channel call runs are what the service sees.
                    this.Channel.getInterestCalculation(objRunningBalanceCriteria, tcClientFilter);
                    if ((this.getInterestCalculationCompleted != null)) {
                        this.getInterestCalculationCompleted(this, new getInterestCalculationCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getInterestCalculationCompleted != null)) {
                        this.getInterestCalculationCompleted(this, new getInterestCalculationCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Has the same shape as getInterestCalculationAsync but calls getRunningBalanceDosFile. A
        /// handler attached only to getInterestCalculationCompleted does not hear about this call.
        /// </summary>
        public void getRunningBalanceDosFileAsync(Model.RunningBalanceCriteria objRunningBalanceCriteria, string tcClientFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getRunningBalanceDosFile(objRunningBalanceCriteria, tcClientFilter);
                    if ((this.getRunningBalanceDosFileCompleted != null)) {
                        this.getRunningBalanceDosFileCompleted(this, new getRunningBalanceDosFileCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getRunningBalanceDosFileCompleted != null)) {
                        this.getRunningBalanceDosFileCompleted(this, new getRunningBalanceDosFileCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Takes twelve values. Int-then-string pairs cover exchange, branch, region and zone, with
        /// the transaction date and beneficiary filter between the exchange pair and the rest.
        /// tdMarketdate and tcopt come last.
        /// </summary>
        public void getBenholdingsumAsync(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, string tcopt, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // The pairs keep their order in the channel call. Putting a filter string
                    // against the wrong int switch still compiles, because the pairs all share the
                    // same types.
                    this.Channel.getBenholdingsum(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate, tcopt);
                    if ((this.getBenholdingsumCompleted != null)) {
                        this.getBenholdingsumCompleted(this, new getBenholdingsumCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getBenholdingsumCompleted != null)) {
                        this.getBenholdingsumCompleted(this, new getBenholdingsumCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Takes fifteen values: the pairs of getBenholdingsumAsync, with tcFileName, tnCopies,
        /// p_OutputType and tcBendpcode inserted after the beneficiary filter, and without tcopt.
        /// tnCopies is sent as given, and zero or a negative count is not checked here.
        /// </summary>
        public void getBenholdingdosfileAsync(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcode, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getBenholdingdosfile(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcode, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
                    if ((this.getBenholdingdosfileCompleted != null)) {
                        this.getBenholdingdosfileCompleted(this, new getBenholdingdosfileCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getBenholdingdosfileCompleted != null)) {
                        this.getBenholdingdosfileCompleted(this, new getBenholdingdosfileCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Sends the single tcSelection string. Each call raises getMasterDetCompleted, and
        /// handlers match calls through userState.
        /// </summary>
        public void getMasterDetAsync(string tcSelection, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getMasterDet(tcSelection);
                    if ((this.getMasterDetCompleted != null)) {
                        this.getMasterDetCompleted(this, new getMasterDetCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getMasterDetCompleted != null)) {
                        this.getMasterDetCompleted(this, new getMasterDetCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Extends the getMasterDetAsync call with vOptionName. Both strings are forwarded in
        /// order, and the call raises its own getCommonMasterDetailsCompleted event.
        /// </summary>
        public void getCommonMasterDetailsAsync(string tcSelection, string vOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getCommonMasterDetails(tcSelection, vOptionName);
                    if ((this.getCommonMasterDetailsCompleted != null)) {
                        this.getCommonMasterDetailsCompleted(this, new getCommonMasterDetailsCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getCommonMasterDetailsCompleted != null)) {
                        this.getCommonMasterDetailsCompleted(this, new getCommonMasterDetailsCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Forwards six values, among them the bool IsClientOrCompany. It raises
        /// GetStockAgeingRangeUDSCompleted, with a capital G like GetBrokTallyReportNameAsync, and
        /// subscribers must match that spelling.
        /// </summary>
        public void GetStockAgeingRangeUDSAsync(int tnAngleselection, string tcMainstring, string tcSubstring, string tcOrdercriteria, bool IsClientOrCompany, string tcOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.GetStockAgeingRangeUDS(tnAngleselection, tcMainstring, tcSubstring, tcOrdercriteria, IsClientOrCompany, tcOptionName);
                    if ((this.GetStockAgeingRangeUDSCompleted != null)) {
                        this.GetStockAgeingRangeUDSCompleted(this, new GetStockAgeingRangeUDSCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.GetStockAgeingRangeUDSCompleted != null)) {
                        this.GetStockAgeingRangeUDSCompleted(this, new GetStockAgeingRangeUDSCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Takes no service inputs. A failure in the channel call is reported only through
        /// getExchCompleted, and nothing is thrown to the caller.
        /// </summary>
        public void getExchAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getExch();
                    if ((this.getExchCompleted != null)) {
                        this.getExchCompleted(this, new getExchCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getExchCompleted != null)) {
                        this.getExchCompleted(this, new getExchCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// tcOption has a default, so GetBenidAsync() is valid and sends that default. Passing only
        /// userState needs the named form GetBenidAsync(userState: tag), because a single
        /// positional argument binds to tcOption.
        /// </summary>
        public void GetBenidAsync(string tcOption = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.GetBenid(tcOption);
                    if ((this.GetBenidCompleted != null)) {
                        this.GetBenidCompleted(this, new GetBenidCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.GetBenidCompleted != null)) {
                        this.GetBenidCompleted(this, new GetBenidCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Sends an option string, a branch filter and tdPoadate, in that order. The two strings
        /// are adjacent, so swapping them still compiles.
        /// </summary>
        public void getScripAsync(string tcoption, string tcBranchfilter, System.DateTime tdPoadate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getScrip(tcoption, tcBranchfilter, tdPoadate);
                    if ((this.getScripCompleted != null)) {
                        this.getScripCompleted(this, new getScripCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getScripCompleted != null)) {
                        this.getScripCompleted(this, new getScripCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Takes eighteen positional values. Like the beneficiary holding calls, it has the
        /// exchange pair and the branch, region and zone pairs, but it uses a start and end date
        /// instead of one transaction date. It adds trade filters and ends with the int
        /// tnIncludenotionalentries.
        /// </summary>
        public void getBeneficiarydetailsAsync(int tnEntireexchange, string tcExchange, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, System.DateTime tdMarketdate, int tnIncludenotionalentries, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getBeneficiarydetails(tnEntireexchange, tcExchange, tdStartdate, tdEnddate, tcBeneficiaryfilter, tnInclDirectpayout, tcUploadTrantype, tcScripfilter, tcClientfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcOptionType, tdMarketdate, tnIncludenotionalentries);
                    if ((this.getBeneficiarydetailsCompleted != null)) {
                        this.getBeneficiarydetailsCompleted(this, new getBeneficiarydetailsCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getBeneficiarydetailsCompleted != null)) {
                        this.getBeneficiarydetailsCompleted(this, new getBeneficiarydetailsCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Takes the eighteen values of getBeneficiarydetailsAsync, with tcFileName, tnCopies,
        /// p_OutputType and tcBendpcode placed after tcBeneficiaryfilter, twenty-two in all.
        /// Misplacing one of the many adjacent string arguments still compiles.
        /// </summary>
        public void getBeneficiaryDetDosprintAsync(int tnEntireexchange, string tcExchange, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcode, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, System.DateTime tdMarketdate, int tnIncludenotionalentries, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // The channel call lists the twenty-two values in signature order. Keep the
                    // two lists aligned whenever a value is added or moved.
                    this.Channel.getBeneficiaryDetDosprint(tnEntireexchange, tcExchange, tdStartdate, tdEnddate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcode, tnInclDirectpayout, tcUploadTrantype, tcScripfilter, tcClientfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcOptionType, tdMarketdate, tnIncludenotionalentries);
                    if ((this.getBeneficiaryDetDosprintCompleted != null)) {
                        this.getBeneficiaryDetDosprintCompleted(this, new getBeneficiaryDetDosprintCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getBeneficiaryDetDosprintCompleted != null)) {
                        this.getBeneficiaryDetDosprintCompleted(this, new getBeneficiaryDetDosprintCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Passes one Model.DelSharesDematCriteria. getDelSharesDematDosFileAsync takes the same
        /// type after a client code string, so one criteria instance can serve both calls.
        /// </summary>
        public void getDelSharesDematAsync(Model.DelSharesDematCriteria objDelSharesDematCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getDelSharesDemat(objDelSharesDematCriteria);
                    if ((this.getDelSharesDematCompleted != null)) {
                        this.getDelSharesDematCompleted(this, new getDelSharesDematCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getDelSharesDematCompleted != null)) {
                        this.getDelSharesDematCompleted(this, new getDelSharesDematCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Has the same five parameters as getGlobalDelSharesClListAsync but calls
        /// getDelSharesClList and raises getDelSharesClListCompleted. Choose the method by the
        /// channel operation it calls, not by the signature.
        /// </summary>
        public void getDelSharesClListAsync(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, System.DateTime tdPoadate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getDelSharesClList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tdPoadate);
                    if ((this.getDelSharesClListCompleted != null)) {
                        this.getDelSharesClListCompleted(this, new getDelSharesClListCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getDelSharesClListCompleted != null)) {
                        this.getDelSharesClListCompleted(this, new getDelSharesClListCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Clientcodes comes before the criteria object, matching the channel call. Both are
        /// captured by reference, so the caller should keep the criteria unchanged until the event
        /// fires.
        /// </summary>
        public void getDelSharesDematDosFileAsync(string Clientcodes, Model.DelSharesDematCriteria objDelSharesDematCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getDelSharesDematDosFile(Clientcodes, objDelSharesDematCriteria);
                    if ((this.getDelSharesDematDosFileCompleted != null)) {
                        this.getDelSharesDematDosFileCompleted(this, new getDelSharesDematDosFileCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getDelSharesDematDosFileCompleted != null)) {
                        this.getDelSharesDematDosFileCompleted(this, new getDelSharesDematDosFileCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Forwards twenty values, from tnAngleselection to tdMarketdate. Ints such as
        /// tnDatasessionid, tnOnlymismatch, tnStartsettlement and tnDematAngleSelection are spread
        /// among about a dozen strings, so a shifted argument of matching type goes unnoticed by
        /// the compiler.
        /// </summary>
        public void getGlobalDelSharesDematAsync(int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcClientfilter, string tcScripfilter, int tnDematAngleSelection, string tcFirmFilter, string tcProductFilter, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // The channel call repeats the full list in signature order. tcProductFilter
                    // and tdMarketdate are the last two, and getGlobalDelSharesDosFileAsync
                    // replaces them with a criteria object.
                    this.Channel.getGlobalDelSharesDemat(tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcClientfilter, tcScripfilter, tnDematAngleSelection, tcFirmFilter, tcProductFilter, tdMarketdate);
                    if ((this.getGlobalDelSharesDematCompleted != null)) {
                        this.getGlobalDelSharesDematCompleted(this, new getGlobalDelSharesDematCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getGlobalDelSharesDematCompleted != null)) {
                        this.getGlobalDelSharesDematCompleted(this, new getGlobalDelSharesDematCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Has the same parameter list as getDelSharesClListAsync but calls
        /// getGlobalDelSharesClList and raises its own event.
        /// </summary>
        public void getGlobalDelSharesClListAsync(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, System.DateTime tdPoadate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getGlobalDelSharesClList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tdPoadate);
                    if ((this.getGlobalDelSharesClListCompleted != null)) {
                        this.getGlobalDelSharesClListCompleted(this, new getGlobalDelSharesClListCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getGlobalDelSharesClListCompleted != null)) {
                        this.getGlobalDelSharesClListCompleted(this, new getGlobalDelSharesClListCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Puts ClientCode first, then the eighteen values of getGlobalDelSharesDematAsync from
        /// tnAngleselection to tcFirmFilter, then a Model.UltimateStatusDeliveryCriteria in place
        /// of tcProductFilter and tdMarketdate, twenty in total.
        /// </summary>
        public void getGlobalDelSharesDosFileAsync(string ClientCode, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcClientfilter, string tcScripfilter, int tnDematAngleSelection, string tcFirmFilter, Model.UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getGlobalDelSharesDosFile(ClientCode, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcClientfilter, tcScripfilter, tnDematAngleSelection, tcFirmFilter, objUltimateStatusDeliveryCriteria);
                    if ((this.getGlobalDelSharesDosFileCompleted != null)) {
                        this.getGlobalDelSharesDosFileCompleted(this, new getGlobalDelSharesDosFileCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getGlobalDelSharesDosFileCompleted != null)) {
                        this.getGlobalDelSharesDosFileCompleted(this, new getGlobalDelSharesDosFileCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Sends exchange, book type and settlement number, in that order. tnSettlement is
        /// forwarded without any range check, so zero or a negative number reaches the service as
        /// given.
        /// </summary>
        public void getSettleDateAsync(string tcExchange, string tcBooktype, int tnSettlement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getSettleDate(tcExchange, tcBooktype, tnSettlement);
                    if ((this.getSettleDateCompleted != null)) {
                        this.getSettleDateCompleted(this, new getSettleDateCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getSettleDateCompleted != null)) {
                        this.getSettleDateCompleted(this, new getSettleDateCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Parameterless apart from userState. Its outcome is reported only through
        /// getDematClientCompleted, with a null error on success.
        /// </summary>
        public void getDematClientAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getDematClient();
                    if ((this.getDematClientCompleted != null)) {
                        this.getDematClientCompleted(this, new getDematClientCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getDematClientCompleted != null)) {
                        this.getDematClientCompleted(this, new getDematClientCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Forwards twelve values, ending with DigitalFileName, which has a default. Because it
        /// comes before userState, a caller passing userState by position must supply
        /// DigitalFileName too, or else name userState.
        /// </summary>
        public void getDematHldgsDatfilesAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend, string ReportLocation, string tcDigitalprovider, System.DateTime tdStartdate, System.DateTime tdEnddate, string DigitalFileName = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getDematHldgsDatfiles(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend, ReportLocation, tcDigitalprovider, tdStartdate, tdEnddate, DigitalFileName);
                    if ((this.getDematHldgsDatfilesCompleted != null)) {
                        this.getDematHldgsDatfilesCompleted(this, new getDematHldgsDatfilesCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getDematHldgsDatfilesCompleted != null)) {
                        this.getDematHldgsDatfilesCompleted(this, new getDematHldgsDatfilesCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }

        /// <summary>
        /// Sends two strings, tcMainstring then tcSubstring. As with every method in this class,
        /// the event args carry null in their first slot, so a handler sees only the exception slot
        /// and userState.
        /// </summary>
        public void getDematClientListAsync(string tcMainstring, string tcSubstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    this.Channel.getDematClientList(tcMainstring, tcSubstring);
                    if ((this.getDematClientListCompleted != null)) {
                        this.getDematClientListCompleted(this, new getDematClientListCompletedEventArgs(null, null, false, userState));
                    }
                }
                catch (System.Exception e) {
                    if ((this.getDematClientListCompleted != null)) {
                        this.getDematClientListCompleted(this, new getDematClientListCompletedEventArgs(null, e, false, userState));
                    }
                }
            });
        }
    }
}
