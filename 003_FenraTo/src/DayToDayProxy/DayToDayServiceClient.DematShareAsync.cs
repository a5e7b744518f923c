/*
 * Runs day-to-day service operations off the caller's path and reports each outcome through the
 * matching Completed event on the WPF dispatcher. Each work class holds a DayToDayServiceClient,
 * the call's arguments and a caller-supplied userState. Its Run method either calls a
 * business-layer class in-process when the client's TwoTier flag is set, or creates a fresh
 * service client from ServiceFactory and calls the remote operation with the same arguments in the
 * same order. Exceptions from either path are stored instead of rethrown, so Run ends by queuing
 * its nested Completion's Raise on Application.Current.Dispatcher. Raise builds the event args
 * from a one-element result array, the stored exception, a false cancelled flag and the userState;
 * it does nothing when no handler is attached by then, so handlers must be attached before the
 * work can finish.
 */
namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <summary>
        /// Holds the arguments for getBrTrnClientlisttable plus the owning client and userState.
        /// Run reads every field, so all of them must be set before Run is called. The result is a
        /// Model.clsZipFile.
        /// </summary>
        private sealed class GetBrTrnClientlisttableWork {
            /// <summary>
            /// The owning client supplies three things: the TwoTier switch, the CurrentUserObj for
            /// the business class, and the Completed event that Raise fires.
            /// </summary>
            public DayToDayServiceClient client;
            public string tcCashstring;
            public string tcFostring;
            public string CalledFrom;
            public string tcOption;
            public System.DateTime tdTransactiondate;
            public string lcFilter;
            /// <summary>
            /// The int is handed on unchanged to whichever path runs; nothing here reads its value.
            /// </summary>
            public int tnRecalculatebrokerage;
            /// <summary>
            /// A Model.ModAutoBrTransTransfer row passed as the last argument on both paths, after
            /// the filter strings and the date.
            /// </summary>
            public Model.ModAutoBrTransTransfer loRow;
            /// <summary>
            /// Not used by the call itself; it only travels back in the event args, so a handler
            /// can tell which request finished.
            /// </summary>
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                // The Completion is set up with a null result and no error before the try.
                // Whichever way the try ends, Raise then has a complete object to report.
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // TwoTier selects the in-process path. A new bllAutoBrTransTransfer is built
                    // for client.CurrentUserObj and called directly, with no service hop.
                    if (client.TwoTier) {
                        completion.mResult = new BLL.bllAutoBrTransTransfer(client.CurrentUserObj).getBrTrnClientlisttable(tcCashstring, tcFostring, CalledFrom, tcOption, tdTransactiondate, lcFilter, tnRecalculatebrokerage, loRow);
                    }
                    else {
                        // The service client is created inside the try, so a failure to build it
                        // reaches the handler as the event's error like any other failure.
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.getBrTrnClientlisttable(tcCashstring, tcFostring, CalledFrom, tcOption, tdTransactiondate, lcFilter, tnRecalculatebrokerage, loRow);
                    }
                }
                catch (System.Exception ex) {
                    // The exception is kept instead of rethrown. mResult stays null here, so the
                    // args carry a null result alongside the error.
                    completion._Exception = ex;
                }
                // Raise is queued rather than called, so the Completed event runs on the thread
                // that owns the application's dispatcher. BeginInvoke returns at once, and the
                // empty array means Raise takes no arguments.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            /// <summary>
            /// Carries one run's outcome plus a back-reference to its work item. Raise uses that
            /// reference to reach the client's event and the userState.
            /// </summary>
            internal sealed class Completion {
                public GetBrTrnClientlisttableWork work;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // Subscribers are checked only when Raise actually runs on the dispatcher. If
                    // none are attached then, the result and any error are discarded without
                    // notice.
                    if ((work.client.getBrTrnClientlisttableCompleted != null)) {
                        // The result goes into a one-element object array. The false argument
                        // marks the call as not cancelled, because no path here can cancel it.
                        work.client.getBrTrnClientlisttableCompleted.Invoke(work.client, new getBrTrnClientlisttableCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the client code and caller tag for the active/inactive client check. Unlike the
        /// listing calls, this operation yields a plain string.
        /// </summary>
        private sealed class CheckActiveInactiveClientsWork {
            public DayToDayServiceClient client;
            public string Clientcode;
            public string Calledfrom;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // Uses the same bllAutoBrTransTransfer class as the transfer listing, and the
                    // in-process method has the same name as the service operation.
                    if (client.TwoTier) {
                        completion.mResult = new BLL.bllAutoBrTransTransfer(client.CurrentUserObj).CheckActiveInactiveClients(Clientcode, Calledfrom);
                    }
                    else {
                        // Each work item creates its own service client, so two checks running at
                        // the same time do not share a proxy.
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.CheckActiveInactiveClients(Clientcode, Calledfrom);
                    }
                }
                catch (System.Exception ex) {
                    // Storing the exception keeps the failure on this thread from escaping Run,
                    // which lets the dispatcher call below still happen.
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public CheckActiveInactiveClientsWork work;
                public System.Exception _Exception;
                public string mResult;
                
                public void Raise() {
                    // When a handler is present, it receives the string result, or null if the
                    // call failed.
                    if ((work.client.CheckActiveInactiveClientsCompleted != null)) {
                        work.client.CheckActiveInactiveClientsCompleted.Invoke(work.client, new CheckActiveInactiveClientsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the fifteen filter values for the transaction fetch. They are passed
        /// positionally, so their order in both calls below must match the target signatures.
        /// </summary>
        private sealed class GetBrTransWork {
            public DayToDayServiceClient client;
            public string tcCashsettlementfilter;
            public string tcFosettlementfilter;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcClientfilter;
            public string tcScripfilter;
            public string tcTerminalfilter;
            /// <summary>
            /// The only integer filter in this set. It is handed to the business layer or the
            /// service as-is.
            /// </summary>
            public int tnInstitutionalmarker;
            public string tcProductfilter;
            public string tcTransactiontype;
            public string tcTerminalcodefilter;
            /// <summary>
            /// Passed as a string alongside the other filters; this class does not read it.
            /// </summary>
            public string tchecklockstatus;
            public string tcTradenumber;
            public string tcTradesource;
            public string tcCpCode;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The in-process method is named getTransactionDataforBrTransfer while the
                        // service operation is GetBrTrans. Both receive the same fifteen arguments
                        // in the same order, so a signature change on one side needs the same
                        // change on the other.
                        completion.mResult = new BLL.bllAutoBrTransTransfer(client.CurrentUserObj).getTransactionDataforBrTransfer(tcCashsettlementfilter, tcFosettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcTerminalfilter, tnInstitutionalmarker, tcProductfilter, tcTransactiontype, tcTerminalcodefilter, tchecklockstatus, tcTradenumber, tcTradesource, tcCpCode);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        // Several adjacent arguments are strings. Swapping two of them would still
                        // compile but would send the wrong filter, so keep this order in step with
                        // the TwoTier call above.
                        completion.mResult = proxy.GetBrTrans(tcCashsettlementfilter, tcFosettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcTerminalfilter, tnInstitutionalmarker, tcProductfilter, tcTransactiontype, tcTerminalcodefilter, tchecklockstatus, tcTradenumber, tcTradesource, tcCpCode);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // Whichever path ran, the clsZipFile result or the stored error is handed to the
                // dispatcher here.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public GetBrTransWork work;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // GetBrTransCompleted is the event raised, which is not the same name as the
                    // business method used in the TwoTier branch.
                    if ((work.client.GetBrTransCompleted != null)) {
                        work.client.GetBrTransCompleted.Invoke(work.client, new GetBrTransCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries a file name, a replacement code, an integer product code and an option name for
        /// the client net-rate request.
        /// </summary>
        private sealed class GetclientnetrateWork {
            public DayToDayServiceClient client;
            public string lcFileName;
            public string ReplaceCode;
            /// <summary>
            /// Integer argument handed on unchanged to both paths.
            /// </summary>
            public int ReplaceProdcutCode;
            public string OptionName;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The business method carries an fn prefix (fngetclientnetrate) while the
                        // remote operation is getclientnetrate. The four arguments keep the same
                        // order on both paths.
                        completion.mResult = new BLL.bllAutoBrTransTransfer(client.CurrentUserObj).fngetclientnetrate(lcFileName, ReplaceCode, ReplaceProdcutCode, OptionName);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        // Remote path: the file name travels as a string argument to the service
                        // operation.
                        completion.mResult = proxy.getclientnetrate(lcFileName, ReplaceCode, ReplaceProdcutCode, OptionName);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // The clsZipFile result, or null with an error, is handed to the dispatcher for
                // the getclientnetrateCompleted event.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public GetclientnetrateWork work;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((work.client.getclientnetrateCompleted != null)) {
                        work.client.getclientnetrateCompleted.Invoke(work.client, new getclientnetrateCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries a single file name for the client-trades step. The outcome is a string.
        /// </summary>
        private sealed class ClientradesforbrtrfWork {
            public DayToDayServiceClient client;
            public string lcFileName;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // In-process this calls setClienttradesforbrtrf, while the remote
                        // operation is named Clientradesforbrtrf. Only lcFileName is passed on
                        // both paths.
                        completion.mResult = new BLL.bllAutoBrTransTransfer(client.CurrentUserObj).setClienttradesforbrtrf(lcFileName);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.Clientradesforbrtrf(lcFileName);
                    }
                }
                catch (System.Exception ex) {
                    // A failure leaves mResult null, so handlers get a null string plus the error.
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public ClientradesforbrtrfWork work;
                public System.Exception _Exception;
                public string mResult;
                
                public void Raise() {
                    // Raises ClientradesforbrtrfCompleted with the userState given when the work
                    // was set up.
                    if ((work.client.ClientradesforbrtrfCompleted != null)) {
                        work.client.ClientradesforbrtrfCompleted.Invoke(work.client, new ClientradesforbrtrfCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries two exchange / book-type / settlement triples, a plain one and a clear one,
        /// together with an XML file name and a transaction type.
        /// </summary>
        private sealed class UpdateClDailytraneditWork {
            public DayToDayServiceClient client;
            public string tcExchcode;
            public string tcBooktypecode;
            /// <summary>
            /// Settlement of the first triple, passed as an int.
            /// </summary>
            public int tnSettlement;
            public string tcXmlfile;
            public string tcTrantype;
            public string tcClearexchcode;
            public string tcClearbooktypecode;
            /// <summary>
            /// Settlement of the clear triple. It sits in the same type pattern as the first
            /// triple, so the compiler cannot catch the two triples being swapped.
            /// </summary>
            public int tnClearsettlement;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Argument order on both paths: the first triple, then tcXmlfile and
                        // tcTrantype, then the clear triple. For example, tcExchcode goes first
                        // and tnClearsettlement goes last.
                        completion.mResult = new BLL.bllAutoBrTransTransfer(client.CurrentUserObj).UpdateClDailytranedit(tcExchcode, tcBooktypecode, tnSettlement, tcXmlfile, tcTrantype, tcClearexchcode, tcClearbooktypecode, tnClearsettlement);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        // The remote call repeats the TwoTier argument order exactly.
                        completion.mResult = proxy.UpdateClDailytranedit(tcExchcode, tcBooktypecode, tnSettlement, tcXmlfile, tcTrantype, tcClearexchcode, tcClearbooktypecode, tnClearsettlement);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // The string result from UpdateClDailytranedit, or the error, goes to the
                // dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public UpdateClDailytraneditWork work;
                public System.Exception _Exception;
                public string mResult;
                
                public void Raise() {
                    if ((work.client.UpdateClDailytraneditCompleted != null)) {
                        work.client.UpdateClDailytraneditCompleted.Invoke(work.client, new UpdateClDailytraneditCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries a settlement list, an XML file name, client and scrip codes and a transaction
        /// date for the OFS transfer update.
        /// </summary>
        private sealed class UpdateOfsTrftranWork {
            public DayToDayServiceClient client;
            /// <summary>
            /// A list of Model.getSettlementMaster handed to both paths as the first argument. Run
            /// does not copy or inspect it.
            /// </summary>
            public System.Collections.Generic.List<Model.getSettlementMaster> mList;
            public string tcXmlfile;
            public string tcClientcode;
            public string tcScripcode;
            public System.DateTime tdTrandate;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The in-process path uses bllAutoBrTransTransfer.UpdateOfsTrftran, which
                        // has the same name and argument order as the service operation.
                        completion.mResult = new BLL.bllAutoBrTransTransfer(client.CurrentUserObj).UpdateOfsTrftran(mList, tcXmlfile, tcClientcode, tcScripcode, tdTrandate);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.UpdateOfsTrftran(mList, tcXmlfile, tcClientcode, tcScripcode, tdTrandate);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // The string result, or the stored exception, is delivered to
                // UpdateOfsTrftranCompleted on the dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public UpdateOfsTrftranWork work;
                public System.Exception _Exception;
                public string mResult;
                
                public void Raise() {
                    if ((work.client.UpdateOfsTrftranCompleted != null)) {
                        work.client.UpdateOfsTrftranCompleted.Invoke(work.client, new UpdateOfsTrftranCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries a settlement list, a transaction date, client and scrip codes, a buy/sell value
        /// and an allocation method for the OFS transfer detail fetch. The result is a clsZipFile.
        /// </summary>
        private sealed class GetOFSTrntrfdetWork {
            public DayToDayServiceClient client;
            public System.Collections.Generic.List<Model.getSettlementMaster> mList;
            public System.DateTime tdTransactiondate;
            public string tcClientcode;
            public string tcScripcode;
            /// <summary>
            /// Buy/sell indicator, passed as a string and not checked here.
            /// </summary>
            public string tcBuysell;
            public string tcAllocationmethod;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The six arguments go to bllAutoBrTransTransfer in the order list, date,
                        // client, scrip, buy/sell, allocation method, which is the same order the
                        // remote call uses.
                        completion.mResult = new BLL.bllAutoBrTransTransfer(client.CurrentUserObj).getOFSTrntrfdet(mList, tdTransactiondate, tcClientcode, tcScripcode, tcBuysell, tcAllocationmethod);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.getOFSTrntrfdet(mList, tdTransactiondate, tcClientcode, tcScripcode, tcBuysell, tcAllocationmethod);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // Delivery to getOFSTrntrfdetCompleted follows the same dispatcher hand-off as the
                // other work items.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public GetOFSTrntrfdetWork work;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((work.client.getOFSTrntrfdetCompleted != null)) {
                        work.client.getOFSTrntrfdetCompleted.Invoke(work.client, new getOFSTrntrfdetCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the cash and FO strings, a caller tag, a filter and an option type for the demat
        /// share client list. The result is a clsZipFile.
        /// </summary>
        private sealed class GetDematShareClientListWork {
            public DayToDayServiceClient client;
            public string tcCashstring;
            public string tcFostring;
            public string CalledFrom;
            public string lcFilter;
            public string OptionType;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // From this class onward the in-process path switches to
                        // bllDematShareDeletion. Here it calls getClientlisttable, whose name
                        // differs from the remote GetDematShareClientList.
                        completion.mResult = new BLL.bllDematShareDeletion(client.CurrentUserObj).getClientlisttable(tcCashstring, tcFostring, CalledFrom, lcFilter, OptionType);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        // The five strings are passed positionally and all share one type, so the
                        // order must match the service signature exactly.
                        completion.mResult = proxy.GetDematShareClientList(tcCashstring, tcFostring, CalledFrom, lcFilter, OptionType);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public GetDematShareClientListWork work;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // Raises GetDematShareClientListCompleted, the event named after the remote
                    // operation rather than the business method.
                    if ((work.client.GetDematShareClientListCompleted != null)) {
                        work.client.GetDematShareClientListCompleted.Invoke(work.client, new GetDematShareClientListCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries eleven values for the demat transaction fetch: a settlement filter, a date
        /// range, client and scrip filters, method, transaction type, depository, a cash settlement
        /// filter, a lock-status value and Option.
        /// </summary>
        private sealed class GetDematTransactionforDeleteWork {
            public DayToDayServiceClient client;
            public string tcDematsettlementfilter;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcClientfilter;
            public string tcScripfilter;
            public string tcMethod;
            public string tcTrantype;
            public string tcDepository;
            public string tcExcashsettlementfilter;
            public string tchecklockstatus;
            /// <summary>
            /// The extra argument that DematTransactionDataWork below does not have. It is passed
            /// last on both paths.
            /// </summary>
            public string Option;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // In-process this calls getDematTransactionData, while the remote
                        // operation is GetDematTransactionforDelete. The eleven arguments keep the
                        // same order on both paths.
                        completion.mResult = new BLL.bllDematShareDeletion(client.CurrentUserObj).getDematTransactionData(tcDematsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcMethod, tcTrantype, tcDepository, tcExcashsettlementfilter, tchecklockstatus, Option);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.GetDematTransactionforDelete(tcDematsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcMethod, tcTrantype, tcDepository, tcExcashsettlementfilter, tchecklockstatus, Option);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // The clsZipFile result, or the stored error, is queued for
                // GetDematTransactionforDeleteCompleted.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public GetDematTransactionforDeleteWork work;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((work.client.GetDematTransactionforDeleteCompleted != null)) {
                        work.client.GetDematTransactionforDeleteCompleted.Invoke(work.client, new GetDematTransactionforDeleteCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries a file name, a transaction date, and client and scrip codes for the demat
        /// deletion file step. The result is a string.
        /// </summary>
        private sealed class DeleteDematShareDeltionFileWork {
            public DayToDayServiceClient client;
            public string lcFileName;
            public System.DateTime tdTransactionDate;
            public string tcClientCode;
            public string tcScripCode;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The business method here is setDelteFileName and the remote operation is
                        // DeleteDematShareDeltionFile. Both spellings are used exactly as
                        // declared, and the four arguments share one order.
                        completion.mResult = new BLL.bllDematShareDeletion(client.CurrentUserObj).setDelteFileName(lcFileName, tdTransactionDate, tcClientCode, tcScripCode);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.DeleteDematShareDeltionFile(lcFileName, tdTransactionDate, tcClientCode, tcScripCode);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // A null string plus an error reaches the handler when either path throws.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public DeleteDematShareDeltionFileWork work;
                public System.Exception _Exception;
                public string mResult;
                
                public void Raise() {
                    if ((work.client.DeleteDematShareDeltionFileCompleted != null)) {
                        work.client.DeleteDematShareDeltionFileCompleted.Invoke(work.client, new DeleteDematShareDeltionFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries a physical settlement filter, a date range, and client and scrip filters for
        /// fetching physical shares. The result is a clsZipFile.
        /// </summary>
        private sealed class GetPhysicalSharesForDeleteWork {
            public DayToDayServiceClient client;
            public string tcPhysicalsettlementfilter;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcClientfilter;
            public string tcScripfilter;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The in-process and remote method names match here; only the receiving
                        // object differs between the two paths.
                        completion.mResult = new BLL.bllDematShareDeletion(client.CurrentUserObj).getPhysicalSharesForDelete(tcPhysicalsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.getPhysicalSharesForDelete(tcPhysicalsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // Delivered through getPhysicalSharesForDeleteCompleted on the dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public GetPhysicalSharesForDeleteWork work;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((work.client.getPhysicalSharesForDeleteCompleted != null)) {
                        work.client.getPhysicalSharesForDeleteCompleted.Invoke(work.client, new getPhysicalSharesForDeleteCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries an XML file name, a transaction date, and client and scrip codes for the
        /// physical-trade delete step. The result is a string.
        /// </summary>
        private sealed class SetPhysicaltradesfordeleteWork {
            public DayToDayServiceClient client;
            public string tcXmlFilename;
            public System.DateTime tdTransactionDate;
            public string tcClientCode;
            public string tcScripCode;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // bllDematShareDeletion.setPhysicaltradesfordelete and the remote
                        // setPhysicaltradesfordelete take the same four arguments in the same
                        // order.
                        completion.mResult = new BLL.bllDematShareDeletion(client.CurrentUserObj).setPhysicaltradesfordelete(tcXmlFilename, tdTransactionDate, tcClientCode, tcScripCode);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.setPhysicaltradesfordelete(tcXmlFilename, tdTransactionDate, tcClientCode, tcScripCode);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // The string result from setPhysicaltradesfordelete, or the error, goes to the
                // dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public SetPhysicaltradesfordeleteWork work;
                public System.Exception _Exception;
                public string mResult;
                
                public void Raise() {
                    if ((work.client.setPhysicaltradesfordeleteCompleted != null)) {
                        work.client.setPhysicaltradesfordeleteCompleted.Invoke(work.client, new setPhysicaltradesfordeleteCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries a settlement list for the settlement lock check. The result is a string.
        /// </summary>
        private sealed class CheckSettleLockWork {
            public DayToDayServiceClient client;
            /// <summary>
            /// Despite the tc prefix that other classes use for strings, this field is a List of
            /// Model.getSettlementMaster, and it is passed to both paths as that list.
            /// </summary>
            public System.Collections.Generic.List<Model.getSettlementMaster> tcSettlementfilter;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // In-process this calls CheckSettlementLockForDelete, while the remote
                        // operation is the shorter CheckSettleLock.
                        completion.mResult = new BLL.bllDematShareDeletion(client.CurrentUserObj).CheckSettlementLockForDelete(tcSettlementfilter);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.CheckSettleLock(tcSettlementfilter);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // The outcome reaches CheckSettleLockCompleted through the dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public CheckSettleLockWork work;
                public System.Exception _Exception;
                public string mResult;
                
                public void Raise() {
                    if ((work.client.CheckSettleLockCompleted != null)) {
                        work.client.CheckSettleLockCompleted.Invoke(work.client, new CheckSettleLockCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries one Model.modDematshareInOutEdit object as the only request argument. The result
        /// is a clsZipFile.
        /// </summary>
        private sealed class GetDematShareEditionDetWork {
            public DayToDayServiceClient client;
            public Model.modDematshareInOutEdit param;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The in-process path moves to a third business class,
                        // bllDematshareInOutEdit, built for the current user like the others.
                        completion.mResult = new BLL.bllDematshareInOutEdit(client.CurrentUserObj).getDematShareEditionDet(param);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.getDematShareEditionDet(param);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // The clsZipFile result, or the error, is queued for
                // getDematShareEditionDetCompleted.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public GetDematShareEditionDetWork work;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((work.client.getDematShareEditionDetCompleted != null)) {
                        work.client.getDematShareEditionDetCompleted.Invoke(work.client, new getDematShareEditionDetCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries a single DematshareInOutEditDet for the zoom-level detail fetch. The result is a
        /// clsZipFile.
        /// </summary>
        private sealed class GetDematShareEditionDetZoomWork {
            public DayToDayServiceClient client;
            public Model.DematshareInOutEditDet listDematEditition;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Same business class as the edition detail fetch. The method names on
                        // both paths are identical.
                        completion.mResult = new BLL.bllDematshareInOutEdit(client.CurrentUserObj).getDematShareEditionDetZoom(listDematEditition);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.getDematShareEditionDetZoom(listDematEditition);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // Delivered through getDematShareEditionDetZoomCompleted.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public GetDematShareEditionDetZoomWork work;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((work.client.getDematShareEditionDetZoomCompleted != null)) {
                        work.client.getDematShareEditionDetZoomCompleted.Invoke(work.client, new getDematShareEditionDetZoomCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries four save arguments: a header DematshareInOutEditDet, the current zoom rows, the
        /// edit parameters, and the rows marked deleted. The result is a string.
        /// </summary>
        private sealed class SaveDematShareEditionDetWork {
            public DayToDayServiceClient client;
            public Model.DematshareInOutEditDet listDematEdititionparam;
            /// <summary>
            /// Rows passed second. This field and listdeleteditems below share the same list type.
            /// </summary>
            public System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listDematEditition;
            public Model.modDematshareInOutEdit param;
            /// <summary>
            /// Rows passed fourth. Because its type matches listDematEditition, swapping the two
            /// lists would still compile but would save and delete the wrong rows.
            /// </summary>
            public System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listdeleteditems;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Argument order on both paths: header, current rows, parameters, deleted
                        // rows.
                        completion.mResult = new BLL.bllDematshareInOutEdit(client.CurrentUserObj).SaveDematShareEditionDet(listDematEdititionparam, listDematEditition, param, listdeleteditems);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.SaveDematShareEditionDet(listDematEdititionparam, listDematEditition, param, listdeleteditems);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // The save's string result, or the error, is queued for
                // SaveDematShareEditionDetCompleted.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public SaveDematShareEditionDetWork work;
                public System.Exception _Exception;
                public string mResult;
                
                public void Raise() {
                    if ((work.client.SaveDematShareEditionDetCompleted != null)) {
                        work.client.SaveDematShareEditionDetCompleted.Invoke(work.client, new SaveDematShareEditionDetCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries the cash and FO strings, a caller tag and a filter for the auto demat client
        /// list. The result is a clsZipFile.
        /// </summary>
        private sealed class AutoDematCllistWork {
            public DayToDayServiceClient client;
            public string tcCashstring;
            public string tcFostring;
            public string CalledFrom;
            public string lcFilter;
            public object userState;
            
            public void Run() {
                DayToDayServiceClient proxy;
                Completion completion = new Completion();
                completion.work = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // A fourth business class, bllAutoDematModification, serves the in-process
                        // path. Its getAutoDematModiCllist method maps to the remote
                        // AutoDematCllist.
                        completion.mResult = new BLL.bllAutoDematModification(client.CurrentUserObj).getAutoDematModiCllist(tcCashstring, tcFostring, CalledFrom, lcFilter);
                    }
                    else {
                        proxy = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = proxy.AutoDematCllist(tcCashstring, tcFostring, CalledFrom, lcFilter);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // Delivered through AutoDematCllistCompleted on the dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise), new object[0]);
            }
            
            internal sealed class Completion {
                public AutoDematCllistWork work;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((work.client.AutoDematCllistCompleted != null)) {
                        work.client.AutoDematCllistCompleted.Invoke(work.client, new AutoDematCllistCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, work.userState));
                    }
                }
            }
        }
        
        private sealed partial class DematTransactionDataWork {
            /// <summary>
            /// Holds the same demat filter set as GetDematTransactionforDeleteWork except Option,
            /// together with the owning client and userState. The declarations here are fields
            /// only.
            /// </summary>
            public DayToDayServiceClient client;
            public string tcDematsettlementfilter;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcClientfilter;
            public string tcScripfilter;
            public string tcMethod;
            public string tcTrantype;
            public string tcDepository;
            public string tcExcashsettlementfilter;
            public string tchecklockstatus;
            public object userState;
        }
    }
}
