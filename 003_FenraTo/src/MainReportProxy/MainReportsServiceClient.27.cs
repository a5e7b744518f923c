namespace FenraTo.MainReportProxy {
    public partial class MainReportsServiceClient {
        private sealed partial class crd {
            /// <summary>
            /// Runs one getImportPinDtls operation and delivers its outcome through the abxu
            /// handler on the UI thread. The fields it reads (aorf and the three file or option
            /// names) must be set before Run starts. The method runs synchronously on whatever
            /// thread calls it.
            /// </summary>
            public void Run() {
                MainReportsServiceClient serviceClient;
                // The completion carries the result, the error and a back-reference to this call.
                // That lets the dispatcher callback get to the client's handler and userState
                // after Run has returned.
                MainReportsServiceClient.crd.Completion completion = new MainReportsServiceClient.crd.Completion();
                completion.call = this;
                // Error and result start out null, so exactly one of them is set when the call
                // ends. A call that succeeds but returns null still yields a null result with no
                // error.
                completion._Exception = null;
                completion.mResult = null;
                // Any exception from either path, including a failure to create the client, is
                // caught and stored so the UI still gets exactly one completion. A throwing call
                // leaves mResult null, so a handler must check Error before it reads the result.
                try {
                    // In two-tier mode the business logic runs in-process with the current user
                    // object, and no service client is created. In the other mode each call builds
                    // a fresh client from ServiceFactory. Both branches call the same operation
                    // with the same arguments, so the result is the same type either way.
                    if (aorf.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        // A new client is created for every run, and it is not closed or disposed
                        // anywhere in this method.
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.getImportPinDtls(tcFilename, tcOptionName, lcmainfilename);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                // Posted with BeginInvoke rather than Invoke, so this worker thread never blocks
                // on the UI thread. The handler therefore runs later, after Run has already
                // returned. Application.Current must be non-null here; if it is null, the
                // exception is thrown outside the try block and is never reported to the handler.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            /// <summary>
            /// A holder the dispatcher can call with no arguments. Its fields are written on the
            /// worker thread and read only after BeginInvoke, which puts them in order before the
            /// UI thread runs it.
            /// </summary>
            internal sealed class Completion {
                public MainReportsServiceClient.crd call;
                public System.Exception _Exception;
                public string mResult;
                public Completion() {
                }
                public void RaiseCompleted() {
                    // The handler field is tested for null first, so a run that nobody subscribed
                    // to finishes silently. The result is wrapped in a one-element object array,
                    // the shape the generated event args expect. The cancelled flag is always
                    // false because these workers have no cancel path.
                    if((object)call.aorf.abxu != null)call.aorf.abxu(call.aorf, new getImportPinDtlsCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Holds the arguments for one Autoholdsettlementinstruction run. The field order matches
        /// the order of the parameters passed on both paths, so if you add a parameter you must
        /// change the two call sites together. userState is passed back unchanged in the completion
        /// event args.
        /// </summary>
        private sealed class AutoholdsettlementinstructionCall {
            public MainReportsServiceClient client;
            public int tnDatasessionid;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public int tnIgnoreArstatus;
            public System.DateTime tdExecutiondate;
            public string tcDepository;
            public int tnAcrossExchange;
            public int tnIgnoreauction;
            public object userState;
            public AutoholdsettlementinstructionCall() {}
            /// <summary>
            /// Follows the same pattern as the other workers: try the local or remote call, record
            /// either the result or the exception, then post the completion to the UI dispatcher.
            /// The zip result comes back in mResult, and it is null when the call failed.
            /// </summary>
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.AutoholdsettlementinstructionCall.Completion completion = new MainReportsServiceClient.AutoholdsettlementinstructionCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // TwoTier is read again on every run rather than cached, so a mode change on
                    // the client takes effect from the next call.
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.Autoholdsettlementinstruction(tnDatasessionid, tdStartdate, tdEnddate, tnIgnoreArstatus, tdExecutiondate, tcDepository, tnAcrossExchange, tnIgnoreauction);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.AutoholdsettlementinstructionCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    // abxv is invoked with the client as the sender, not this call object. A
                    // handler can therefore tell calls apart only by the userState it receives in
                    // the event args.
                    if((object)call.client.abxv != null)call.client.abxv(call.client, new AutoholdsettlementinstructionCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Takes the same parameters as the settlement instruction call but without
        /// tnIgnoreauction. Passing them in the same order matters, because several of them share
        /// the int and DateTime types and would compile even if swapped.
        /// </summary>
        private sealed class GetInterSettleDeliveryCall {
            public MainReportsServiceClient client;
            public int tnDatasessionid;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public int tnIgnoreArstatus;
            public System.DateTime tdExecutiondate;
            public string tcDepository;
            public int tnAcrossExchange;
            public object userState;
            public GetInterSettleDeliveryCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.GetInterSettleDeliveryCall.Completion completion = new MainReportsServiceClient.GetInterSettleDeliveryCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.getInterSettleDelivery(tnDatasessionid, tdStartdate, tdEnddate, tnIgnoreArstatus, tdExecutiondate, tcDepository, tnAcrossExchange);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.GetInterSettleDeliveryCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abxw != null)call.client.abxw(call.client, new getInterSettleDeliveryCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Saves a hold transfer from an XML file. The name in tcXmlFilename is passed through as
        /// given, with no check here that it exists or is empty. The string result is handed to
        /// abxx as it is.
        /// </summary>
        private sealed class SaveAutoholdtransferCall {
            public MainReportsServiceClient client;
            public string tcXmlFilename;
            public System.DateTime tdTransactiondate;
            public bool tbtransferholdtoBen;
            public System.DateTime tdExecutiondate;
            public object userState;
            public SaveAutoholdtransferCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.SaveAutoholdtransferCall.Completion completion = new MainReportsServiceClient.SaveAutoholdtransferCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.SaveAutoholdtransfer(tcXmlFilename, tdTransactiondate, tbtransferholdtoBen, tdExecutiondate);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.SaveAutoholdtransferCall call;
                public System.Exception _Exception;
                public string mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abxx != null)call.client.abxx(call.client, new SaveAutoholdtransferCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// There are four filter strings and four int switches, and they are passed by position.
        /// The two DateTime-free int pairs, Cdsl and Nsdl, sit next to each other, so a swap would
        /// compile without error.
        /// </summary>
        private sealed class IntersettlementinstructionCall {
            public MainReportsServiceClient client;
            public string tcCashsettlementfilter;
            public string tcPhysicalsettlementfilter;
            public string tcDematsettlementfilter;
            public System.DateTime tdExecutiondate;
            public string tcDematLesssettlementfilter;
            public int tnCdslGrossPayin;
            public int tnNsdlGrosspayin;
            public int tnBenTransfer;
            public int tnPoaTransfer;
            public object userState;
            public IntersettlementinstructionCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.IntersettlementinstructionCall.Completion completion = new MainReportsServiceClient.IntersettlementinstructionCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.Intersettlementinstruction(tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdExecutiondate, tcDematLesssettlementfilter, tnCdslGrossPayin, tnNsdlGrosspayin, tnBenTransfer, tnPoaTransfer);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.IntersettlementinstructionCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abxy != null)call.client.abxy(call.client, new IntersettlementinstructionCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Trade confirmation for F&amp;O. tnSettlement is an int, while the exchange and book type
        /// are strings. Both paths return a clsZipFile to the abxz handler.
        /// </summary>
        private sealed class FoTradeconfirmationCall {
            public MainReportsServiceClient client;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public System.DateTime tdTransactiondate;
            public string tcTradefile;
            public string tcBooktype;
            public string tcExchangeOperation;
            public object userState;
            public FoTradeconfirmationCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.FoTradeconfirmationCall.Completion completion = new MainReportsServiceClient.FoTradeconfirmationCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.FoTradeconfirmation(tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcTradefile, tcBooktype, tcExchangeOperation);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.FoTradeconfirmationCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abxz != null)call.client.abxz(call.client, new FoTradeconfirmationCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Here the local path calls GetImportInactScrip on bllImportHairCut, while the remote path
        /// calls ImportInactScrip. The names differ, but both take the file name and the exchange
        /// in the same order.
        /// </summary>
        private sealed class ImportInactScripCall {
            public MainReportsServiceClient client;
            public string tcFilename;
            public string tcExch;
            public object userState;
            public ImportInactScripCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.ImportInactScripCall.Completion completion = new MainReportsServiceClient.ImportInactScripCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.ImportInactScrip(tcFilename, tcExch);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.ImportInactScripCall call;
                public System.Exception _Exception;
                public string mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abya != null)call.client.abya(call.client, new ImportInactScripCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// A single parameter object is passed to bllJournalRegister or to the service. Param is
        /// shared by reference with the caller in two-tier mode, so changing it before the
        /// completion event may affect a run still in progress.
        /// </summary>
        private sealed class GetBudgetDetailsCall {
            public MainReportsServiceClient client;
            public Model.ModTurnoverSC Param;
            public object userState;
            public GetBudgetDetailsCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.GetBudgetDetailsCall.Completion completion = new MainReportsServiceClient.GetBudgetDetailsCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.getBudgetDetails(Param);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.GetBudgetDetailsCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abyb != null)call.client.abyb(call.client, new getBudgetDetailsCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// inapplybudget is an int flag and icstartmonth is a string. Both go through unchanged, so
        /// any checking of the month format happens only inside the operation.
        /// </summary>
        private sealed class SaveBudgetCall {
            public MainReportsServiceClient client;
            public string tcFilename;
            public int inapplybudget;
            public string icstartmonth;
            public object userState;
            public SaveBudgetCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.SaveBudgetCall.Completion completion = new MainReportsServiceClient.SaveBudgetCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.SaveBudget(tcFilename, inapplybudget, icstartmonth);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.SaveBudgetCall call;
                public System.Exception _Exception;
                public string mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abyc != null)call.client.abyc(call.client, new SaveBudgetCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// The param object is passed as is. In remote mode it is serialised by WCF, so the fields
        /// the service sees are only the serialisable ones.
        /// </summary>
        private sealed class SaveAutointersettleinstCall {
            public MainReportsServiceClient client;
            public Model.ModBreakupParamSC _Param;
            public object userState;
            public SaveAutointersettleinstCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.SaveAutointersettleinstCall.Completion completion = new MainReportsServiceClient.SaveAutointersettleinstCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.SaveAutointersettleinst(_Param);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.SaveAutointersettleinstCall call;
                public System.Exception _Exception;
                public string mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abyd != null)call.client.abyd(call.client, new SaveAutointersettleinstCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Takes no operation arguments; only userState is carried through to the abye event.
        /// </summary>
        private sealed class GetMutFundNotRegisterCall {
            public MainReportsServiceClient client;
            public object userState;
            public GetMutFundNotRegisterCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.GetMutFundNotRegisterCall.Completion completion = new MainReportsServiceClient.GetMutFundNotRegisterCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.getMutFundNotRegister();
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.GetMutFundNotRegisterCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abye != null)call.client.abye(call.client, new getMutFundNotRegisterCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// The margin option list is passed by reference in two-tier mode, so the caller must not
        /// change it until the abyf completion arrives. A null list goes straight through to the
        /// operation without being checked.
        /// </summary>
        private sealed class ImportPTSTInfoCall {
            public MainReportsServiceClient client;
            public string tcFilename;
            public System.DateTime tdTransactionDate;
            public System.Collections.Generic.List<Model.GetMarRiskMonitor> lstMarginOption;
            public object userState;
            public ImportPTSTInfoCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.ImportPTSTInfoCall.Completion completion = new MainReportsServiceClient.ImportPTSTInfoCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.ImportPTSTInfo(tcFilename, tdTransactionDate, lstMarginOption);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.ImportPTSTInfoCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abyf != null)call.client.abyf(call.client, new ImportPTSTInfoCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Takes four DateTime arguments in a row: transaction, start, end and market. Any
        /// reordering compiles but gives wrong results, so keep the call sites in step with the
        /// field list.
        /// </summary>
        private sealed class SubscriptionchargesstatusCall {
            public MainReportsServiceClient client;
            public System.DateTime tdTransactiondate;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public System.DateTime tdMarketdate;
            public string tcOptiontyp;
            public int tnOnlyError;
            public int tnAddmethod;
            public string tcSelection;
            public object userState;
            public SubscriptionchargesstatusCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.SubscriptionchargesstatusCall.Completion completion = new MainReportsServiceClient.SubscriptionchargesstatusCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.Subscriptionchargesstatus(tdTransactiondate, tdStartdate, tdEnddate, tdMarketdate, tcOptiontyp, tnOnlyError, tnAddmethod, tcSelection);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.SubscriptionchargesstatusCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abyg != null)call.client.abyg(call.client, new SubscriptionchargesstatusCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Despite the Save prefix, this returns a clsZipFile rather than the string that the other
        /// Save calls return. Its event args carry that type.
        /// </summary>
        private sealed class SaveSebiExcepCall {
            public MainReportsServiceClient client;
            public Model.ModBreakupParamSC _Param;
            public object userState;
            public SaveSebiExcepCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.SaveSebiExcepCall.Completion completion = new MainReportsServiceClient.SaveSebiExcepCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.SaveSebiExcep(_Param);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.SaveSebiExcepCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abyh != null)call.client.abyh(call.client, new SaveSebiExcepCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// This one and the three calls below all take a ModContractParam and use
        /// bllContractRegister locally. Each raises its own handler field: abym, abyy, abyz and
        /// abyn.
        /// </summary>
        private sealed class SebimtfctrlCall {
            public MainReportsServiceClient client;
            public Model.ModContractParam _Param;
            public object userState;
            public SebimtfctrlCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.SebimtfctrlCall.Completion completion = new MainReportsServiceClient.SebimtfctrlCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.Sebimtfctrl(_Param);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.SebimtfctrlCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abym != null)call.client.abym(call.client, new SebimtfctrlCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        private sealed class SebimtfMalphodoCall {
            public MainReportsServiceClient client;
            public Model.ModContractParam _Param;
            public object userState;
            public SebimtfMalphodoCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.SebimtfMalphodoCall.Completion completion = new MainReportsServiceClient.SebimtfMalphodoCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // The local and remote method names use the SEBIMTF_ form, which differs from
                    // the class name.
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.SEBIMTF_Malphodo(_Param);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.SebimtfMalphodoCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    // abyy, not the next handler in sequence, is the field tied to this call.
                    // Check the event wiring before renaming.
                    if((object)call.client.abyy != null)call.client.abyy(call.client, new SEBIMTF_MalphodoCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        private sealed class SebimtfMalphodoExportCall {
            public MainReportsServiceClient client;
            public Model.ModContractParam _Param;
            public object userState;
            public SebimtfMalphodoExportCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.SebimtfMalphodoExportCall.Completion completion = new MainReportsServiceClient.SebimtfMalphodoExportCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.SEBIMTF_MalphodoExport(_Param);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.SebimtfMalphodoExportCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abyz != null)call.client.abyz(call.client, new SEBIMTF_MalphodoExportCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        private sealed class SebimtfctrlbreakupCall {
            public MainReportsServiceClient client;
            public Model.ModContractParam _Param;
            public object userState;
            public SebimtfctrlbreakupCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.SebimtfctrlbreakupCall.Completion completion = new MainReportsServiceClient.SebimtfctrlbreakupCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.Sebimtfctrlbreakup(_Param);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.SebimtfctrlbreakupCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    if((object)call.client.abyn != null)call.client.abyn(call.client, new SebimtfctrlbreakupCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        /// <summary>
        /// Passes the four GST charge codes, in the order CGST, SGST, IGST, UGST, followed by the
        /// exchange and book type. The remote method name, getprintingchrgdet, is in lower case
        /// while the local one is getPrintingChargesdet.
        /// </summary>
        private sealed class GetPrintingChrgDetCall {
            public MainReportsServiceClient client;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public string tcCgstchargecode;
            public string tcSgstchargecode;
            public string tcIgstchargecode;
            public string tcUgstchargecode;
            public string tcExchangecode;
            public string tcBooktypecode;
            public object userState;
            public GetPrintingChrgDetCall() {}
            public void Run() {
                MainReportsServiceClient serviceClient;
                MainReportsServiceClient.GetPrintingChrgDetCall.Completion completion = new MainReportsServiceClient.GetPrintingChrgDetCall.Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        serviceClient = ServiceFactory.CreateMainReportsClient();
                        completion.mResult = serviceClient.getprintingchrgdet(tdStartdate, tdEnddate, tcCgstchargecode, tcSgstchargecode, tcIgstchargecode, tcUgstchargecode, tcExchangecode, tcBooktypecode);
                    }
                } catch(System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            internal sealed class Completion {
                public MainReportsServiceClient.GetPrintingChrgDetCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Completion() {}
                public void RaiseCompleted() {
                    // The event args type follows the lower-case remote name,
                    // getprintingchrgdetCompletedEventArgs.
                    if((object)call.client.abyi != null)call.client.abyi(call.client, new getprintingchrgdetCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, call.userState));
                }
            }
        }
        private sealed partial class csp {
            /// <summary>
            /// Holds the arguments for a journal voucher run of printing charges. Only the fields
            /// appear here; the four narration strings and the GST codes need to be set by the
            /// caller before the run starts.
            /// </summary>
            public MainReportsServiceClient client;
            public string tcxmlfilename;
            public string tcJvseriescode;
            public string tcDebitac;
            public string tcNarration1;
            public string tcNarration2;
            public string tcNarration3;
            public string tcNarration4;
            public System.DateTime tdJvdate;
            public string tcExchcode;
            public string tcBooktype;
            public string tcCgstchargecode;
            public string tcSgstchargecode;
            public string tcIgstchargecode;
            public string tcUgstchargecode;
            public object userState;
            public csp() {}
        }
    }
}
