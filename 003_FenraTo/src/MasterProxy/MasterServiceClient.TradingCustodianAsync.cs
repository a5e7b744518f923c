/*
 * Runs master-data reads and writes off the UI thread and reports each outcome through a matching
 * Completed event on the owning MasterServiceClient. Each nested call class holds the inputs of
 * one request plus the caller's userState. Its Run method picks a path on the client's TwoTier
 * flag: true calls a BLL class in this process with CurrentUserObj, false calls the same operation
 * through a new proxy from ServiceFactory.CreateMasterClient. Any exception from either path is
 * caught and stored beside the result instead of being thrown. Run then queues its completion
 * object on the WPF application dispatcher, whose raise method builds the event args on the UI
 * thread. Reads that return a role-button list write the client's shared RoleButton field, and
 * each completion reads that field again when it builds its event args.
 */
namespace FenraTo.MasterProxy {

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {

        private sealed partial class ddd {
            /// <summary>
            /// Owning client. Run reads its TwoTier and CurrentUserObj, and the completion raises
            /// getClientlisttableCompleted on it, so it has to be set before Run is called.
            /// </summary>
            public MasterServiceClient appd;
            /// <summary>
            /// Bank code, passed unchanged to getClientlisttable on whichever path Run takes.
            /// </summary>
            public string lcBankcode;
            /// <summary>
            /// Caller token that Run never reads. It only returns to the caller as the UserState of
            /// the event args, so a handler can tell which request a result belongs to.
            /// </summary>
            public object userState;
            /// <summary>
            /// Does the work synchronously on the calling thread and returns once the completion is
            /// queued. BeginInvoke only queues, so the event fires later when the dispatcher
            /// reaches it, even when Run itself runs on the UI thread.
            /// </summary>
            public void Run() {
                // Only assigned on the remote path. A new proxy is made for every call instead of
                // reusing the owning client.
                MasterServiceClient client;
                // The dispatcher delegate takes no arguments, so result, error and a link back to
                // this call object all ride on the completion instance.
                MasterServiceClient.ddd.Completion completion = new MasterServiceClient.ddd.Completion();
                completion.Owner = this;
                // Both fields default to null anyway. A completion with neither set means the
                // operation returned null without throwing.
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // True keeps the work in process through the business layer. False goes over
                    // the service proxy. Both branches yield a Model.clsZipFile, so the completion
                    // does not care which path ran.
                    if (appd.TwoTier) {
                        completion.mResult = new BLL.bllVoucharSeriesMaster(appd.CurrentUserObj).getClientlisttable(lcBankcode);
                    } else {
                        // The factory result is a local, so nothing outside this method sees or
                        // reuses the proxy.
                        client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.getClientlisttable(lcBankcode);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // This line sits outside the try. If there is no current Application or
                // dispatcher, the exception leaves Run and no event is raised for this request.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            /// <summary>
            /// Delivers one finished request. Owner gives access to both the owning client and the
            /// caller's userState.
            /// </summary>
            internal sealed class Completion {
                public MasterServiceClient.ddd Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                /// <summary>
                /// Runs on the dispatcher thread. With no handler attached, the result and any
                /// error are dropped without notice.
                /// </summary>
                public void RaiseCompleted() {
                    if (Owner.appd.getClientlisttableCompleted != null) {
                        // The results array has a single slot, the zip payload at index 0. The
                        // cancelled flag is always passed as false.
                        Owner.appd.getClientlisttableCompleted(Owner.appd, new getClientlisttableCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Branch CTC limit read with no query input. Besides the payload, it refreshes the owning
        /// client's role-button list, which the completion forwards as a second result.
        /// </summary>
        private sealed class GetBranchCTCLimitCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Returned untouched as UserState in getBranchCTCLimitCompletedEventArgs.
            /// </summary>
            public object userState;

            /// <summary>
            /// Same flow as the other calls, plus a write to the client's RoleButton field on
            /// success. That field is shared by every list read in this class.
            /// </summary>
            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetBranchCTCLimitCall.Completion completion = new MasterServiceClient.GetBranchCTCLimitCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // In process, the BLL fills the client's RoleButtonArrey through ref and the
                    // next line rebuilds RoleButton from it, so both fields agree afterwards.
                    // Remotely, only RoleButton is written and RoleButtonArrey keeps its old
                    // contents.
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllBranchCTCLlimit(Client.CurrentUserObj).getBranchCTCLimit(ref Client.RoleButtonArrey);
                        // A new List is built from the array rather than wrapping it. If the BLL
                        // leaves RoleButtonArrey null, the List constructor throws
                        // ArgumentNullException after mResult is already assigned, so the event
                        // carries both a payload and an error.
                        Client.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // The out target is the owning client's field itself. The returned list
                        // replaces RoleButton for every later reader, including completions of
                        // other requests still waiting in the dispatcher queue.
                        completion.mResult = client.getBranchCTCLimit(out Client.RoleButton);
                    }
                } catch (System.Exception ex) {
                    // An exception thrown after the out assignment has started can leave
                    // RoleButton already changed even though the event reports an error.
                    completion._Exception = ex;
                }
                // Queued without waiting, so this worker finishes before any handler sees the
                // result.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            /// <summary>
            /// Carries the zip payload only. The role-button list is not copied here but read from
            /// the client at raise time.
            /// </summary>
            internal sealed class Completion {
                public MasterServiceClient.GetBranchCTCLimitCall Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                /// <summary>
                /// No handler means the refreshed RoleButton stays on the client while the payload
                /// is discarded.
                /// </summary>
                public void RaiseCompleted() {
                    if (Owner.Client.getBranchCTCLimitCompleted != null) {
                        // Index 0 is the payload and index 1 is RoleButton as it stands when the
                        // dispatcher runs this, not when Run finished. If another list read
                        // completed in between, handlers see that read's list.
                        Owner.Client.getBranchCTCLimitCompleted(Owner.Client, new getBranchCTCLimitCompletedEventArgs(new object[] { mResult, Owner.Client.RoleButton }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Branch CTC limit write. A parameter object and an action string go straight to
        /// ExProcBranchCTCLimit, and the reply is a string, not a zip payload.
        /// </summary>
        private sealed class ExProcBranchCTCLimitCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Forwarded as-is on both paths. Nothing here checks it, so a null reaches the BLL or
            /// the proxy unchanged.
            /// </summary>
            public Model.BranchCTCLimitParam vGetProcBranchCTCLimit;
            /// <summary>
            /// Forwarded verbatim next to the parameter object. Its accepted values are decided by
            /// the operation, not by this class.
            /// </summary>
            public string UserAction;
            public object userState;

            /// <summary>
            /// Unlike the list reads, this leaves RoleButton and RoleButtonArrey untouched, so it
            /// cannot disturb a queued list completion.
            /// </summary>
            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.ExProcBranchCTCLimitCall.Completion completion = new MasterServiceClient.ExProcBranchCTCLimitCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // The in-process branch builds a fresh bllBranchCTCLlimit per call, as the
                    // read does, so no BLL state carries over between requests.
                    if (Client.TwoTier) {
                        completion.mResult = new BLL.bllBranchCTCLlimit(Client.CurrentUserObj).ExProcBranchCTCLimit(vGetProcBranchCTCLimit, UserAction);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // The remote path gets the same two arguments in the same order as the
                        // in-process one.
                        completion.mResult = client.ExProcBranchCTCLimit(vGetProcBranchCTCLimit, UserAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.ExProcBranchCTCLimitCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// String result, so handlers find a string at index 0. It is null when the call
                /// threw or returned nothing.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.ExProcBranchCTCLimitCompleted != null) {
                        // Only one result slot. The cancelled flag is always false.
                        Owner.Client.ExProcBranchCTCLimitCompleted(Owner.Client, new ExProcBranchCTCLimitCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// NEA terminal read. It follows the branch limit read step for step, role-button refresh
        /// included, but uses bllNEATreaminal in process and raises getNEATeminalregCompleted.
        /// </summary>
        private sealed class GetNEATeminalregCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Returned as UserState on getNEATeminalregCompletedEventArgs.
            /// </summary>
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetNEATeminalregCall.Completion completion = new MasterServiceClient.GetNEATeminalregCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The ref argument is the client's RoleButtonArrey, so the BLL writes
                        // straight into the client's state before the next line copies it into
                        // RoleButton.
                        completion.mResult = new BLL.bllNEATreaminal(Client.CurrentUserObj).getNEATeminalreg(ref Client.RoleButtonArrey);
                        Client.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // Writes RoleButton through out and leaves RoleButtonArrey as it was, so
                        // the two fields can differ after a remote call.
                        completion.mResult = client.getNEATeminalreg(out Client.RoleButton);
                    }
                } catch (System.Exception ex) {
                    // Any error lands here. RoleButton may still have been written before it was
                    // thrown.
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.GetNEATeminalregCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// Zip payload from getNEATeminalreg. The accompanying role list is not stored on
                /// the completion.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.getNEATeminalregCompleted != null) {
                        // Two results, the payload and the client's current RoleButton, in that
                        // order.
                        Owner.Client.getNEATeminalregCompleted(Owner.Client, new getNEATeminalregCompletedEventArgs(new object[] { mResult, Owner.Client.RoleButton }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// NEA terminal write: a NEATerminalParam and an action string in, a string reply out.
        /// </summary>
        private sealed class ExProcNeatMastCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Passed unchanged to ExProcNeatMast on either path.
            /// </summary>
            public Model.NEATerminalParam vGetProcNeatParam;
            /// <summary>
            /// Second argument of ExProcNeatMast, kept in the same position on both paths.
            /// </summary>
            public string UserAction;
            public object userState;

            /// <summary>
            /// Role-button fields are not touched here.
            /// </summary>
            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.ExProcNeatMastCall.Completion completion = new MasterServiceClient.ExProcNeatMastCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Creates a new bllNEATreaminal with the current user object for each
                        // call.
                        completion.mResult = new BLL.bllNEATreaminal(Client.CurrentUserObj).ExProcNeatMast(vGetProcNeatParam, UserAction);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // Remote counterpart with the same signature as the in-process call.
                        completion.mResult = client.ExProcNeatMast(vGetProcNeatParam, UserAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.ExProcNeatMastCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// String reply at index 0 of the results array.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.ExProcNeatMastCompleted != null) {
                        // The event args wrap only the string reply, the stored error and the
                        // caller token.
                        Owner.Client.ExProcNeatMastCompleted(Owner.Client, new ExProcNeatMastCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// NBFC POA client slip book read with no input, returning a zip payload plus a refreshed
        /// role-button list.
        /// </summary>
        private sealed class GetNBFCPoaClientSlipBookMasterCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Echoed back as UserState on the completed event.
            /// </summary>
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetNBFCPoaClientSlipBookMasterCall.Completion completion = new MasterServiceClient.GetNBFCPoaClientSlipBookMasterCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // In process, bllNBFCPoaClientSlipBMast fills RoleButtonArrey through ref.
                        // The next line then rebuilds RoleButton as a new list from that array.
                        completion.mResult = new BLL.bllNBFCPoaClientSlipBMast(Client.CurrentUserObj).getNBFCPoaClientSlipBookMaster(ref Client.RoleButtonArrey);
                        // Throws if the array is left null, after mResult is already set.
                        Client.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // The remote read writes RoleButton directly through out.
                        completion.mResult = client.getNBFCPoaClientSlipBookMaster(out Client.RoleButton);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.GetNBFCPoaClientSlipBookMasterCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// Payload only. The role list comes from the client when the event is built.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.getNBFCPoaClientSlipBookMasterCompleted != null) {
                        // Index 1 is read from the shared field at raise time.
                        Owner.Client.getNBFCPoaClientSlipBookMasterCompleted(Owner.Client, new getNBFCPoaClientSlipBookMasterCompletedEventArgs(new object[] { mResult, Owner.Client.RoleButton }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Client master lookup keyed by a single string. In process it uses the same BLL class as
        /// the slip book read, but it does not touch role buttons.
        /// </summary>
        private sealed class GetClientMasterCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Search string forwarded unchanged to getClientMaster on both paths.
            /// </summary>
            public string tcMainstring;
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetClientMasterCall.Completion completion = new MasterServiceClient.GetClientMasterCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Shares bllNBFCPoaClientSlipBMast with the slip book read and its write,
                        // each call making its own instance.
                        completion.mResult = new BLL.bllNBFCPoaClientSlipBMast(Client.CurrentUserObj).getClientMaster(tcMainstring);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // Remote call with the same single string argument.
                        completion.mResult = client.getClientMaster(tcMainstring);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.GetClientMasterCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// Zip payload, left null when the call fails.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.getClientMasterCompleted != null) {
                        // One result slot. There is no role-button entry for this lookup.
                        Owner.Client.getClientMasterCompleted(Owner.Client, new getClientMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// NBFC POA slip book write: a getNBFCpoaslipParam and an action string go in, and a string
        /// comes back.
        /// </summary>
        private sealed class ExProcNbfcpoaSlipMastCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Forwarded as-is to ExProcNbfcpoaSlipMast.
            /// </summary>
            public Model.getNBFCpoaslipParam vGetProcsNbfcpoaParam;
            /// <summary>
            /// Passed as the second argument on both paths.
            /// </summary>
            public string UserAction;
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.ExProcNbfcpoaSlipMastCall.Completion completion = new MasterServiceClient.ExProcNbfcpoaSlipMastCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // In process through a new bllNBFCPoaClientSlipBMast built with
                        // CurrentUserObj.
                        completion.mResult = new BLL.bllNBFCPoaClientSlipBMast(Client.CurrentUserObj).ExProcNbfcpoaSlipMast(vGetProcsNbfcpoaParam, UserAction);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // The remote path mirrors the in-process call argument for argument.
                        completion.mResult = client.ExProcNbfcpoaSlipMast(vGetProcsNbfcpoaParam, UserAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.ExProcNbfcpoaSlipMastCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// String reply for handlers at index 0.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.ExProcNbfcpoaSlipMastCompleted != null) {
                        // Raised only when a handler is attached. Otherwise the reply is lost.
                        Owner.Client.ExProcNbfcpoaSlipMastCompleted(Owner.Client, new ExProcNbfcpoaSlipMastCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Trading member read with no input. The in-process method is getTradingmemberMaster while
        /// the remote one is getTradingmemberdetails, and both feed
        /// getTradingmemberdetailsCompleted.
        /// </summary>
        private sealed class GetTradingmemberdetailsCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Echoed back to the handler as UserState.
            /// </summary>
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetTradingmemberdetailsCall.Completion completion = new MasterServiceClient.GetTradingmemberdetailsCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The BLL writes the client's RoleButtonArrey through ref. The following
                        // copy keeps RoleButton in step with it.
                        completion.mResult = new BLL.bllTradingmemberMaster(Client.CurrentUserObj).getTradingmemberMaster(ref Client.RoleButtonArrey);
                        Client.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // Only RoleButton is replaced on this path.
                        completion.mResult = client.getTradingmemberdetails(out Client.RoleButton);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.GetTradingmemberdetailsCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// Zip payload. The role list travels through the client field instead.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.getTradingmemberdetailsCompleted != null) {
                        // The payload and the client's RoleButton at raise time fill the two
                        // result slots.
                        Owner.Client.getTradingmemberdetailsCompleted(Owner.Client, new getTradingmemberdetailsCompletedEventArgs(new object[] { mResult, Owner.Client.RoleButton }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Trading member write that hands a TradingMemberParam and an action string to
        /// ExProcTradingmemberMast and returns its string.
        /// </summary>
        private sealed class ExProcTradingmemberMastCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Forwarded unchanged, with no checks here.
            /// </summary>
            public Model.TradingMemberParam vGetProcsTradingMemParam;
            /// <summary>
            /// Forwarded unchanged as the second argument.
            /// </summary>
            public string UserAction;
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.ExProcTradingmemberMastCall.Completion completion = new MasterServiceClient.ExProcTradingmemberMastCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // A fresh bllTradingmemberMaster per call, built with the current user
                        // object.
                        completion.mResult = new BLL.bllTradingmemberMaster(Client.CurrentUserObj).ExProcTradingmemberMast(vGetProcsTradingMemParam, UserAction);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // Same operation name and arguments on the remote proxy.
                        completion.mResult = client.ExProcTradingmemberMast(vGetProcsTradingMemParam, UserAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.ExProcTradingmemberMastCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// String reply, null after a failure.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.ExProcTradingmemberMastCompleted != null) {
                        // Single result slot plus the stored error and caller token.
                        Owner.Client.ExProcTradingmemberMastCompleted(Owner.Client, new ExProcTradingmemberMastCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Trading client lookup by one string through bllTradingmemberMaster or the proxy. It has
        /// no role-button side effect.
        /// </summary>
        private sealed class GetTraidingClientDetailsCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Query string passed unchanged to getTraidingClientDetails.
            /// </summary>
            public string tcMainstring;
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetTraidingClientDetailsCall.Completion completion = new MasterServiceClient.GetTraidingClientDetailsCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Uses the same BLL class as the trading member read, in a new instance.
                        completion.mResult = new BLL.bllTradingmemberMaster(Client.CurrentUserObj).getTraidingClientDetails(tcMainstring);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // The remote call takes the identical single argument.
                        completion.mResult = client.getTraidingClientDetails(tcMainstring);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.GetTraidingClientDetailsCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// Zip payload for index 0.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.getTraidingClientDetailsCompleted != null) {
                        // Handlers receive just the payload.
                        Owner.Client.getTraidingClientDetailsCompleted(Owner.Client, new getTraidingClientDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// User-defined SMS message read, selected by one option string.
        /// </summary>
        private sealed class GetSMSUseddefinedmessageCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Option value forwarded unchanged on both paths to getSMSUseddefinedmessage.
            /// </summary>
            public string OptionTyp;
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetSMSUseddefinedmessageCall.Completion completion = new MasterServiceClient.GetSMSUseddefinedmessageCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // In process through a new bllSMSuseddefinedmesseage with CurrentUserObj.
                        completion.mResult = new BLL.bllSMSuseddefinedmesseage(Client.CurrentUserObj).getSMSUseddefinedmessage(OptionTyp);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // Remote variant with the same option string.
                        completion.mResult = client.getSMSUseddefinedmessage(OptionTyp);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.GetSMSUseddefinedmessageCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// Zip payload holding the read result.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.getSMSUseddefinedmessageCompleted != null) {
                        // Only the payload is returned, with no role-button list.
                        Owner.Client.getSMSUseddefinedmessageCompleted(Owner.Client, new getSMSUseddefinedmessageCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// User-defined SMS save. It sends a file name and an option string and gets a string back.
        /// </summary>
        private sealed class SMSuseddefinedSaveCall {
            public MasterServiceClient Client;
            /// <summary>
            /// First argument of SMSuseddefinedSave on both paths.
            /// </summary>
            public string SaveFileName;
            /// <summary>
            /// Second argument. The order must match SaveFileName first, then OptTyp.
            /// </summary>
            public string OptTyp;
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.SMSuseddefinedSaveCall.Completion completion = new MasterServiceClient.SMSuseddefinedSaveCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Uses the same BLL class as the SMS message read, in a new instance.
                        completion.mResult = new BLL.bllSMSuseddefinedmesseage(Client.CurrentUserObj).SMSuseddefinedSave(SaveFileName, OptTyp);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // The remote save keeps the same argument order.
                        completion.mResult = client.SMSuseddefinedSave(SaveFileName, OptTyp);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.SMSuseddefinedSaveCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// String reply from the save, null if it threw.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.SMSuseddefinedSaveCompleted != null) {
                        // The reply lands at index 0 of SMSuseddefinedSaveCompletedEventArgs.
                        Owner.Client.SMSuseddefinedSaveCompleted(Owner.Client, new SMSuseddefinedSaveCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Custodian read with no input. It returns a zip payload and refreshes the client's role
        /// buttons.
        /// </summary>
        private sealed class GetCustodianCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Echoed back through getCustodianCompletedEventArgs.
            /// </summary>
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetCustodianCall.Completion completion = new MasterServiceClient.GetCustodianCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // bllCustodian fills RoleButtonArrey through ref, then RoleButton is
                        // rebuilt from it so both hold the same entries.
                        completion.mResult = new BLL.bllCustodian(Client.CurrentUserObj).getCustodian(ref Client.RoleButtonArrey);
                        Client.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // Remote path: RoleButton comes back through out and RoleButtonArrey is
                        // untouched.
                        completion.mResult = client.getCustodian(out Client.RoleButton);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.GetCustodianCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// Zip payload only.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.getCustodianCompleted != null) {
                        // Index 1 reflects RoleButton when the dispatcher runs this, which a later
                        // list read may already have replaced.
                        Owner.Client.getCustodianCompleted(Owner.Client, new getCustodianCompletedEventArgs(new object[] { mResult, Owner.Client.RoleButton }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Client list lookup by one string. In process it uses bllCustodian, with no role-button
        /// side effect.
        /// </summary>
        private sealed class GetClientListCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Query string forwarded unchanged to getClientList.
            /// </summary>
            public string tcMainstring;
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetClientListCall.Completion completion = new MasterServiceClient.GetClientListCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // Shares bllCustodian with the custodian read and write, each in its own
                        // instance.
                        completion.mResult = new BLL.bllCustodian(Client.CurrentUserObj).getClientList(tcMainstring);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // The remote call has the same single argument.
                        completion.mResult = client.getClientList(tcMainstring);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.GetClientListCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// Zip payload at index 0.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.getClientListCompleted != null) {
                        // One result slot, no role list.
                        Owner.Client.getClientListCompleted(Owner.Client, new getClientListCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Custodian write with a CustodianParam and an action string, returning a string.
        /// </summary>
        private sealed class ExProcCustdionMastCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Forwarded unchanged to ExProcCustdionMast.
            /// </summary>
            public Model.CustodianParam vGetProcCustodianParam;
            /// <summary>
            /// Second argument on both paths.
            /// </summary>
            public string UserAction;
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.ExProcCustdionMastCall.Completion completion = new MasterServiceClient.ExProcCustdionMastCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // A new bllCustodian built with CurrentUserObj.
                        completion.mResult = new BLL.bllCustodian(Client.CurrentUserObj).ExProcCustdionMast(vGetProcCustodianParam, UserAction);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // The remote path calls ExProcCustdionMast with the same two values.
                        completion.mResult = client.ExProcCustdionMast(vGetProcCustodianParam, UserAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.ExProcCustdionMastCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// String reply for the handler.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.ExProcCustdionMastCompleted != null) {
                        // Args carry the reply, the stored error and the caller token.
                        Owner.Client.ExProcCustdionMastCompleted(Owner.Client, new ExProcCustdionMastCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// POA category read with no input. It returns a zip payload and refreshes role buttons on
        /// the client.
        /// </summary>
        private sealed class GetPoacategoryCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Returned as UserState on getPoacategoryCompleted.
            /// </summary>
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetPoacategoryCall.Completion completion = new MasterServiceClient.GetPoacategoryCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // bllPoacategory writes the client's RoleButtonArrey through ref before
                        // the copy on the next line.
                        completion.mResult = new BLL.bllPoacategory(Client.CurrentUserObj).getPoacategory(ref Client.RoleButtonArrey);
                        Client.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // Out assignment straight into the client's RoleButton.
                        completion.mResult = client.getPoacategory(out Client.RoleButton);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.GetPoacategoryCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// Zip payload. The role list is read from the client later.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.getPoacategoryCompleted != null) {
                        // Two result slots: payload, then the current RoleButton.
                        Owner.Client.getPoacategoryCompleted(Owner.Client, new getPoacategoryCompletedEventArgs(new object[] { mResult, Owner.Client.RoleButton }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// POA category write that sends a PoacategoryParam and an action string and receives a
        /// string.
        /// </summary>
        private sealed class ExProcPoacatMastCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Passed unchanged to ExProcPoacatMast.
            /// </summary>
            public Model.PoacategoryParam vGetProcPoacatParam;
            /// <summary>
            /// Second argument on both paths.
            /// </summary>
            public string UserAction;
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.ExProcPoacatMastCall.Completion completion = new MasterServiceClient.ExProcPoacatMastCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // A new bllPoacategory instance per call.
                        completion.mResult = new BLL.bllPoacategory(Client.CurrentUserObj).ExProcPoacatMast(vGetProcPoacatParam, UserAction);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // The remote proxy gets the same two arguments.
                        completion.mResult = client.ExProcPoacatMast(vGetProcPoacatParam, UserAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.ExProcPoacatMastCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// String reply at index 0.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.ExProcPoacatMastCompleted != null) {
                        // Single result slot.
                        Owner.Client.ExProcPoacatMastCompleted(Owner.Client, new ExProcPoacatMastCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Employer read that takes an action string and also refreshes role buttons. It is the
        /// only list read here with an extra input.
        /// </summary>
        private sealed class GetEmployerCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Passed after the role-button argument, so it is the second parameter of getEmployer
            /// on both paths.
            /// </summary>
            public string tcUseraction;
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetEmployerCall.Completion completion = new MasterServiceClient.GetEmployerCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // The ref array comes first and tcUseraction second. RoleButton is then
                        // rebuilt from the filled array.
                        completion.mResult = new BLL.bllEmployerMaster(Client.CurrentUserObj).getEmployer(ref Client.RoleButtonArrey, tcUseraction);
                        Client.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // The remote call keeps the same order, with out RoleButton first and the
                        // action string second.
                        completion.mResult = client.getEmployer(out Client.RoleButton, tcUseraction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.GetEmployerCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// Zip payload from getEmployer.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.getEmployerCompleted != null) {
                        // Payload and the client's current RoleButton fill indexes 0 and 1.
                        Owner.Client.getEmployerCompleted(Owner.Client, new getEmployerCompletedEventArgs(new object[] { mResult, Owner.Client.RoleButton }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Employer write with an EmployerParam and an action string, returning a string.
        /// </summary>
        private sealed class ExProcEmpMastCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Forwarded unchanged to ExProcEmpMast.
            /// </summary>
            public Model.EmployerParam vGetProcEmpParam;
            /// <summary>
            /// Second argument on both paths.
            /// </summary>
            public string UserAction;
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.ExProcEmpMastCall.Completion completion = new MasterServiceClient.ExProcEmpMastCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // A new bllEmployerMaster built with CurrentUserObj.
                        completion.mResult = new BLL.bllEmployerMaster(Client.CurrentUserObj).ExProcEmpMast(vGetProcEmpParam, UserAction);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // Same call shape on the remote proxy.
                        completion.mResult = client.ExProcEmpMast(vGetProcEmpParam, UserAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.ExProcEmpMastCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// String reply, null on failure.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.ExProcEmpMastCompleted != null) {
                        // Args hold the reply, the error and the caller token.
                        Owner.Client.ExProcEmpMastCompleted(Owner.Client, new ExProcEmpMastCompletedEventArgs(new object[] { mResult }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Prospective client read with no input. It returns a zip payload and refreshes the
        /// client's role buttons.
        /// </summary>
        private sealed class GetProspClientDetailsCall {
            public MasterServiceClient Client;
            /// <summary>
            /// Echoed back as UserState.
            /// </summary>
            public object userState;

            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.GetProspClientDetailsCall.Completion completion = new MasterServiceClient.GetProspClientDetailsCall.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // bllProspClientMast fills RoleButtonArrey through ref, and the next line
                        // copies it into RoleButton.
                        completion.mResult = new BLL.bllProspClientMast(Client.CurrentUserObj).getProspClientDetails(ref Client.RoleButtonArrey);
                        Client.RoleButton = new System.Collections.Generic.List<string>(Client.RoleButtonArrey);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // Remote path writes RoleButton through out only.
                        completion.mResult = client.getProspClientDetails(out Client.RoleButton);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted), new object[0]);
            }

            internal sealed class Completion {
                public MasterServiceClient.GetProspClientDetailsCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// Zip payload at index 0.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (Owner.Client.getProspClientDetailsCompleted != null) {
                        // Index 1 is the client's RoleButton at raise time.
                        Owner.Client.getProspClientDetailsCompleted(Owner.Client, new getProspClientDetailsCompletedEventArgs(new object[] { mResult, Owner.Client.RoleButton }, _Exception, false, Owner.userState));
                    }
                }
            }
        }

        private sealed partial class det {
            /// <summary>
            /// Owning client. Run reads TwoTier and CurrentUserObj from it, and deu raises
            /// ExProcProsClientMastCompleted on it.
            /// </summary>
            public MasterServiceClient Client;
            /// <summary>
            /// Prospective client parameters, forwarded unchanged to ExProcProsClientMast.
            /// </summary>
            public Model.ProspClientMastParam vGetProcPrClientParam;
            /// <summary>
            /// Second argument of ExProcProsClientMast on both paths.
            /// </summary>
            public string UserAction;
            /// <summary>
            /// Caller token, returned as UserState through deu.
            /// </summary>
            public object userState;

            /// <summary>
            /// Same flow as the other write calls. The completion type here is deu, its back-link
            /// is apsl and its raise method is apsm.
            /// </summary>
            public void Run() {
                MasterServiceClient client;
                MasterServiceClient.det.deu completion = new MasterServiceClient.det.deu();
                // apsl is how apsm later reaches the client and userState.
                completion.apsl = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (Client.TwoTier) {
                        // A new bllProspClientMast with the current user object, returning a
                        // string.
                        completion.mResult = new BLL.bllProspClientMast(Client.CurrentUserObj).ExProcProsClientMast(vGetProcPrClientParam, UserAction);
                    } else {
                        client = ServiceFactory.CreateMasterClient();
                        // Remote counterpart with the same two arguments.
                        completion.mResult = client.ExProcProsClientMast(vGetProcPrClientParam, UserAction);
                    }
                } catch (System.Exception ex) {
                    // Any failure is stored on deu instead of being thrown.
                    completion._Exception = ex;
                }
                // Queues apsm, not a RaiseCompleted method. This line is outside the try, like the
                // other calls.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.apsm), new object[0]);
            }
        
            // The completion holder Run fills; apsm raises ExProcProsClientMastCompleted on the UI thread.
            internal sealed class deu {
                public det apsl;
                public System.Exception _Exception;
                /// <summary>
                /// String reply, null when the call threw.
                /// </summary>
                public string mResult;

                public void apsm() {
                    if (this.apsl.Client.ExProcProsClientMastCompleted != null) {
                        // One result slot, cancelled always false, and userState taken from apsl.
                        this.apsl.Client.ExProcProsClientMastCompleted(this.apsl.Client, new ExProcProsClientMastCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.apsl.userState));
                    }
                }
            }
        }
    }
}
