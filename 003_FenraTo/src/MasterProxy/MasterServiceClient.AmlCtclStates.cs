/*
 * Carries out one master-data request per nested state class and reports the outcome through the
 * matching completed event of the owning client. A caller fills a state object's public fields and
 * calls Run. Run uses an in-process BLL object built from client.CurrentUserObj when
 * client.TwoTier is true, and otherwise a service client from ServiceFactory.CreateMasterClient. A
 * failed call's exception is stored rather than thrown, and a Completion object carrying the
 * outcome has its RaiseCompleted posted to the application dispatcher. The list-loading states
 * also write the client's shared RoleButton field, which their events read only when the
 * dispatcher runs the callback.
 */
namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {

        /// <summary>
        /// Holds the inputs for one getSecurityName request. client is the proxy whose event is
        /// raised, and userState is handed back unchanged in the event args so a subscriber can
        /// match a reply to its request. client must be set before Run, because both Run and
        /// RaiseCompleted dereference it.
        /// </summary>
        private sealed class GetSecurityNameState {
            public MasterServiceClient client;
            public string SecurityCode;
            public object userState;

            /// <summary>
            /// Leaves every field at its default; the caller assigns them after construction, and
            /// nothing here checks them.
            /// </summary>
            public GetSecurityNameState() {
            }

            /// <summary>
            /// Does the blocking work on whatever thread calls it and returns once the completion
            /// is queued. An exception from the BLL or service call does not leave this method; it
            /// becomes the event's error instead.
            /// </summary>
            public void Run() {
                // Only assigned in the service branch; the TwoTier branch never touches it.
                MasterServiceClient proxy;
                MasterServiceClient.GetSecurityNameState.Completion completion = new MasterServiceClient.GetSecurityNameState.Completion();
                // The back-reference lets RaiseCompleted reach client and userState later, on the
                // dispatcher thread.
                completion.state = this;
                // These explicit resets mean a call that throws reports a null result together
                // with its error.
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // TwoTier selects the in-process business layer, run with the client's current
                    // user object; false selects the remote service.
                    if (client.TwoTier) {
                        // A new bllDerivativeMVM is built for every request, so no business-layer
                        // instance is reused between calls.
                        completion.mResult = new BLL.bllDerivativeMVM(client.CurrentUserObj).getSecurityName(SecurityCode);
                    } else {
                        // A service client is obtained per request, and the result is taken from
                        // its synchronous return value, not from any event it might raise.
                        proxy = ServiceFactory.CreateMasterClient();
                        completion.mResult = proxy.getSecurityName(SecurityCode);
                    }
                } catch (System.Exception ex) {
                    // Stored, not rethrown: subscribers must inspect the error argument before
                    // relying on mResult, which stays null on this path.
                    completion._Exception = ex;
                }
                // BeginInvoke queues RaiseCompleted on the current WPF application's dispatcher
                // and returns without waiting. Subscribers therefore run on the dispatcher's
                // thread, after Run has already returned.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Snapshot of one call's outcome, built by Run and consumed once by RaiseCompleted on
            /// the dispatcher thread.
            /// </summary>
            internal sealed class Completion {
                public MasterServiceClient.GetSecurityNameState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    // With no subscriber, the outcome is dropped silently. The result goes in as a
                    // one-element array, and the cancelled flag is false because no path here
                    // cancels.
                    if (state.client.getSecurityNameCompleted != null) state.client.getSecurityNameCompleted.Invoke(state.client, new getSecurityNameCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for an AML load. RecordNum may be null and is passed through unchanged, together
        /// with AllRecords and tcCalledFor; neither path here interprets them.
        /// </summary>
        private sealed class GetAMLLoadState {
            public MasterServiceClient client;
            public System.Nullable<int> RecordNum;
            public bool AllRecords;
            public string tcCalledFor;
            public object userState;

            public GetAMLLoadState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetAMLLoadState.Completion completion = new MasterServiceClient.GetAMLLoadState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                // Starts at 0, so a failed call reports a count of 0 alongside its error.
                completion.vCount = 0;
                try {
                    if (client.TwoTier) {
                        // The BLL fills vCount and client.RoleButtonArrey by ref. RoleButtonArrey
                        // lives on the shared client, so every TwoTier load overwrites it.
                        completion.mResult = new BLL.bllAMLProfileMaster(client.CurrentUserObj).GetbllAMLLoad(RecordNum, AllRecords, tcCalledFor, ref completion.vCount, ref client.RoleButtonArrey);
                        // The array is copied into a new list in RoleButton, which is the field
                        // the event reads. If the array is null, the List constructor throws
                        // ArgumentNullException and the catch stores it. mResult already holds the
                        // BLL result at that point, so the event then carries both a result and an
                        // error.
                        client.RoleButton = new System.Collections.Generic.List<string>(client.RoleButtonArrey);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        // The service signature puts its two out parameters first. It writes
                        // client.RoleButton directly, with no array step in between.
                        completion.mResult = proxy.GetAMLLoad(out completion.vCount, out client.RoleButton, RecordNum, AllRecords, tcCalledFor);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // RoleButton is not copied into the completion here, so its value is only fixed
                // when the dispatcher runs RaiseCompleted.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Adds vCount to the single-result shape, carrying the count that the load call
            /// reports.
            /// </summary>
            internal sealed class Completion {
                public MasterServiceClient.GetAMLLoadState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public int vCount;

                public void RaiseCompleted() {
                    // The event array is ordered result, count, role list. The role list is read
                    // from the client at dispatch time. If another load on the same client writes
                    // RoleButton before this callback runs, this event carries that later list. If
                    // the call failed before writing it, the previous list is sent.
                    if (state.client.GetAMLLoadCompleted != null) state.client.GetAMLLoadCompleted.Invoke(state.client, new GetAMLLoadCompletedEventArgs(new object[] {
                        mResult,
                        vCount,
                        state.client.RoleButton}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for an AML DosFile request: output file name, copy count, tcCompnayName (spelled
        /// as the fields are) and tcAction.
        /// </summary>
        private sealed class GetAMLDosFileState {
            public MasterServiceClient client;
            public string tcOutputFileName;
            public int tnNoOfCopies;
            public string tcCompnayName;
            public string tcAction;
            public object userState;

            public GetAMLDosFileState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetAMLDosFileState.Completion completion = new MasterServiceClient.GetAMLDosFileState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The BLL takes tcAction second, while the service takes it last. Each
                        // path's order must be kept when either signature changes, because the
                        // string arguments would still compile in the wrong slots.
                        completion.mResult = new BLL.bllAMLProfileMaster(client.CurrentUserObj).getAMLDosFile(tcOutputFileName, tcAction, tnNoOfCopies, tcCompnayName);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        // Service order is file name, copies, company name, action.
                        completion.mResult = proxy.getAMLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Carries a single clsZipFile result, or null when the call failed.
            /// </summary>
            internal sealed class Completion {
                public MasterServiceClient.GetAMLDosFileState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (state.client.getAMLDosFileCompleted != null) state.client.getAMLDosFileCompleted.Invoke(state.client, new getAMLDosFileCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for an AML profile operation: a Model.GetAMLProfileCode parameter object and the
        /// UserAction string, both passed unchanged.
        /// </summary>
        private sealed class GetAMLProfileCodeeOprState {
            public MasterServiceClient client;
            public Model.GetAMLProfileCode vAMLParam;
            public string UserAction;
            public object userState;

            public GetAMLProfileCodeeOprState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetAMLProfileCodeeOprState.Completion completion = new MasterServiceClient.GetAMLProfileCodeeOprState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // In the TwoTier path, the BLL receives the caller's own parameter object
                        // rather than a separate instance.
                        completion.mResult = new BLL.bllAMLProfileMaster(client.CurrentUserObj).GetbllAMLProfileOpr(vAMLParam, UserAction);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        completion.mResult = proxy.GetAMLProfileCodeeOpr(vAMLParam, UserAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// The result here is a clsZipFile, unlike the terminal operation state further down,
            /// whose result is a string.
            /// </summary>
            internal sealed class Completion {
                public MasterServiceClient.GetAMLProfileCodeeOprState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (state.client.GetAMLProfileCodeeOprCompleted != null) state.client.GetAMLProfileCodeeOprCompleted.Invoke(state.client, new GetAMLProfileCodeeOprCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a holiday load. It follows the AML load shape but adds OptionName, and passes
        /// cALLEDfOR by its name as it stands.
        /// </summary>
        private sealed class GetHolidayState {
            public MasterServiceClient client;
            public System.Nullable<int> RecordNum;
            public bool AllRecords;
            public string cALLEDfOR;
            public string OptionName;
            public object userState;

            public GetHolidayState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetHolidayState.Completion completion = new MasterServiceClient.GetHolidayState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                // Reset so a failing call reports a count of 0.
                completion.count = 0;
                try {
                    if (client.TwoTier) {
                        // The BLL takes OptionName before the two ref outputs, and these calls
                        // share client.RoleButtonArrey with every other TwoTier load on this
                        // client.
                        completion.mResult = new BLL.bllHolidayMaster(client.CurrentUserObj).GetHoliday(RecordNum, AllRecords, cALLEDfOR, OptionName, ref completion.count, ref client.RoleButtonArrey);
                        // Same copy step as the AML load: a null array makes the constructor throw
                        // after mResult is set.
                        client.RoleButton = new System.Collections.Generic.List<string>(client.RoleButtonArrey);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        // The out count and role list come first, then the four inputs in the same
                        // order the BLL uses.
                        completion.mResult = proxy.GetHoliday(out completion.count, out client.RoleButton, RecordNum, AllRecords, cALLEDfOR, OptionName);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Like the AML load completion, it carries a count whose reset value of 0 is what a
            /// failed call reports.
            /// </summary>
            internal sealed class Completion {
                public MasterServiceClient.GetHolidayState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public int count;

                public void RaiseCompleted() {
                    // Reads RoleButton from the shared client at dispatch time, so a later load on
                    // the same client can change what this event sends.
                    if (state.client.GetHolidayCompleted != null) state.client.GetHolidayCompleted.Invoke(state.client, new GetHolidayCompletedEventArgs(new object[] {
                        mResult,
                        count,
                        state.client.RoleButton}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a holiday write: date, description, market, UserAction and OptionName, passed
        /// in the same order on both paths.
        /// </summary>
        private sealed class SetHolidayState {
            public MasterServiceClient client;
            public System.DateTime HoliDate;
            public string HoliDesc;
            public string HoliMarket;
            public string UserAction;
            public string OptionName;
            public object userState;

            public SetHolidayState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.SetHolidayState.Completion completion = new MasterServiceClient.SetHolidayState.Completion();
                completion.state = this;
                completion._Exception = null;
                // The result is a string here, so a failure is reported as a null string plus the
                // error.
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // HoliDate goes to the BLL as the caller's DateTime value, with no
                        // conversion in this class.
                        completion.mResult = new BLL.bllHolidayMaster(client.CurrentUserObj).SetHoliday(HoliDate, HoliDesc, HoliMarket, UserAction, OptionName);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        completion.mResult = proxy.SetHoliday(HoliDate, HoliDesc, HoliMarket, UserAction, OptionName);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.SetHolidayState state;
                public System.Exception _Exception;
                /// <summary>
                /// A string result, unlike the clsZipFile results of the load states.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (state.client.SetHolidayCompleted != null) state.client.SetHolidayCompleted.Invoke(state.client, new SetHolidayCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a holiday DosFile request: the AML DosFile inputs plus OptionName.
        /// </summary>
        private sealed class GetHolidayDosFileState {
            public MasterServiceClient client;
            public string tcOutputFileName;
            public int tnNoOfCopies;
            public string tcCompnayName;
            public string tcAction;
            public string OptionName;
            public object userState;

            public GetHolidayDosFileState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetHolidayDosFileState.Completion completion = new MasterServiceClient.GetHolidayDosFileState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The BLL order puts tcAction second and OptionName last.
                        completion.mResult = new BLL.bllHolidayMaster(client.CurrentUserObj).getHolidayDosFile(tcOutputFileName, tcAction, tnNoOfCopies, tcCompnayName, OptionName);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        // The service order is file name, copies, company name, action, then
                        // OptionName; only OptionName sits in the same position on both paths.
                        completion.mResult = proxy.getHolidayDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, OptionName);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.GetHolidayDosFileState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (state.client.getHolidayDosFileCompleted != null) state.client.getHolidayDosFileCompleted.Invoke(state.client, new getHolidayDosFileCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a CTCL terminal mapping update: five strings, including both tcTerminal and
        /// tcTerminalID.
        /// </summary>
        private sealed class CtclTermMappingUpdateState {
            public MasterServiceClient client;
            public string tcOptionType;
            public string tcExchange;
            public string tcTerminal;
            public string tcTerminalID;
            public string tcDealercode;
            public object userState;

            public CtclTermMappingUpdateState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.CtclTermMappingUpdateState.Completion completion = new MasterServiceClient.CtclTermMappingUpdateState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Both paths take the five strings in one identical order, so the two
                        // calls change together.
                        completion.mResult = new BLL.bllCtclTerminalMaster(client.CurrentUserObj).CtclTermMappingUpdate(tcOptionType, tcExchange, tcTerminal, tcTerminalID, tcDealercode);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        completion.mResult = proxy.CtclTermMappingUpdate(tcOptionType, tcExchange, tcTerminal, tcTerminalID, tcDealercode);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.CtclTermMappingUpdateState state;
                public System.Exception _Exception;
                /// <summary>
                /// A string result, null when the update threw.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (state.client.CtclTermMappingUpdateCompleted != null) state.client.CtclTermMappingUpdateCompleted.Invoke(state.client, new CtclTermMappingUpdateCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a CTCL terminal load: RecordNum may be null, plus AllRecords and
        /// tcOptionType.
        /// </summary>
        private sealed class GetCTCLTerminalLoadState {
            public MasterServiceClient client;
            public System.Nullable<int> RecordNum;
            public bool AllRecords;
            public string tcOptionType;
            public object userState;

            public GetCTCLTerminalLoadState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetCTCLTerminalLoadState.Completion completion = new MasterServiceClient.GetCTCLTerminalLoadState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                // Reset so a failed load reports 0 records.
                completion.count = 0;
                try {
                    if (client.TwoTier) {
                        // The business method is GetbllCtclTerminalLoad while the service method
                        // is getCTCLTerminalLoad; the names differ but the argument roles match.
                        completion.mResult = new BLL.bllCtclTerminalMaster(client.CurrentUserObj).GetbllCtclTerminalLoad(RecordNum, AllRecords, tcOptionType, ref completion.count, ref client.RoleButtonArrey);
                        // Copies the shared array into RoleButton. A null array throws here, after
                        // mResult has already been filled.
                        client.RoleButton = new System.Collections.Generic.List<string>(client.RoleButtonArrey);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        // Out parameters first, then RecordNum, AllRecords and tcOptionType.
                        completion.mResult = proxy.getCTCLTerminalLoad(out completion.count, out client.RoleButton, RecordNum, AllRecords, tcOptionType);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Carries the load's result and count; the role list it reports is not held here but
            /// taken from the client.
            /// </summary>
            internal sealed class Completion {
                public MasterServiceClient.GetCTCLTerminalLoadState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public int count;

                public void RaiseCompleted() {
                    // Result, count and the client's current RoleButton, in that order, as in the
                    // other load states.
                    if (state.client.getCTCLTerminalLoadCompleted != null) state.client.getCTCLTerminalLoadCompleted.Invoke(state.client, new getCTCLTerminalLoadCompletedEventArgs(new object[] {
                        mResult,
                        count,
                        state.client.RoleButton}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a client-name lookup: a single Model.GetCtclTerminalMaster object named
        /// terminal.
        /// </summary>
        private sealed class GetClientNameState {
            public MasterServiceClient client;
            public Model.GetCtclTerminalMaster terminal;
            public object userState;

            public GetClientNameState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetClientNameState.Completion completion = new MasterServiceClient.GetClientNameState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The TwoTier path hands the caller's own terminal object to the BLL.
                        completion.mResult = new BLL.bllCtclTerminalMaster(client.CurrentUserObj).getClientName(terminal);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        completion.mResult = proxy.getClientName(terminal);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.GetClientNameState state;
                public System.Exception _Exception;
                /// <summary>
                /// A clsZipFile result, null when the lookup threw.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (state.client.getClientNameCompleted != null) state.client.getClientNameCompleted.Invoke(state.client, new getClientNameCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a CTCL terminal operation: a Model.GetCtclTerminalMaster parameter and
        /// UserAction.
        /// </summary>
        private sealed class GetCTCLTerminalOprState {
            public MasterServiceClient client;
            public Model.GetCtclTerminalMaster vCTCLParam;
            public string UserAction;
            public object userState;

            public GetCTCLTerminalOprState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetCTCLTerminalOprState.Completion completion = new MasterServiceClient.GetCTCLTerminalOprState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The business method is GetCTCLTerminalOprbll and the service method is
                        // GetCTCLTerminalOpr; both take the parameter object then the action.
                        completion.mResult = new BLL.bllCtclTerminalMaster(client.CurrentUserObj).GetCTCLTerminalOprbll(vCTCLParam, UserAction);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        completion.mResult = proxy.GetCTCLTerminalOpr(vCTCLParam, UserAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.GetCTCLTerminalOprState state;
                public System.Exception _Exception;
                /// <summary>
                /// A string result, unlike the AML profile operation, which returns a clsZipFile.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (state.client.GetCTCLTerminalOprCompleted != null) state.client.GetCTCLTerminalOprCompleted.Invoke(state.client, new GetCTCLTerminalOprCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a whole-terminal request: tcOptionName and tcOptionType.
        /// </summary>
        private sealed class GetWholeCTCLTerminalState {
            public MasterServiceClient client;
            public string tcOptionName;
            public string tcOptionType;
            public object userState;

            public GetWholeCTCLTerminalState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetWholeCTCLTerminalState.Completion completion = new MasterServiceClient.GetWholeCTCLTerminalState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Maps to getWholeCTCLDetailsbll in process and getWholeCTCLTerminal on
                        // the service, with the same two-argument order.
                        completion.mResult = new BLL.bllCtclTerminalMaster(client.CurrentUserObj).getWholeCTCLDetailsbll(tcOptionName, tcOptionType);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        completion.mResult = proxy.getWholeCTCLTerminal(tcOptionName, tcOptionType);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.GetWholeCTCLTerminalState state;
                public System.Exception _Exception;
                /// <summary>
                /// A clsZipFile result, or null after a failure.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (state.client.getWholeCTCLTerminalCompleted != null) state.client.getWholeCTCLTerminalCompleted.Invoke(state.client, new getWholeCTCLTerminalCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a client list search: an int field named angle and a string named str2,
        /// passed on as they stand.
        /// </summary>
        private sealed class GetClientListTableCTCLState {
            public MasterServiceClient client;
            public int angle;
            public string str2;
            public object userState;

            public GetClientListTableCTCLState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetClientListTableCTCLState.Completion completion = new MasterServiceClient.GetClientListTableCTCLState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The business method is getClientListSearch and the service method is
                        // getClientListTableCTCL; both take angle then str2.
                        completion.mResult = new BLL.bllCtclTerminalMaster(client.CurrentUserObj).getClientListSearch(angle, str2);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        completion.mResult = proxy.getClientListTableCTCL(angle, str2);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.GetClientListTableCTCLState state;
                public System.Exception _Exception;
                /// <summary>
                /// A clsZipFile result, or null when the search threw.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (state.client.getClientListTableCTCLCompleted != null) state.client.getClientListTableCTCLCompleted.Invoke(state.client, new getClientListTableCTCLCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a CTCL DosFile request, with the same four values as the AML DosFile state.
        /// </summary>
        private sealed class GetCTCLDosFileState {
            public MasterServiceClient client;
            public string tcOutputFileName;
            public int tnNoOfCopies;
            public string tcCompnayName;
            public string tcAction;
            public object userState;

            public GetCTCLDosFileState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetCTCLDosFileState.Completion completion = new MasterServiceClient.GetCTCLDosFileState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // As with the other DosFile states, the BLL wants tcAction second.
                        completion.mResult = new BLL.bllCtclTerminalMaster(client.CurrentUserObj).getCTCLDosFile(tcOutputFileName, tcAction, tnNoOfCopies, tcCompnayName);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        // The service wants tcAction last.
                        completion.mResult = proxy.getCTCLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.GetCTCLDosFileState state;
                public System.Exception _Exception;
                /// <summary>
                /// A clsZipFile result, null on failure.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (state.client.getCTCLDosFileCompleted != null) state.client.getCTCLDosFileCompleted.Invoke(state.client, new getCTCLDosFileCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a notes prefix load: nullable RecordNum, AllRecords and tcOptionType.
        /// </summary>
        private sealed class GetNotesPrefixState {
            public MasterServiceClient client;
            public System.Nullable<int> RecordNum;
            public bool AllRecords;
            public string tcOptionType;
            public object userState;

            public GetNotesPrefixState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetNotesPrefixState.Completion completion = new MasterServiceClient.GetNotesPrefixState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                // Reset so a failed load reports 0.
                completion.count = 0;
                try {
                    if (client.TwoTier) {
                        // Fills completion.count and the shared client.RoleButtonArrey by ref.
                        completion.mResult = new BLL.bllNotesPrefixMaster(client.CurrentUserObj).GetNotesPrefix(RecordNum, AllRecords, tcOptionType, ref completion.count, ref client.RoleButtonArrey);
                        // The list copy follows the BLL call, so a null array turns a returned
                        // result into a reported error as well.
                        client.RoleButton = new System.Collections.Generic.List<string>(client.RoleButtonArrey);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        // The service writes the count and client.RoleButton through its leading
                        // out parameters.
                        completion.mResult = proxy.GetNotesPrefix(out completion.count, out client.RoleButton, RecordNum, AllRecords, tcOptionType);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.GetNotesPrefixState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// The count reported by the load, or 0 if it failed.
                /// </summary>
                public int count;

                public void RaiseCompleted() {
                    // The role list comes from the shared client field when this callback runs.
                    if (state.client.GetNotesPrefixCompleted != null) state.client.GetNotesPrefixCompleted.Invoke(state.client, new GetNotesPrefixCompletedEventArgs(new object[] {
                        mResult,
                        count,
                        state.client.RoleButton}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a notes prefix write: exchange, booktype, groupcode, an int settlement, three
        /// prefix strings and UserAction.
        /// </summary>
        private sealed class SetNotesPrefixState {
            public MasterServiceClient client;
            public string exchange;
            public string booktype;
            public string groupcode;
            public int settlement;
            public string billprefix;
            public string contprefix;
            public string deliprefix;
            public string UserAction;
            public object userState;

            public SetNotesPrefixState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.SetNotesPrefixState.Completion completion = new MasterServiceClient.SetNotesPrefixState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Both paths take the eight values in the same order, so adding a field
                        // means changing both calls alike.
                        completion.mResult = new BLL.bllNotesPrefixMaster(client.CurrentUserObj).SetNotesPrefix(exchange, booktype, groupcode, settlement, billprefix, contprefix, deliprefix, UserAction);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        completion.mResult = proxy.SetNotesPrefix(exchange, booktype, groupcode, settlement, billprefix, contprefix, deliprefix, UserAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.SetNotesPrefixState state;
                public System.Exception _Exception;
                /// <summary>
                /// A string result, null when the write threw.
                /// </summary>
                public string mResult;

                public void RaiseCompleted() {
                    if (state.client.SetNotesPrefixCompleted != null) state.client.SetNotesPrefixCompleted.Invoke(state.client, new SetNotesPrefixCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a notes DosFile request, with the same four values as the other DosFile
        /// states.
        /// </summary>
        private sealed class GetNotesDosFileState {
            public MasterServiceClient client;
            public string tcOutputFileName;
            public int tnNoOfCopies;
            public string tcCompnayName;
            public string tcAction;
            public object userState;

            public GetNotesDosFileState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetNotesDosFileState.Completion completion = new MasterServiceClient.GetNotesDosFileState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The BLL order places tcAction second.
                        completion.mResult = new BLL.bllNotesPrefixMaster(client.CurrentUserObj).getNotesDosFile(tcOutputFileName, tcAction, tnNoOfCopies, tcCompnayName);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        // The service order places tcAction last.
                        completion.mResult = proxy.getNotesDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.GetNotesDosFileState state;
                public System.Exception _Exception;
                /// <summary>
                /// A clsZipFile result, or null on failure.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (state.client.getNotesDosFileCompleted != null) state.client.getNotesDosFileCompleted.Invoke(state.client, new getNotesDosFileCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a settlement lookup: exchange code, book type code and an int settlement
        /// number.
        /// </summary>
        private sealed class GetSettlementDetailsState {
            public MasterServiceClient client;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public object userState;

            public GetSettlementDetailsState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetSettlementDetailsState.Completion completion = new MasterServiceClient.GetSettlementDetailsState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The in-process method is GetSettlementDetails and the service method is
                        // getSettlementDetails; both take the three values in the same order.
                        completion.mResult = new BLL.bllNotesPrefixMaster(client.CurrentUserObj).GetSettlementDetails(tcExchangecode, tcBooktypecode, tnSettlement);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        completion.mResult = proxy.getSettlementDetails(tcExchangecode, tcBooktypecode, tnSettlement);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.GetSettlementDetailsState state;
                public System.Exception _Exception;
                /// <summary>
                /// A clsZipFile result, null when the lookup threw.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted() {
                    if (state.client.getSettlementDetailsCompleted != null) state.client.getSettlementDetailsCompleted.Invoke(state.client, new getSettlementDetailsCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, state.userState));
                }
            }
        }

        /// <summary>
        /// Inputs for a risk profile load: nullable RecordNum, AllRecords and tcCalledFor, as in
        /// the AML load.
        /// </summary>
        private sealed class GetRiskProfileState {
            public MasterServiceClient client;
            public System.Nullable<int> RecordNum;
            public bool AllRecords;
            public string tcCalledFor;
            public object userState;

            public GetRiskProfileState() {
            }

            public void Run() {
                MasterServiceClient proxy;
                MasterServiceClient.GetRiskProfileState.Completion completion = new MasterServiceClient.GetRiskProfileState.Completion();
                completion.state = this;
                completion._Exception = null;
                completion.mResult = null;
                // Reset so a failed load reports a count of 0.
                completion.count = 0;
                try {
                    if (client.TwoTier) {
                        // Writes the count and the shared client.RoleButtonArrey by ref, like
                        // every other TwoTier load in this class.
                        completion.mResult = new BLL.bllRiskProfileMaster(client.CurrentUserObj).GetRiskProfile(RecordNum, AllRecords, tcCalledFor, ref completion.count, ref client.RoleButtonArrey);
                        // A null array makes this copy throw after mResult is set, so the event
                        // then holds both a result and an error.
                        client.RoleButton = new System.Collections.Generic.List<string>(client.RoleButtonArrey);
                    } else {
                        proxy = ServiceFactory.CreateMasterClient();
                        // Out count and role list first, then the three inputs.
                        completion.mResult = proxy.GetRiskProfile(out completion.count, out client.RoleButton, RecordNum, AllRecords, tcCalledFor);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            internal sealed class Completion {
                public MasterServiceClient.GetRiskProfileState state;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// The count reported by the load, or 0 if it failed.
                /// </summary>
                public int count;

                public void RaiseCompleted() {
                    // Result, count and the client's current RoleButton, read at dispatch time.
                    if (state.client.GetRiskProfileCompleted != null) state.client.GetRiskProfileCompleted.Invoke(state.client, new GetRiskProfileCompletedEventArgs(new object[] {
                        mResult,
                        count,
                        state.client.RoleButton}, _Exception, false, state.userState));
                }
            }
        }

        private sealed partial class RiskProfileDosFileState {
            /// <summary>
            /// The owning client; its fields and events are reached through this reference.
            /// </summary>
            public MasterServiceClient client;
            /// <summary>
            /// The remaining fields match the other DosFile states: output file name, copy count,
            /// company name and action.
            /// </summary>
            public string tcOutputFileName;
            public int tnNoOfCopies;
            public string tcCompnayName;
            public string tcAction;
            /// <summary>
            /// Handed back unchanged so a subscriber can match a reply to its request.
            /// </summary>
            public object userState;

            /// <summary>
            /// Leaves all fields at their defaults for the caller to assign.
            /// </summary>
            public RiskProfileDosFileState() {
            }
        }
    }
}
