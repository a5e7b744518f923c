/*
 * Runs a set of day-to-day service operations and reports each outcome through a Completed event
 * on the owning DayToDayServiceClient. Each nested call class holds the owning client, the
 * operation's arguments and a userState token. Its Execute either calls the matching BLL class
 * in-process under CurrentUserObj when TwoTier is set, or calls the same operation on a second
 * client from ServiceFactory.CreateDayToDayClient. Execute stores the result or the caught
 * exception in a companion completion object and queues that object's raise method on the WPF
 * application dispatcher. The strike price refresh and pledge charges calls also write role button
 * names into the client's shared RoleButton field, which their completions read when the event
 * fires.
 */
namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        private sealed partial class bwz {
            /// <summary>
            /// The owning client supplies TwoTier, CurrentUserObj, both role button fields and the
            /// RefreshStrikePriceCompleted event. The string, bool and int fields below are passed
            /// unchanged to whichever path runs; only their order differs between the two
            /// signatures.
            /// </summary>
            public DayToDayServiceClient andb;
            public string tcCashTransactiontype;
            public string tcCashhavingfilter;
            public string tcCashsettlementfilter;
            public string tcClientfilter;
            public string tcFoTransactiontype;
            public string tcFohavingfilter;
            public string tcFosettlementfilter;
            public string tcNotionalfilter;
            public string tcScripfilter;
            public bool tlIncludebf;
            public bool tlOptionsatprevclose;
            public int tnAngleselection;
            /// <summary>
            /// Handed back unchanged as the user state of the event args; Execute itself never
            /// reads it.
            /// </summary>
            public object userState;
            /// <summary>
            /// Does the work synchronously on the thread that calls it and returns once the event
            /// is queued, without waiting for handlers. Exceptions from either path do not escape
            /// to the caller: they reach handlers as the event's error instead.
            /// </summary>
            public void Execute() {
                // A new completion per run keeps this run's result and exception apart from those
                // of any other run of the same class.
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                // Null remains the reported result when the call throws, so handlers then see a
                // null zip file together with the exception.
                completion.mResult = null;
                try {
                    // TwoTier picks the path. True runs the business layer in this process under
                    // the client's CurrentUserObj. False sends the same request through a service
                    // client.
                    if (andb.TwoTier) {
                        // The BLL takes the role buttons as a ref array near the end of its
                        // argument list. It fills RoleButtonArrey on the owning client itself, not
                        // a local copy.
                        completion.mResult = new BLL.bllNBFCValuation(andb.CurrentUserObj).RefreshStrikePrice(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tcNotionalfilter, tlIncludebf, ref andb.RoleButtonArrey, tlOptionsatprevclose);
                        // Turns the filled array into the list that Raise reports. This line is
                        // skipped when RefreshStrikePrice throws, which leaves RoleButton holding
                        // whatever an earlier call stored. A null array makes the List constructor
                        // throw ArgumentNullException, which the catch below reports as the error.
                        andb.RoleButton = new System.Collections.Generic.List<string>(andb.RoleButtonArrey);
                    } else {
                        // Each non-two-tier run asks the factory for its own client. It is kept in
                        // a local and never stored on this object.
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        // The service signature puts the role buttons first, as an out list
                        // written straight into the owning client's RoleButton field, and the
                        // request arguments after it.
                        completion.mResult = remote.RefreshStrikePrice(out andb.RoleButton, tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tcNotionalfilter, tlIncludebf, tlOptionsatprevclose);
                    }
                } catch (System.Exception ex) {
                    // Catching every exception type, including failures from the factory, means a
                    // failure surfaces as the event's error rather than propagating to Execute's
                    // caller.
                    completion._Exception = ex;
                }
                // BeginInvoke queues Raise on the dispatcher of the running WPF Application and
                // returns without waiting, so handlers run on that dispatcher's thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            /// <summary>
            /// Carries one run's outcome to the dispatcher thread: the originating request (for the
            /// client and userState), the result and any exception.
            /// </summary>
            internal sealed class Completion {
                public bwz call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// When no handler is attached, nothing is raised and the result is simply dropped.
                /// </summary>
                public void Raise() {
                    if (call.andb.RefreshStrikePriceCompleted != null) {
                        // The args array holds the zip file first and the role button list second;
                        // handlers read results by that position. RoleButton is read from the
                        // owning client at raise time, so it reports what the field holds when the
                        // dispatcher runs this, not a copy taken in Execute.
                        call.andb.RefreshStrikePriceCompleted.Invoke(call.andb, new RefreshStrikePriceCompletedEventArgs(new object[] { mResult, call.andb.RoleButton }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One strike price save request. A transaction date, an XML file name, three doubles and
        /// an exchange operation code go in the same order to both paths, and the result is a
        /// string.
        /// </summary>
        private sealed class SaveStrikePriceCall {
            public DayToDayServiceClient client;
            public System.DateTime tdTransactiondate;
            public string tXmlFilename;
            public double tnBonusmultiplier;
            public double tnReductionvalue;
            public string tcExchangeOperation;
            public double tnHavalarate;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                // The string result stays null if either path throws.
                completion.mResult = null;
                try {
                    // In-process path: a new bllNBFCValuation is built per run from
                    // CurrentUserObj, the same BLL class the strike price refresh uses.
                    if (client.TwoTier) {
                        completion.mResult = new BLL.bllNBFCValuation(client.CurrentUserObj).SaveStrikePrice(tdTransactiondate, tXmlFilename, tnBonusmultiplier, tnReductionvalue, tcExchangeOperation, tnHavalarate);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.SaveStrikePrice(tdTransactiondate, tXmlFilename, tnBonusmultiplier, tnReductionvalue, tcExchangeOperation, tnHavalarate);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // Queues the completion so SaveStrikePriceCompleted fires on the dispatcher
                // thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SaveStrikePriceCall call;
                public System.Exception _Exception;
                public string mResult;
                
                public void Raise() {
                    // No handler means no event; otherwise the one-element array carries the
                    // string result at position zero.
                    if (call.client.SaveStrikePriceCompleted != null) {
                        call.client.SaveStrikePriceCompleted.Invoke(call.client, new SaveStrikePriceCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One scrip demerger lookup. It carries a list of BonusallocationSC items plus scrip,
        /// exchange, book type, settlement, a cut-off date and three bools.
        /// </summary>
        private sealed class ScripDemergerCall {
            public DayToDayServiceClient client;
            /// <summary>
            /// A reference type, so on the in-process path getScripDemerger receives this very list
            /// instance. Any change it makes is visible to whoever else holds the list.
            /// </summary>
            public System.Collections.Generic.List<Model.BonusallocationSC> mList;
            public string tcScripcode;
            public string tcExchange;
            public string tcBooktypecode;
            public int tnSettlement;
            public System.DateTime tdUptodt;
            public bool tlMaincompanyclosure;
            public bool tlPoastock;
            public bool tlOnlyPOA;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // Both paths take the nine arguments in identical order, with the list first.
                    if (client.TwoTier) {
                        // Uses bllBonusallocation, which the demerger save call below also uses.
                        completion.mResult = new BLL.bllBonusallocation(client.CurrentUserObj).getScripDemerger(mList, tcScripcode, tcExchange, tcBooktypecode, tnSettlement, tdUptodt, tlMaincompanyclosure, tlPoastock, tlOnlyPOA);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.getScripDemerger(mList, tcScripcode, tcExchange, tcBooktypecode, tnSettlement, tdUptodt, tlMaincompanyclosure, tlPoastock, tlOnlyPOA);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public ScripDemergerCall call;
                public System.Exception _Exception;
                /// <summary>
                /// A zip file model, null when the lookup throws.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (call.client.getScripDemergerCompleted != null) {
                        // Raised through getScripDemergerCompleted with the zip file as the only
                        // result.
                        call.client.getScripDemergerCompleted.Invoke(call.client, new getScripDemergerCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One scrip demerger save request with fourteen arguments, passed in identical order to
        /// the BLL and the service. The main company closure value here is an int, whereas the
        /// lookup call above carries it as a bool.
        /// </summary>
        private sealed class ScripDemergerSaveCall {
            public DayToDayServiceClient client;
            public System.DateTime tdUpdate;
            public string tcExchcode;
            public string tcBooktypecode;
            public string tcTranBooktypecode;
            public int tnSettlement;
            public string tcScripcode;
            public string tcXmlfile;
            public int tnMaincompanyclose;
            public string tcPOABooktypecode;
            public bool tlPoastock;
            public System.DateTime tdEntrydate;
            public bool tlOnlyPoastock;
            public int tnOpensettlement;
            public System.DateTime tdPOADate;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Writes through getScripDemergerSave on a fresh bllBonusallocation and
                        // returns a string.
                        completion.mResult = new BLL.bllBonusallocation(client.CurrentUserObj).getScripDemergerSave(tdUpdate, tcExchcode, tcBooktypecode, tcTranBooktypecode, tnSettlement, tcScripcode, tcXmlfile, tnMaincompanyclose, tcPOABooktypecode, tlPoastock, tdEntrydate, tlOnlyPoastock, tnOpensettlement, tdPOADate);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.getScripDemergerSave(tdUpdate, tcExchcode, tcBooktypecode, tcTranBooktypecode, tnSettlement, tcScripcode, tcXmlfile, tnMaincompanyclose, tcPOABooktypecode, tlPoastock, tdEntrydate, tlOnlyPoastock, tnOpensettlement, tdPOADate);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public ScripDemergerSaveCall call;
                public System.Exception _Exception;
                /// <summary>
                /// String outcome of the save, null if either path throws.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (call.client.getScripDemergerSaveCompleted != null) {
                        call.client.getScripDemergerSaveCompleted.Invoke(call.client, new getScripDemergerSaveCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One execution date detail lookup. The start and end serial numbers are long, while
        /// tnEntireserialno and the two trailing options are int.
        /// </summary>
        private sealed class ChangeExecdateDetCall {
            public DayToDayServiceClient client;
            public string tcDepository;
            public string tcExchangecode;
            public int tnEntireserialno;
            public long tnStartserialno;
            public long tnEndserialno;
            public System.DateTime tdOldExecutiondate;
            public int tnOnlybentoclient;
            public int tnPledgeinstruction;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // bllChExecDate serves both this lookup and the SaveChangeExecDateCall
                        // below.
                        completion.mResult = new BLL.bllChExecDate(client.CurrentUserObj).GetChangeExecdateDet(tcDepository, tcExchangecode, tnEntireserialno, tnStartserialno, tnEndserialno, tdOldExecutiondate, tnOnlybentoclient, tnPledgeinstruction);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.GetChangeExecdateDet(tcDepository, tcExchangecode, tnEntireserialno, tnStartserialno, tnEndserialno, tdOldExecutiondate, tnOnlybentoclient, tnPledgeinstruction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public ChangeExecdateDetCall call;
                public System.Exception _Exception;
                /// <summary>
                /// Zip file result, null when the lookup throws.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (call.client.GetChangeExecdateDetCompleted != null) {
                        call.client.GetChangeExecdateDetCompleted.Invoke(call.client, new GetChangeExecdateDetCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One execution date change request: a new date, a file name, a pledge instruction number
        /// and two strings.
        /// </summary>
        private sealed class SaveChangeExecDateCall {
            public DayToDayServiceClient client;
            public System.DateTime tdNewExecutiondate;
            public string FileName;
            public int tnPledgeinstruction;
            public string tcOptionType;
            public string tcCurrentstatus;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                // A bool cannot be null, so false is the reported result when the call throws.
                // Handlers must check the error to tell a failure from a genuine false return.
                completion.mResult = false;
                try {
                    if (client.TwoTier) {
                        // In-process, SaveChangeExecDate on bllChExecDate produces the bool
                        // directly.
                        completion.mResult = new BLL.bllChExecDate(client.CurrentUserObj).SaveChangeExecDate(tdNewExecutiondate, FileName, tnPledgeinstruction, tcOptionType, tcCurrentstatus);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.SaveChangeExecDate(tdNewExecutiondate, FileName, tnPledgeinstruction, tcOptionType, tcCurrentstatus);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SaveChangeExecDateCall call;
                public System.Exception _Exception;
                /// <summary>
                /// The only completion in this group whose result is a value type.
                /// </summary>
                public bool mResult;
                
                public void Raise() {
                    if (call.client.SaveChangeExecDateCompleted != null) {
                        // The bool is boxed into the single-element args array.
                        call.client.SaveChangeExecDateCompleted.Invoke(call.client, new SaveChangeExecDateCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One stock transfer deletion lookup: an int selector, a settlement filter, a start and
        /// end date, and a scrip filter, in the same order on both paths.
        /// </summary>
        private sealed class GetDeleteStockTransferCall {
            public DayToDayServiceClient client;
            public int nAngleselection;
            public string cDematsettlementfilter;
            public System.DateTime dStartdate;
            public System.DateTime dEnddate;
            public string cScripfilter;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // bllDeleteStockTransfer handles both this lookup and
                        // SetDeleteStockTransferCall.
                        completion.mResult = new BLL.bllDeleteStockTransfer(client.CurrentUserObj).getDeleteStockTransfer(nAngleselection, cDematsettlementfilter, dStartdate, dEnddate, cScripfilter);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.getDeleteStockTransfer(nAngleselection, cDematsettlementfilter, dStartdate, dEnddate, cScripfilter);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public GetDeleteStockTransferCall call;
                public System.Exception _Exception;
                /// <summary>
                /// Zip file result, null when the lookup throws.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (call.client.getDeleteStockTransferCompleted != null) {
                        call.client.getDeleteStockTransferCompleted.Invoke(call.client, new getDeleteStockTransferCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One stock transfer deletion commit. It carries a single file name string and yields a
        /// string.
        /// </summary>
        private sealed class SetDeleteStockTransferCall {
            public DayToDayServiceClient client;
            public string cTradexmlfile;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // setDeleteStockTransfer is the write counterpart of
                        // getDeleteStockTransfer on the same BLL class.
                        completion.mResult = new BLL.bllDeleteStockTransfer(client.CurrentUserObj).setDeleteStockTransfer(cTradexmlfile);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.setDeleteStockTransfer(cTradexmlfile);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SetDeleteStockTransferCall call;
                public System.Exception _Exception;
                /// <summary>
                /// String outcome, null if either path throws.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (call.client.setDeleteStockTransferCompleted != null) {
                        call.client.setDeleteStockTransferCompleted.Invoke(call.client, new setDeleteStockTransferCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One save request for saveSEBIMtfOTP: a file name, a machine IP string and a done-at
        /// string, in that order on both paths.
        /// </summary>
        private sealed class SaveSEBIMtfOTPCall {
            public DayToDayServiceClient client;
            public string cTradexmlfile;
            public string tcMachineIP;
            public string tcDoneAt;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // This call goes to bllTransactionBook, unlike the neighbouring calls.
                        completion.mResult = new BLL.bllTransactionBook(client.CurrentUserObj).saveSEBIMtfOTP(cTradexmlfile, tcMachineIP, tcDoneAt);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.saveSEBIMtfOTP(cTradexmlfile, tcMachineIP, tcDoneAt);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SaveSEBIMtfOTPCall call;
                public System.Exception _Exception;
                /// <summary>
                /// String outcome of the save, null if the call throws.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (call.client.saveSEBIMtfOTPCompleted != null) {
                        call.client.saveSEBIMtfOTPCompleted.Invoke(call.client, new saveSEBIMtfOTPCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One pool-to-pool transfer save. An XML file name, execution and transaction dates,
        /// client code, scrip code and option type are passed in that order.
        /// </summary>
        private sealed class SavePooltoPooltransferCall {
            public DayToDayServiceClient client;
            public string tcXmlFilename;
            public System.DateTime tdExecutiondate;
            public System.DateTime tdTransactionDate;
            public string tcClientCode;
            public string tcScripCode;
            public string tcOptionType;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The in-process path goes through bllDematShareDeletion.
                        completion.mResult = new BLL.bllDematShareDeletion(client.CurrentUserObj).SavePooltoPooltransfer(tcXmlFilename, tdExecutiondate, tdTransactionDate, tcClientCode, tcScripCode, tcOptionType);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.SavePooltoPooltransfer(tcXmlFilename, tdExecutiondate, tdTransactionDate, tcClientCode, tcScripCode, tcOptionType);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SavePooltoPooltransferCall call;
                public System.Exception _Exception;
                /// <summary>
                /// String outcome, null when either path throws.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (call.client.SavePooltoPooltransferCompleted != null) {
                        call.client.SavePooltoPooltransferCompleted.Invoke(call.client, new SavePooltoPooltransferCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One pledge charges detail lookup. It takes no request arguments; besides the zip file
        /// result it reports the client's role buttons, as the strike price refresh does.
        /// </summary>
        private sealed class PledgeChargesDetailCall {
            public DayToDayServiceClient client;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The ref argument fills RoleButtonArrey; the next line copies it into
                        // RoleButton so that the event reports the role buttons of this call.
                        completion.mResult = new BLL.bllPledgeCharges(client.CurrentUserObj).getPledgeChargesDetail(ref client.RoleButtonArrey);
                        client.RoleButton = new System.Collections.Generic.List<string>(client.RoleButtonArrey);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        // The service path writes the role buttons straight into client.RoleButton
                        // through the out argument, with no array step.
                        completion.mResult = remote.getPledgeChargesDetail(out client.RoleButton);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public PledgeChargesDetailCall call;
                public System.Exception _Exception;
                /// <summary>
                /// Zip file result, null when the lookup throws.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (call.client.getPledgeChargesDetailCompleted != null) {
                        // The role button list is the second array element and is read from the
                        // client when the event fires. A run that threw before assigning it
                        // reports the list left by an earlier call.
                        call.client.getPledgeChargesDetailCompleted.Invoke(call.client, new getPledgeChargesDetailCompletedEventArgs(new object[] { mResult, call.client.RoleButton }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One pledgee charges processing request, carried as a single WriteOffExProcParam model
        /// object.
        /// </summary>
        private sealed class ExProcPldgeeChargesCall {
            public DayToDayServiceClient client;
            public Model.WriteOffExProcParam vGetWriteOffExProcExeParm;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // In-process, bllPledgeCharges receives this same parameter instance.
                        completion.mResult = new BLL.bllPledgeCharges(client.CurrentUserObj).ExProcPldgeeCharges(vGetWriteOffExProcExeParm);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.ExProcPldgeeCharges(vGetWriteOffExProcExeParm);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public ExProcPldgeeChargesCall call;
                public System.Exception _Exception;
                /// <summary>
                /// Zip file result, null if processing throws.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (call.client.ExProcPldgeeChargesCompleted != null) {
                        call.client.ExProcPldgeeChargesCompleted.Invoke(call.client, new ExProcPldgeeChargesCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One depository lookup by the Dpcode string, yielding a string.
        /// </summary>
        private sealed class DepositoryCall {
            public DayToDayServiceClient client;
            public string Dpcode;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Uses bllLDClassLibrary's getDepository in-process.
                        completion.mResult = new BLL.bllLDClassLibrary(client.CurrentUserObj).getDepository(Dpcode);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.getDepository(Dpcode);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public DepositoryCall call;
                public System.Exception _Exception;
                /// <summary>
                /// String result, null when the lookup throws.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (call.client.getDepositoryCompleted != null) {
                        call.client.getDepositoryCompleted.Invoke(call.client, new getDepositoryCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One quarterly summary request with four int arguments, passed in the same order to both
        /// paths.
        /// </summary>
        private sealed class SEBQtrlySummaryCall {
            public DayToDayServiceClient client;
            public int tnConsiderassettle;
            public int tnIgnoreinstitution;
            public int tnIgnoreSubbroker;
            public int tnIgnoreclientwithzero;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Served in-process by bllNBFCValuation, the same class as the strike
                        // price calls.
                        completion.mResult = new BLL.bllNBFCValuation(client.CurrentUserObj).getSEBQtrlySummary(tnConsiderassettle, tnIgnoreinstitution, tnIgnoreSubbroker, tnIgnoreclientwithzero);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.getSEBQtrlySummary(tnConsiderassettle, tnIgnoreinstitution, tnIgnoreSubbroker, tnIgnoreclientwithzero);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public SEBQtrlySummaryCall call;
                public System.Exception _Exception;
                /// <summary>
                /// Zip file result, null when the request throws.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (call.client.getSEBQtrlySummaryCompleted != null) {
                        call.client.getSEBQtrlySummaryCompleted.Invoke(call.client, new getSEBQtrlySummaryCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One turnover charges detail lookup keyed by a single option string.
        /// </summary>
        private sealed class TurnoverChargesDetailsCall {
            public DayToDayServiceClient client;
            public string tcOption;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The BLL method is bllTurnoverChargesRefundFill, while the service
                        // operation for the same request is getTurnoverChargesDetails.
                        completion.mResult = new BLL.bllTurnoverChargesRefund(client.CurrentUserObj).bllTurnoverChargesRefundFill(tcOption);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.getTurnoverChargesDetails(tcOption);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public TurnoverChargesDetailsCall call;
                public System.Exception _Exception;
                /// <summary>
                /// Zip file result, null when the lookup throws.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (call.client.getTurnoverChargesDetailsCompleted != null) {
                        call.client.getTurnoverChargesDetailsCompleted.Invoke(call.client, new getTurnoverChargesDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One turnover charges refund run. It takes a getTurnChargesRefund model and produces a
        /// zip file result plus six further outputs, all stored on the completion.
        /// </summary>
        private sealed class TurnoChargesRefundDetailsCall {
            public DayToDayServiceClient client;
            public Model.getTurnChargesRefund TurnChargesRefund;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                // Outputs start as null (SaveFile) and empty strings. Any output not written
                // before a throw is reported with that starting value rather than a leftover one.
                completion.SaveFile = null;
                completion.tcOutputfile = string.Empty;
                completion.jvSaveFileMsg = string.Empty;
                completion.jvFileSave = string.Empty;
                completion.dpFileSave = string.Empty;
                completion.CsvFileName = string.Empty;
                try {
                    if (client.TwoTier) {
                        // The BLL takes the request first and the six outputs as ref arguments,
                        // writing straight into the completion's fields.
                        completion.mResult = new BLL.bllTurnoverChargesRefund(client.CurrentUserObj).getTurnChargesRefund(TurnChargesRefund, ref completion.tcOutputfile, ref completion.SaveFile, ref completion.jvSaveFileMsg, ref completion.jvFileSave, ref completion.dpFileSave, ref completion.CsvFileName);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        // The service signature lists the six outputs first, as out arguments, and
                        // the request last. C# requires the callee to assign every out argument
                        // before a normal return.
                        completion.mResult = remote.getTurnoChargesRefundDetails(out completion.tcOutputfile, out completion.SaveFile, out completion.jvSaveFileMsg, out completion.jvFileSave, out completion.dpFileSave, out completion.CsvFileName, TurnChargesRefund);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public TurnoChargesRefundDetailsCall call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// A second zip file produced alongside mResult.
                /// </summary>
                public Model.clsZipFile SaveFile;
                public string tcOutputfile;
                public string jvSaveFileMsg;
                public string jvFileSave;
                public string dpFileSave;
                public string CsvFileName;
                
                public void Raise() {
                    if (call.client.getTurnoChargesRefundDetailsCompleted != null) {
                        // Array order is mResult, tcOutputfile, SaveFile, jvSaveFileMsg,
                        // jvFileSave, dpFileSave, CsvFileName. This follows the call signatures,
                        // not the field order above, and handlers read results by these positions.
                        call.client.getTurnoChargesRefundDetailsCompleted.Invoke(call.client, new getTurnoChargesRefundDetailsCompletedEventArgs(new object[] { mResult, tcOutputfile, SaveFile, jvSaveFileMsg, jvFileSave, dpFileSave, CsvFileName }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One product F&amp;O brokerage request, using the same getTurnChargesRefund model type as
        /// the refund call above.
        /// </summary>
        private sealed class ProductFOBrokerageCall {
            public DayToDayServiceClient client;
            public Model.getTurnChargesRefund TurnChargesRefund;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The BLL method is GetProductBrokerage, while the service operation is
                        // getProductFOBrokerage.
                        completion.mResult = new BLL.bllTurnoverChargesRefund(client.CurrentUserObj).GetProductBrokerage(TurnChargesRefund);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.getProductFOBrokerage(TurnChargesRefund);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public ProductFOBrokerageCall call;
                public System.Exception _Exception;
                /// <summary>
                /// String result, null when either path throws.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (call.client.getProductFOBrokerageCompleted != null) {
                        call.client.getProductFOBrokerageCompleted.Invoke(call.client, new getProductFOBrokerageCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// One branch list lookup with no request arguments.
        /// </summary>
        private sealed class BranchListCall {
            public DayToDayServiceClient client;
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.call = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Served in-process by bllDeliveryRequest, which also backs the client
                        // list lookup in byj.
                        completion.mResult = new BLL.bllDeliveryRequest(client.CurrentUserObj).getBranchList();
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.getBranchList();
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                public BranchListCall call;
                public System.Exception _Exception;
                /// <summary>
                /// Zip file result, null when the lookup throws.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (call.client.getBranchListCompleted != null) {
                        // Raised through getBranchListCompleted with the zip file as the only
                        // result.
                        call.client.getBranchListCompleted.Invoke(call.client, new getBranchListCompletedEventArgs(new object[] { mResult }, _Exception, false, call.userState));
                    }
                }
            }
        }
        
        private sealed partial class byj {
            /// <summary>
            /// byj is one client list lookup. anfv is the owning client, and ClientName and
            /// BranchCode go in that order to getClientList on both paths.
            /// </summary>
            public DayToDayServiceClient anfv;
            public string ClientName;
            public string BranchCode;
            public object userState;
            
            public void Execute() {
                // byk plays the completion role for byj; anfx points back to this request so the
                // raise method can reach the client and userState.
                byk completion = new byk();
                completion.anfx = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (anfv.TwoTier) {
                        // Calls bllDeliveryRequest.getClientList with the name first and the
                        // branch code second.
                        completion.mResult = new BLL.bllDeliveryRequest(anfv.CurrentUserObj).getClientList(ClientName, BranchCode);
                    } else {
                        DayToDayServiceClient remote = ServiceFactory.CreateDayToDayClient();
                        completion.mResult = remote.getClientList(ClientName, BranchCode);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // Queues anfy, byk's raise method, on the dispatcher, as the other calls queue
                // Raise.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.anfy));
            }
            
            internal sealed partial class byk {
                public byj anfx;
                public System.Exception _Exception;
                /// <summary>
                /// Zip file result, null when the lookup throws.
                /// </summary>
                public Model.clsZipFile mResult;

                /// <summary>
                /// Fires getClientListCompleted from the owning client anfv with the zip file as
                /// the single result, or does nothing if no handler is attached.
                /// </summary>
                public void anfy() {
                    if (anfx.anfv.getClientListCompleted != null) {
                        anfx.anfv.getClientListCompleted.Invoke(anfx.anfv, new getClientListCompletedEventArgs(new object[] { mResult }, _Exception, false, anfx.userState));
                    }
                }
            }
        }
    }
}
