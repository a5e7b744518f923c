/*
 * Runs master-data operations in the background for a WPF client and reports each result through a
 * completion event on the owning MasterServiceClient. Each private nested call class holds one
 * operation's arguments and a caller token. Its Run method does the work in one of two ways:
 * in-process business-layer objects when the owner's TwoTier flag is set, or otherwise a new proxy
 * from ServiceFactory. Run gathers the return value, any out or ref values and any exception into
 * a per-call Outcome, then queues Outcome.Raise on the application dispatcher, which fires the
 * matching event with the caller's token. Several lookups also read and write the owner's
 * RoleButton and RoleButtonArrey fields, so calls that run at the same time share that state. Run
 * reads the argument fields directly without checking them, so they must be filled in before Run
 * is called.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        private sealed partial class ChargecodedetCall {
            /// <summary>
            /// Owning client. Run reads its TwoTier flag and CurrentUserObj, and Raise reads
            /// ChargecodedetCompleted from it and passes it as the event sender.
            /// </summary>
            public MasterServiceClient asbw;
            /// <summary>
            /// Charge code passed unchanged to Chargecodedet on whichever path Run takes.
            /// </summary>
            public string tcChargeCode;
            /// <summary>
            /// Caller token that Run does not read; it comes back in the event args so the handler
            /// can match this result to the request that started it.
            /// </summary>
            public object userState;
            /// <summary>
            /// Runs on a worker thread and never throws: any failure from either path is caught and
            /// handed to the completion handler instead.
            /// </summary>
            public void Run() {
                // A new Outcome per Run gives each queued Raise its own result and exception, so
                // overlapping calls do not overwrite each other's values.
                ChargecodedetCall.Outcome outcome = new ChargecodedetCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                // mResult is assigned only when Chargecodedet returns, so after an exception the
                // handler sees null here alongside the stored exception.
                outcome.mResult = null;
                try {
                    // TwoTier selects in-process business logic against the database; otherwise
                    // the call goes through a freshly created service client.
                    if (asbw.TwoTier) {
                        // A new business object is created on each call, built from the client's
                        // current user object.
                        outcome.mResult = new BLL.bllSpanShortfallMasterDetails(asbw.CurrentUserObj).Chargecodedet(tcChargeCode);
                    } else {
                        // The remote call goes through a separate proxy from ServiceFactory, not
                        // through this client instance.
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        outcome.mResult = proxy.Chargecodedet(tcChargeCode);
                    }
                } catch (System.Exception ex) {
                    // The exception is kept rather than rethrown; the handler reads it from the
                    // event args instead of a result.
                    outcome._Exception = ex;
                }
                // The completion event is queued onto the WPF dispatcher so handlers can touch UI
                // controls; BeginInvoke returns at once, so Run does not wait for the handler.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            /// <summary>
            /// Holds one call's result or exception until the dispatcher raises the completion
            /// event.
            /// </summary>
            internal sealed class Outcome {
                /// <summary>
                /// Back-reference through which Raise reaches the owning client, its event and the
                /// caller's userState.
                /// </summary>
                public ChargecodedetCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// Return value of Chargecodedet, or null when the call threw.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Runs on the dispatcher thread. It wraps mResult as the only element of the
                /// results array and adds the stored exception and the caller's userState, with the
                /// owning client as sender.
                /// </summary>
                public void Raise() {
                    // The event fires only if a handler is attached; with none, the result and any
                    // exception are dropped silently.
                    if (Call.asbw.ChargecodedetCompleted != null) Call.asbw.ChargecodedetCompleted(Call.asbw, new ChargecodedetCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Terminal lookup. Besides the data it also fills the client's shared RoleButton list,
        /// which the handler receives as the second result.
        /// </summary>
        private sealed class GetTermCall {
            /// <summary>
            /// Owning client. Besides TwoTier and CurrentUserObj, Run also reads and writes its
            /// RoleButton and RoleButtonArrey fields.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Terminal code forwarded unchanged to getTerm on both paths.
            /// </summary>
            public string tcterminalcode;
            /// <summary>
            /// Record number, passed as a double to both paths.
            /// </summary>
            public double lnRecNo;
            public string tcCalledFor;
            /// <summary>
            /// Option name; it is the last argument on both paths.
            /// </summary>
            public string tcoptname;
            public object userState;
            
            /// <summary>
            /// Follows the same shape as ChargecodedetCall.Run and adds one more result, the
            /// role-button list, which is stored both in the Outcome and back on the client.
            /// </summary>
            public void Run() {
                GetTermCall.Outcome outcome = new GetTermCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // Fallback captured before the call starts. If neither branch gets far enough to
                // replace it, this is the list Raise sends.
                outcome.RoleButton = Client.RoleButton;
                try {
                    if (Client.TwoTier) {
                        // The business layer fills RoleButtonArrey by ref, and RoleButton is
                        // rebuilt from it, so both paths leave RoleButton holding the latest role
                        // buttons.
                        outcome.mResult = new BLL.bllTerminal(Client.CurrentUserObj).getTerm(tcterminalcode, lnRecNo, tcCalledFor, ref Client.RoleButtonArrey, tcoptname);
                        // This copy runs only if getTerm returns normally. After an exception
                        // RoleButton keeps the value from an earlier call, and Raise still passes
                        // that stale list to the handler.
                        outcome.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                        // After this assignment, Client.RoleButton and outcome.RoleButton refer to
                        // the same list object, so a later change to that list's contents shows
                        // through both.
                        Client.RoleButton = outcome.RoleButton;
                    } else {
                        // The remote path uses a new proxy from ServiceFactory rather than this
                        // client.
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // The remote path receives the out value in a local list, keeps it in
                        // this call's Outcome, and then copies it into Client.RoleButton.
                        System.Collections.Generic.List<string> roleButton;
                        // The out argument is assigned only if getTerm returns. If it throws, the
                        // two assignments below are skipped and the fallback from the start of Run
                        // stays in the Outcome.
                        outcome.mResult = proxy.getTerm(tcterminalcode, lnRecNo, tcCalledFor, out roleButton, tcoptname);
                        outcome.RoleButton = roleButton;
                        // As on the local path, the client field and this call's Outcome now hold
                        // the same list reference.
                        Client.RoleButton = roleButton;
                    }
                } catch (System.Exception ex) {
                    // The caught exception travels to the handler through the event args; mResult
                    // stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public GetTermCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// Terminal data returned by getTerm, or null after an exception.
                /// </summary>
                public Model.clsZipFile mResult;
                /// <summary>
                /// Role-button list sent to the handler; Raise puts it in the second slot of the
                /// results array.
                /// </summary>
                public System.Collections.Generic.List<string> RoleButton;
                
                /// <summary>
                /// Runs on the dispatcher thread. The results array has two slots: the terminal
                /// data first and the role-button list second.
                /// </summary>
                public void Raise() {
                    // RoleButton is the list this call captured, so later calls that finish in
                    // between do not change what this handler sees.
                    if (Call.Client.getTermCompleted != null) Call.Client.getTermCompleted(Call.Client, new getTermCompletedEventArgs(new object[]{mResult, RoleButton}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Saves a terminal record. The string result is whatever setTerm returns, passed to the
        /// handler unchanged.
        /// </summary>
        private sealed class SetTermCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and the setTermCompleted event.
            /// </summary>
            public MasterServiceClient Client;
            public Model.TerminalEntity o;
            /// <summary>
            /// User action string, forwarded as is; Run does not inspect it.
            /// </summary>
            public string tcUseraction;
            public string tcoptname;
            /// <summary>
            /// Passed through unchanged, fourth on both paths.
            /// </summary>
            public Model.generalsplitmodify splitmodify;
            /// <summary>
            /// Passed through unchanged as the last argument on both paths.
            /// </summary>
            public Model.LoginMessageMaster _LoginMessageMaster;
            /// <summary>
            /// Caller token returned in the event args.
            /// </summary>
            public object userState;
            
            /// <summary>
            /// Same pattern as the lookups: worker-thread call, caught exception, result posted to
            /// the dispatcher.
            /// </summary>
            public void Run() {
                SetTermCall.Outcome outcome = new SetTermCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The local business object takes the five arguments in the same order as
                        // the remote setTerm below.
                        outcome.mResult = new BLL.bllTerminal(Client.CurrentUserObj).setTerm(o, tcUseraction, tcoptname, splitmodify, _LoginMessageMaster);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // A new proxy per call from ServiceFactory performs the remote save.
                        outcome.mResult = proxy.setTerm(o, tcUseraction, tcoptname, splitmodify, _LoginMessageMaster);
                    }
                } catch (System.Exception ex) {
                    // The exception is stored for the handler; Run itself does not rethrow.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public SetTermCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// String returned by setTerm, or null when the call threw.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    // When setTermCompleted has no subscribers, nothing is raised and the returned
                    // string is dropped.
                    if (Call.Client.setTermCompleted != null) Call.Client.setTermCompleted(Call.Client, new setTermCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Reads the user-defined fields for one client code.
        /// </summary>
        private sealed class GetUserdefinedModirecCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and getUserdefinedModirecCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Client code, forwarded unchanged to both paths.
            /// </summary>
            public string tcClientCode;
            public object userState;
            
            public void Run() {
                GetUserdefinedModirecCall.Outcome outcome = new GetUserdefinedModirecCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // In two-tier mode a new client-information business object performs the
                        // read with the current user object.
                        outcome.mResult = new BLL.bllClientInformation(Client.CurrentUserObj).getUserdefinedModirec(tcClientCode);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Otherwise a new proxy from ServiceFactory performs the same read
                        // remotely.
                        outcome.mResult = proxy.getUserdefinedModirec(tcClientCode);
                    }
                } catch (System.Exception ex) {
                    // After an exception mResult stays null and the handler gets the exception
                    // instead.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public GetUserdefinedModirecCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// Data returned by getUserdefinedModirec, or null after an exception.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // Single-element results array; the sender is the owning client and the
                    // caller's userState is passed back.
                    if (Call.Client.getUserdefinedModirecCompleted != null) Call.Client.getUserdefinedModirecCompleted(Call.Client, new getUserdefinedModirecCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Saves the user-defined fields for one client code.
        /// </summary>
        private sealed class UpdateCluserdefinedCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and the completion event.
            /// </summary>
            public MasterServiceClient Client;
            public string tcClientCode;
            /// <summary>
            /// Details object sent with the client code. In two-tier mode the business object
            /// receives this same instance.
            /// </summary>
            public Model.UserdefinedDetailsSC muserdefined;
            public object userState;
            
            public void Run() {
                UpdateCluserdefinedCall.Outcome outcome = new UpdateCluserdefinedCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local save through a new client-information business object.
                        outcome.mResult = new BLL.bllClientInformation(Client.CurrentUserObj).UpdateCluserdefined(tcClientCode, muserdefined);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote save through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.UpdateCluserdefined(tcClientCode, muserdefined);
                    }
                } catch (System.Exception ex) {
                    // The exception is kept for the handler, and mResult stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public UpdateCluserdefinedCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// String returned by UpdateCluserdefined, or null after an exception.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    // The class is named UpdateCluserdefined, but it raises
                    // UpdateUserdefinedrecCompleted, so handlers must subscribe to that event.
                    if (Call.Client.UpdateUserdefinedrecCompleted != null) Call.Client.UpdateUserdefinedrecCompleted(Call.Client, new UpdateUserdefinedrecCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Looks up exchange details for a mutual-fund scrip from the given model.
        /// </summary>
        private sealed class GetMFscripexchangeCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and getMFscripexchangeCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Model object passed as the only argument on both paths.
            /// </summary>
            public Model.modmutualfundSM vmutualfsm;
            public object userState;
            
            public void Run() {
                GetMFscripexchangeCall.Outcome outcome = new GetMFscripexchangeCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local lookup through a new mutual-fund business object.
                        outcome.mResult = new BLL.bllmutualfundSM(Client.CurrentUserObj).getMFscripexchange(vmutualfsm);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote lookup through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.getMFscripexchange(vmutualfsm);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult remains null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public GetMFscripexchangeCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// Data returned by getMFscripexchange, or null after an exception.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // Single-element results array with the caller's userState.
                    if (Call.Client.getMFscripexchangeCompleted != null) Call.Client.getMFscripexchangeCompleted(Call.Client, new getMFscripexchangeCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Fetches file-folder data. Like GetTermCall, it also updates the shared RoleButton list,
        /// and the handler gets it as the second result.
        /// </summary>
        private sealed class InsertfilefetchCall {
            /// <summary>
            /// Owning client. Run reads and writes its RoleButton and RoleButtonArrey fields as
            /// well as TwoTier and CurrentUserObj.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Record number as a double, forwarded unchanged.
            /// </summary>
            public double lnRecNo;
            public string tcCalledfor;
            /// <summary>
            /// CRUD state string, passed last on both paths.
            /// </summary>
            public string CurrCRUDState;
            public object userState;
            
            public void Run() {
                InsertfilefetchCall.Outcome outcome = new InsertfilefetchCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // Fallback list captured before the call. It stays in the Outcome if
                // insertfilefetch throws on either path.
                outcome.RoleButton = Client.RoleButton;
                try {
                    if (Client.TwoTier) {
                        // RoleButtonArrey is passed by ref and then copied into RoleButton; an
                        // exception skips the copy, leaving the old list in place.
                        outcome.mResult = new BLL.bllTerminal(Client.CurrentUserObj).insertfilefetch(lnRecNo, tcCalledfor, ref Client.RoleButtonArrey, CurrCRUDState);
                        // The contents are copied into a new list, so a later call that refills
                        // RoleButtonArrey by ref does not change the list this handler receives.
                        outcome.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                        Client.RoleButton = outcome.RoleButton;
                    } else {
                        // The remote path uses a new proxy from ServiceFactory.
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // The remote out parameter goes to a local list kept in this call's
                        // Outcome, and is then copied into the shared Client.RoleButton.
                        System.Collections.Generic.List<string> roleButton;
                        // roleButton is set only when insertfilefetch returns; if it throws, the
                        // next two lines do not run.
                        outcome.mResult = proxy.insertfilefetch(lnRecNo, tcCalledfor, out roleButton, CurrCRUDState);
                        outcome.RoleButton = roleButton;
                        // The shared client field and this Outcome now refer to the same list.
                        Client.RoleButton = roleButton;
                    }
                } catch (System.Exception ex) {
                    // Stored exception; the handler receives the fallback list and a null result.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public InsertfilefetchCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// Data returned by insertfilefetch, or null after an exception.
                /// </summary>
                public Model.clsZipFile mResult;
                /// <summary>
                /// Role-button list placed in the second slot of the results array.
                /// </summary>
                public System.Collections.Generic.List<string> RoleButton;
                
                public void Raise() {
                    // Two-element results array: the data first, then the role-button list.
                    if (Call.Client.insertfilefetchCompleted != null) Call.Client.insertfilefetchCompleted(Call.Client, new insertfilefetchCompletedEventArgs(new object[]{mResult, RoleButton}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Saves a file-folder record with the given user action; the string result is passed
        /// through as returned.
        /// </summary>
        private sealed class InsertfiledirectCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and insertfiledirectCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// File-directory model sent to both paths as the first argument.
            /// </summary>
            public Model.filedirectory filedirec;
            /// <summary>
            /// User action string, forwarded unchanged.
            /// </summary>
            public string UserAction;
            public object userState;
            
            public void Run() {
                InsertfiledirectCall.Outcome outcome = new InsertfiledirectCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local save through a new terminal business object.
                        outcome.mResult = new BLL.bllTerminal(Client.CurrentUserObj).insertfiledirect(filedirec, UserAction);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote save through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.insertfiledirect(filedirec, UserAction);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public InsertfiledirectCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// String returned by insertfiledirect, or null after an exception.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    // Single-element results array with the caller's userState.
                    if (Call.Client.insertfiledirectCompleted != null) Call.Client.insertfiledirectCompleted(Call.Client, new insertfiledirectCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Reads state tax account details for the given main string.
        /// </summary>
        private sealed class GetStateGstAccDetCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and GetStateGstAccDetCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Main string forwarded unchanged as the only argument.
            /// </summary>
            public string tcMainstring;
            public object userState;
            
            public void Run() {
                GetStateGstAccDetCall.Outcome outcome = new GetStateGstAccDetCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local read through a new hierarchy-master business object.
                        outcome.mResult = new BLL.bllHirerchymaster(Client.CurrentUserObj).GetStateGstAccDet(tcMainstring);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote read through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.GetStateGstAccDet(tcMainstring);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult remains null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public GetStateGstAccDetCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// Data returned by GetStateGstAccDet, or null after an exception.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // Single-element results array; the owning client is the sender.
                    if (Call.Client.GetStateGstAccDetCompleted != null) Call.Client.GetStateGstAccDetCompleted(Call.Client, new GetStateGstAccDetCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Saves a state tax account record.
        /// </summary>
        private sealed class SaveStateGstAccCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and SaveStateGstAccCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Record to save, passed as the only argument on both paths.
            /// </summary>
            public Model.modStateGstAcc param;
            public object userState;
            
            public void Run() {
                SaveStateGstAccCall.Outcome outcome = new SaveStateGstAccCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local save through a new hierarchy-master business object.
                        outcome.mResult = new BLL.bllHirerchymaster(Client.CurrentUserObj).SaveStateGstAcc(param);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote save through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.SaveStateGstAcc(param);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public SaveStateGstAccCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// String returned by SaveStateGstAcc, or null after an exception.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    // Single-element results array with the caller's userState.
                    if (Call.Client.SaveStateGstAccCompleted != null) Call.Client.SaveStateGstAccCompleted(Call.Client, new SaveStateGstAccCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Paged lookup of state accounts. RecordNum may be null, and AllRecords asks for every
        /// row; the total count comes back through vCount.
        /// </summary>
        private sealed class GetStateAccDetailsCall {
            /// <summary>
            /// Owning client. Run reads and writes its role-button fields as well as TwoTier and
            /// CurrentUserObj.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Record number as a nullable int, forwarded unchanged, null included.
            /// </summary>
            public System.Nullable<int> RecordNum;
            /// <summary>
            /// Flag forwarded unchanged next to RecordNum.
            /// </summary>
            public bool AllRecords;
            /// <summary>
            /// Option type and option name are forwarded in this order on both paths.
            /// </summary>
            public string tcOptionType;
            public string tcOptionName;
            public object userState;
            
            public void Run() {
                GetStateAccDetailsCall.Outcome outcome = new GetStateAccDetailsCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // vCount starts at 0, so a failed call reports a count of zero along with the
                // exception.
                outcome.vCount = 0;
                // Fallback list captured before the call; it is what the handler gets if
                // GetStateAccDetails throws.
                outcome.RoleButton = Client.RoleButton;
                try {
                    if (Client.TwoTier) {
                        // The local path takes vCount and the role array by ref, and the copy into
                        // RoleButton follows only on success.
                        outcome.mResult = new BLL.bllHirerchymaster(Client.CurrentUserObj).GetStateAccDetails(RecordNum, AllRecords, tcOptionType, tcOptionName, ref outcome.vCount, ref Client.RoleButtonArrey);
                        // Copies RoleButtonArrey into a new list, so a later refill of that field
                        // does not change this call's list.
                        outcome.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                        // The client field and this Outcome now share one list reference.
                        Client.RoleButton = outcome.RoleButton;
                    } else {
                        // The remote path uses a new proxy from ServiceFactory.
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // The remote signature puts the two out parameters first, unlike the local
                        // one, so argument order differs between the two paths.
                        System.Collections.Generic.List<string> roleButton;
                        outcome.mResult = proxy.GetStateAccDetails(out outcome.vCount, out roleButton, RecordNum, AllRecords, tcOptionType, tcOptionName);
                        // The out list is stored only after the call returns, so it never replaces
                        // the fallback when the call throws.
                        outcome.RoleButton = roleButton;
                        // As on the local path, the client field and this Outcome hold the same
                        // list.
                        Client.RoleButton = roleButton;
                    }
                } catch (System.Exception ex) {
                    // Stored exception; the handler then gets a null result and a count of zero.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public GetStateAccDetailsCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Total row count written by the call; it stays 0 unless the call sets it.
                /// </summary>
                public int vCount;
                /// <summary>
                /// Role-button list placed in the third slot of the results array.
                /// </summary>
                public System.Collections.Generic.List<string> RoleButton;
                
                /// <summary>
                /// For example, a call that returns with a count of 25 gives results {data, 25,
                /// list}. A call that throws before returning gives {null, 0, the list captured at
                /// the start of Run}.
                /// </summary>
                public void Raise() {
                    // The result array order is data, count, then role buttons; the event args
                    // depend on that position.
                    if (Call.Client.GetStateAccDetailsCompleted != null) Call.Client.GetStateAccDetailsCompleted(Call.Client, new GetStateAccDetailsCompletedEventArgs(new object[]{mResult, vCount, RoleButton}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Reads pledge stock that can be unmarked. The margin-account and clear-balance flags are
        /// strings passed through untouched.
        /// </summary>
        private sealed class GetUnMarkPledgeStockCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and getUnMarkPledgeStockCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Pledge code and scrip code are the first two arguments on both paths.
            /// </summary>
            public string tcPledgeCode;
            public string tcScripCode;
            public string tcincludemarginacc;
            public string tcclearbalance;
            public object userState;
            
            public void Run() {
                GetUnMarkPledgeStockCall.Outcome outcome = new GetUnMarkPledgeStockCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local read through a new business-intelligence object, with the four
                        // strings in declared order.
                        outcome.mResult = new BLL.bllBusinessIntel(Client.CurrentUserObj).getUnMarkPledgeStock(tcPledgeCode, tcScripCode, tcincludemarginacc, tcclearbalance);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote read through a new proxy from ServiceFactory, with the same
                        // argument order.
                        outcome.mResult = proxy.getUnMarkPledgeStock(tcPledgeCode, tcScripCode, tcincludemarginacc, tcclearbalance);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public GetUnMarkPledgeStockCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// Data returned by getUnMarkPledgeStock, or null after an exception.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // Single-element results array with the caller's userState.
                    if (Call.Client.getUnMarkPledgeStockCompleted != null) Call.Client.getUnMarkPledgeStockCompleted(Call.Client, new getUnMarkPledgeStockCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Saves the unmark changes for a list of pledge stock rows in one call.
        /// </summary>
        private sealed class SaveUnMarkPledgeStockCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and SaveUnMarkPledgeStockCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// List of rows to save, passed whole as the only argument. In two-tier mode the
            /// business object receives this same list instance.
            /// </summary>
            public System.Collections.Generic.List<Model.modUnMkPledgeStk> lstUnMkPledgeStk;
            public object userState;
            
            public void Run() {
                SaveUnMarkPledgeStockCall.Outcome outcome = new SaveUnMarkPledgeStockCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local save through a new business-intelligence object.
                        outcome.mResult = new BLL.bllBusinessIntel(Client.CurrentUserObj).SaveUnMarkPledgeStock(lstUnMkPledgeStk);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote save through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.SaveUnMarkPledgeStock(lstUnMkPledgeStk);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public SaveUnMarkPledgeStockCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// String returned by SaveUnMarkPledgeStock, or null after an exception.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    // Single-element results array; the owning client is the sender.
                    if (Call.Client.SaveUnMarkPledgeStockCompleted != null) Call.Client.SaveUnMarkPledgeStockCompleted(Call.Client, new SaveUnMarkPledgeStockCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Paged lookup of branch families. Count starts at 0, so a failure reports zero.
        /// </summary>
        private sealed class GetContentBranchFamilyCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and getContentBranchFamilyCompleted.
            /// This call does not touch the role-button fields.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Record number as a nullable int, forwarded unchanged.
            /// </summary>
            public System.Nullable<int> vRecordnumber;
            public bool AllRecords;
            public bool Combo;
            public object userState;
            
            public void Run() {
                GetContentBranchFamilyCall.Outcome outcome = new GetContentBranchFamilyCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // The count is preset so that a call that throws before setting it reports 0.
                outcome.Count = 0;
                try {
                    if (Client.TwoTier) {
                        // Combo is passed as given to both paths; Count comes back by ref locally
                        // and by out remotely.
                        outcome.mResult = new BLL.bllPoacategory(Client.CurrentUserObj).getContentBranchFamily(vRecordnumber, AllRecords, Combo, ref outcome.Count);
                    } else {
                        // The remote path uses a new proxy from ServiceFactory.
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // The out parameter writes straight into the Outcome's Count field.
                        outcome.mResult = proxy.getContentBranchFamily(vRecordnumber, AllRecords, Combo, out outcome.Count);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; the handler gets a null result and the preset count.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public GetContentBranchFamilyCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Row count from either path; it becomes the second slot of the results array.
                /// </summary>
                public int Count;
                
                public void Raise() {
                    // Two-element results array: the data, then the count.
                    if (Call.Client.getContentBranchFamilyCompleted != null) Call.Client.getContentBranchFamilyCompleted(Call.Client, new getContentBranchFamilyCompletedEventArgs(new object[]{mResult, Count}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Category lookup. Its role buttons live in this call's own Outcome rather than the shared
        /// client field, so concurrent calls cannot overwrite them.
        /// </summary>
        private sealed class GetrmscatlookupCall {
            /// <summary>
            /// Owning client, used only for TwoTier, CurrentUserObj and the completion event.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Lookup model passed as the first argument on both paths.
            /// </summary>
            public Model.rmscatlookup rmscat;
            public object userState;
            
            public void Run() {
                GetrmscatlookupCall.Outcome outcome = new GetrmscatlookupCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                // RoleButton starts null, so after a failure the handler gets a null role array
                // and not a stale one.
                outcome.RoleButton = null;
                try {
                    if (Client.TwoTier) {
                        // The ref argument points at the Outcome's own field, which starts as
                        // null, so whatever the business layer assigns lands directly in this
                        // call's Outcome.
                        outcome.mResult = new BLL.bllTerminal(Client.CurrentUserObj).getrmscatlookup(rmscat, ref outcome.RoleButton);
                    } else {
                        // The remote path uses a new proxy from ServiceFactory.
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // The out parameter writes directly into the Outcome, so no shared client
                        // field changes.
                        outcome.mResult = proxy.getrmscatlookup(rmscat, out outcome.RoleButton);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public GetrmscatlookupCall Call;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Role buttons here are a string array, not the List&lt;string&gt; the other
                /// lookups return.
                /// </summary>
                public string[] RoleButton;
                
                public void Raise() {
                    // Two-element results array: the data, then the string array.
                    if (Call.Client.getrmscatlookupCompleted != null) Call.Client.getrmscatlookupCompleted(Call.Client, new getrmscatlookupCompletedEventArgs(new object[]{mResult, RoleButton}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Saves a category record with the user action and the selected list.
        /// </summary>
        private sealed class SetrmscatlookupCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and setrmscatlookupCompleted.
            /// </summary>
            public MasterServiceClient Client;
            public Model.rmscatlookup rmscat;
            /// <summary>
            /// User action string, forwarded unchanged as the second argument.
            /// </summary>
            public string tcUseraction;
            /// <summary>
            /// Selected rows, passed as the third argument on both paths.
            /// </summary>
            public System.Collections.Generic.List<Model.rmscatlookup> listselected;
            public object userState;
            
            public void Run() {
                SetrmscatlookupCall.Outcome outcome = new SetrmscatlookupCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local save through a new terminal business object.
                        outcome.mResult = new BLL.bllTerminal(Client.CurrentUserObj).setrmscatlookup(rmscat, tcUseraction, listselected);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote save through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.setrmscatlookup(rmscat, tcUseraction, listselected);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public SetrmscatlookupCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// String returned by setrmscatlookup, or null after an exception.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    // Single-element results array with the caller's userState.
                    if (Call.Client.setrmscatlookupCompleted != null) Call.Client.setrmscatlookupCompleted(Call.Client, new setrmscatlookupCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Reads child categories; it takes no inputs.
        /// </summary>
        private sealed class GetrmschildcatCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and getrmschildcatCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// The only input is this caller token, which is returned in the event args.
            /// </summary>
            public object userState;
            
            public void Run() {
                GetrmschildcatCall.Outcome outcome = new GetrmschildcatCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local read through a new terminal business object, with no arguments.
                        outcome.mResult = new BLL.bllTerminal(Client.CurrentUserObj).getrmschildcat();
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote read through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.getrmschildcat();
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public GetrmschildcatCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// Data returned by getrmschildcat, or null after an exception.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // Single-element results array; the owning client is the sender.
                    if (Call.Client.getrmschildcatCompleted != null) Call.Client.getrmschildcatCompleted(Call.Client, new getrmschildcatCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Saves a child-category record with the given user action.
        /// </summary>
        private sealed class SetrmschildcatCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and setrmschildcatCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Child-category record, passed first on both paths.
            /// </summary>
            public Model.rmschildcat rmschild;
            /// <summary>
            /// User action string, forwarded unchanged.
            /// </summary>
            public string tcUseraction;
            public object userState;
            
            public void Run() {
                SetrmschildcatCall.Outcome outcome = new SetrmschildcatCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local save through a new terminal business object.
                        outcome.mResult = new BLL.bllTerminal(Client.CurrentUserObj).setrmschildcat(rmschild, tcUseraction);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote save through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.setrmschildcat(rmschild, tcUseraction);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public SetrmschildcatCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// String returned by setrmschildcat, or null after an exception.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    // Single-element results array with the caller's userState.
                    if (Call.Client.setrmschildcatCompleted != null) Call.Client.setrmschildcatCompleted(Call.Client, new setrmschildcatCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Submits pledge changes for a list of rows; unlike the other saves, the result is a
        /// zip-file model, not a string.
        /// </summary>
        private sealed class SubmodifyPledgeCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and submodifyPledgeCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Rows to submit, passed whole as the only argument on both paths.
            /// </summary>
            public System.Collections.Generic.List<Model.modUnMkPledgeStk> lstsubmodifypledge;
            public object userState;
            
            public void Run() {
                SubmodifyPledgeCall.Outcome outcome = new SubmodifyPledgeCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local submit through a new business-intelligence object.
                        outcome.mResult = new BLL.bllBusinessIntel(Client.CurrentUserObj).submodifyPledge(lstsubmodifypledge);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote submit through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.submodifyPledge(lstsubmodifypledge);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public SubmodifyPledgeCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// Zip-file model returned by submodifyPledge, or null after an exception.
                /// </summary>
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // Single-element results array; the owning client is the sender.
                    if (Call.Client.submodifyPledgeCompleted != null) Call.Client.submodifyPledgeCompleted(Call.Client, new submodifyPledgeCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Saves changed pledgee codes for a list of pledge rows.
        /// </summary>
        private sealed class SaveModifyPledgeeCodeCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and SaveModifyPledgeeCodeCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Rows with changed pledgee codes, passed whole as the only argument.
            /// </summary>
            public System.Collections.Generic.List<Model.modUnMkPledgeStk> lstUnMkPledgeStk;
            public object userState;
            
            public void Run() {
                SaveModifyPledgeeCodeCall.Outcome outcome = new SaveModifyPledgeeCodeCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local save through a new business-intelligence object.
                        outcome.mResult = new BLL.bllBusinessIntel(Client.CurrentUserObj).SaveModifyPledgeeCode(lstUnMkPledgeStk);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote save through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.SaveModifyPledgeeCode(lstUnMkPledgeStk);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; mResult stays null.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public SaveModifyPledgeeCodeCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// String returned by SaveModifyPledgeeCode, or null after an exception.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    // Single-element results array with the caller's userState.
                    if (Call.Client.SaveModifyPledgeeCodeCompleted != null) Call.Client.SaveModifyPledgeeCodeCompleted(Call.Client, new SaveModifyPledgeeCodeCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        /// <summary>
        /// Asks whether vDuplicateValue already exists for the field named by vCheckFor; the string
        /// answer is passed on unchanged.
        /// </summary>
        private sealed class CheckDuplicateValueCall {
            /// <summary>
            /// Owning client, used for TwoTier, CurrentUserObj and CheckDuplicateValueCompleted.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Value to check, passed first.
            /// </summary>
            public string vDuplicateValue;
            /// <summary>
            /// Names what to check against, passed second on both paths.
            /// </summary>
            public string vCheckFor;
            public object userState;
            
            public void Run() {
                CheckDuplicateValueCall.Outcome outcome = new CheckDuplicateValueCall.Outcome();
                outcome.Call = this;
                outcome._Exception = null;
                outcome.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Local check through a new client-information business object.
                        outcome.mResult = new BLL.bllClientInformation(Client.CurrentUserObj).CheckDuplicateValue(vDuplicateValue, vCheckFor);
                    } else {
                        MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                        // Remote check through a new proxy from ServiceFactory.
                        outcome.mResult = proxy.CheckDuplicateValue(vDuplicateValue, vCheckFor);
                    }
                } catch (System.Exception ex) {
                    // Stored exception; the handler then gets null instead of an answer.
                    outcome._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(outcome.Raise));
            }
            
            internal sealed class Outcome {
                public CheckDuplicateValueCall Call;
                public System.Exception _Exception;
                /// <summary>
                /// String returned by CheckDuplicateValue, or null after an exception.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    // Single-element results array; the owning client is the sender.
                    if (Call.Client.CheckDuplicateValueCompleted != null) Call.Client.CheckDuplicateValueCompleted(Call.Client, new CheckDuplicateValueCompletedEventArgs(new object[]{mResult}, _Exception, false, Call.userState));
                }
            }
        }
        
        private sealed partial class ClientPanCall {
            /// <summary>
            /// Holds the client code and PAN number for a client PAN call; its Run is defined in
            /// another part of this partial class.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Client code for this call.
            /// </summary>
            public string vClientCode;
            /// <summary>
            /// PAN number stored next to the client code.
            /// </summary>
            public string vPanNo;
            /// <summary>
            /// Caller token kept with the call's inputs, following the same pattern as the other
            /// call classes.
            /// </summary>
            public object userState;
        }
    }
}
