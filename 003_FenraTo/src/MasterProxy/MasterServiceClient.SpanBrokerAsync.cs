/*
 * Runs MasterService operations and reports each result through a matching Completed event on the
 * client. Each ...Call class holds its arguments, the owning client and a caller-supplied
 * userState. Its Execute fills a fresh Completion: from a local BLL class built with
 * CurrentUserObj when the client's TwoTier flag is set, or from a new service proxy otherwise. Any
 * exception is stored in the Completion rather than thrown. Completion.Raise is then queued on the
 * WPF dispatcher, so handlers run after Execute returns. Some calls also write the client's shared
 * RoleButton list, which their Raise reads at the moment it runs.
 */
namespace FenraTo.MasterProxy {
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        private sealed partial class ehu {
            /// <summary>
            /// Client whose ChargeCodeSearchCompleted event ehv.aryp raises; aryp reaches it only
            /// through this field, so it must be set before aryp runs.
            /// </summary>
            public MasterServiceClient arym;
            /// <summary>
            /// Returned unchanged to the handler as the event's user state, so a caller can match a
            /// result to its request.
            /// </summary>
            public object userState;
            internal sealed partial class ehv {
                /// <summary>
                /// Link back to the enclosing ehu instance; aryp reads both the client and
                /// userState through it, so a null link makes aryp throw NullReferenceException.
                /// </summary>
                public ehu aryo;
                /// <summary>
                /// Sent to the handler as the only element of the results array.
                /// </summary>
                public Model.clsZipFile mResult;
                /// <summary>
                /// Passed to the event args as the error; when it is set, mResult carries whatever
                /// value it held beside it.
                /// </summary>
                public System.Exception _Exception;
                /// <summary>
                /// Raises ChargeCodeSearchCompleted with cancelled set to false; when no handler is
                /// attached, nothing is reported and the result is dropped.
                /// </summary>
                public void aryp() {
                    if ((object)aryo.arym.ChargeCodeSearchCompleted != null) aryo.arym.ChargeCodeSearchCompleted(aryo.arym, new ChargeCodeSearchCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, aryo.userState));
                }
            }
        }
        
        /// <summary>
        /// Carries the arguments for one SpanPickupExcelSc request and delivers its data and record
        /// count to SpanPickupExcelScCompleted.
        /// </summary>
        private sealed class SpanPickupExcelScCall {
            /// <summary>
            /// Owning client: Execute reads TwoTier and CurrentUserObj from it, and Raise fires its
            /// event with it as sender.
            /// </summary>
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            /// <summary>
            /// Passed unchanged to either path, so a null value reaches the data layer as null;
            /// Execute does no checks on it.
            /// </summary>
            public System.Nullable<int> vRecordnumber;
            
            public bool AllRecords;
            
            /// <summary>
            /// Returned unchanged in the event args, so a caller that runs several requests can
            /// tell their results apart.
            /// </summary>
            public object userState;
            
            /// <summary>
            /// Result holder made fresh on each Execute; Raise is bound to that instance, and
            /// nothing writes to it after it is queued.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.SpanPickupExcelScCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Filled by the data call through ref in the local path or out in the remote path;
                /// it keeps the 0 set in Execute if the call throws before writing it.
                /// </summary>
                public int vCount;
                
                /// <summary>
                /// The results array holds the data first and the count second; the stored
                /// exception becomes the error, and cancelled is always false here.
                /// </summary>
                public void Raise() {
                    if ((object)call.client.SpanPickupExcelScCompleted != null) call.client.SpanPickupExcelScCompleted(call.client, new SpanPickupExcelScCompletedEventArgs(new object[] {
                                    mResult,
                                    vCount}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                // A new Completion on each run means two overlapping Execute calls on the same
                // object still report separate results.
                FenraTo.MasterProxy.MasterServiceClient.SpanPickupExcelScCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.SpanPickupExcelScCall.Completion();
                result.call = this;
                // Explicit defaults: if the data call throws, the handler still receives null data
                // and a count of 0 alongside the exception.
                result._Exception = null;
                result.mResult = null;
                result.vCount = 0;
                try {
                    // TwoTier picks an in-process business-layer call that uses the client's
                    // CurrentUserObj; otherwise the request goes through a service proxy.
                    if (client.TwoTier) {
                        // This path passes the caller's vRecordnumber and AllRecords, as the
                        // remote path does.
                        result.mResult = new BLL.bllSpanPickupMaster(client.CurrentUserObj).SpanPickupExcel(vRecordnumber, AllRecords, ref result.vCount);
                    }
                    else {
                        // A new proxy is created on every run and held only in this local
                        // variable; the client does not keep it.
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        // The service method takes the count first as an out parameter, whereas
                        // the local method takes it last as a ref; both write straight into
                        // result.vCount.
                        result.mResult = ins.SpanPickupExcelSc(out result.vCount, vRecordnumber, AllRecords);
                    }
                }
                catch (System.Exception ex) {
                    // Failures from either path are caught here, so they reach the handler as the
                    // event's error rather than escaping Execute.
                    result._Exception = ex;
                }
                // BeginInvoke queues Raise on the WPF application dispatcher and returns at once,
                // so the handler runs on that thread after Execute ends. This line is outside the
                // try and needs Application.Current to be set; an exception here reaches Execute's
                // caller instead of the event.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Sends a list of span records, an operation string and an earlier charge code, and
        /// reports the single string result to ModifySpanDataCompleted.
        /// </summary>
        private sealed class ModifySpanDataCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            /// <summary>
            /// The same list reference goes to either path without copying, so any change the
            /// caller makes before Execute runs is what the data call sees.
            /// </summary>
            public System.Collections.Generic.List<Model.SpanPickup> _lstSpanData;
            
            public string UserOperation;
            
            /// <summary>
            /// Passed third on both paths, after UserOperation; the two are both strings, so
            /// swapping them would still compile.
            /// </summary>
            public string oldChargCode;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.ModifySpanDataCall call;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// String result; it stays null when the call throws, because Execute sets it to
                /// null before the try.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    // Only the string result is reported; there is no count or role list for this
                    // operation.
                    if ((object)call.client.ModifySpanDataCompleted != null) call.client.ModifySpanDataCompleted(call.client, new ModifySpanDataCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.ModifySpanDataCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.ModifySpanDataCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The local and remote methods take the same three arguments in the same
                        // order, so a signature change has to be made on both paths.
                        result.mResult = new BLL.bllSpanPickupMaster(client.CurrentUserObj).ModifySpanData(_lstSpanData, UserOperation, oldChargCode);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.ModifySpanData(_lstSpanData, UserOperation, oldChargCode);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                // The handler sees mResult and _Exception only once this queued Raise runs on the
                // dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Same shape as SpanPickupExcelScCall, but the local path calls SpanPickupData and the
        /// result goes to SpanPickupCompleted.
        /// </summary>
        private sealed class SpanPickupCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public System.Nullable<int> vRecordnumber;
            
            public bool AllRecords;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.SpanPickupCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Count written directly by the data call; for example, a local call that throws
                /// before touching its ref argument leaves the 0 from Execute.
                /// </summary>
                public int vCount;
                
                public void Raise() {
                    // Results array order is data then count; both are sent even when _Exception
                    // is set.
                    if ((object)call.client.SpanPickupCompleted != null) call.client.SpanPickupCompleted(call.client, new SpanPickupCompletedEventArgs(new object[] {
                                    mResult,
                                    vCount}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.SpanPickupCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.SpanPickupCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                result.vCount = 0;
                try {
                    if (client.TwoTier) {
                        // Local path: the caller's record number and flag go in first, and the
                        // count comes back through the trailing ref into result.vCount.
                        result.mResult = new BLL.bllSpanPickupMaster(client.CurrentUserObj).SpanPickupData(vRecordnumber, AllRecords, ref result.vCount);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        // Remote path: the count is the first, out argument; a method that returns
                        // normally must assign it, so on success vCount holds the service's value.
                        result.mResult = ins.SpanPickup(out result.vCount, vRecordnumber, AllRecords);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Fetches data for one charge code and refreshes the client's shared RoleButton list,
        /// which Raise sends to getSExchangeDetailsCompleted beside the data.
        /// </summary>
        private sealed class GetSExchangeDetailsCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            /// <summary>
            /// The only request input; it is passed unchanged to both paths.
            /// </summary>
            public string tcChargeCode;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.GetSExchangeDetailsCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // RoleButton is read from the client when Raise runs, not copied into
                    // Completion, so the handler gets the list the client holds at that moment.
                    // That list may have been replaced by another call that wrote it in the
                    // meantime.
                    if ((object)call.client.getSExchangeDetailsCompleted != null) call.client.getSExchangeDetailsCompleted(call.client, new getSExchangeDetailsCompletedEventArgs(new object[] {
                                    mResult,
                                    call.client.RoleButton}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.GetSExchangeDetailsCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.GetSExchangeDetailsCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The local layer receives the client's RoleButtonArrey field by ref, so
                        // it can replace the array itself, not only its contents.
                        result.mResult = new BLL.bllSpanPickupMaster(client.CurrentUserObj).getSpanPickup(tcChargeCode, ref client.RoleButtonArrey);
                        // new List<string> copies the elements, so the list is a separate object;
                        // for example, a three-element array yields its own three-element list. A
                        // null array makes this constructor throw ArgumentNullException, which the
                        // catch turns into the event's error.
                        client.RoleButton = new System.Collections.Generic.List<string>(client.RoleButtonArrey);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        // Remote path writes client.RoleButton directly through out and leaves
                        // RoleButtonArrey as it was.
                        result.mResult = ins.getSExchangeDetails(out client.RoleButton, tcChargeCode);
                    }
                }
                catch (System.Exception ex) {
                    // If the local call throws, the list copy is skipped, so RoleButton keeps its
                    // earlier value and Raise still sends it.
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Requests broker master data with a record number, an all-records flag and an option
        /// type, and reports data, count and the shared RoleButton list to
        /// GetBrokerMasterCompleted.
        /// </summary>
        private sealed class GetBrokerMasterCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public System.Nullable<int> vRecordnumber;
            
            public bool AllRecords;
            
            /// <summary>
            /// Passed third to the local method and last to the remote one, after the two outputs.
            /// </summary>
            public string tcOptionType;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.GetBrokerMasterCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public int vCount;
                
                public void Raise() {
                    // Three results in fixed positions: data, count, then the client's RoleButton
                    // as it stands when Raise runs.
                    if ((object)call.client.GetBrokerMasterCompleted != null) call.client.GetBrokerMasterCompleted(call.client, new GetBrokerMasterCompletedEventArgs(new object[] {
                                    mResult,
                                    vCount,
                                    call.client.RoleButton}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.GetBrokerMasterCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.GetBrokerMasterCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                result.vCount = 0;
                try {
                    if (client.TwoTier) {
                        // This local method takes two ref outputs: the count into result.vCount
                        // and the role buttons into the client's RoleButtonArrey field.
                        result.mResult = new BLL.bllDpMaster(client.CurrentUserObj).GetBrokerDetails(vRecordnumber, AllRecords, tcOptionType, ref result.vCount, ref client.RoleButtonArrey);
                        // Copies the array just filled, so RoleButton matches this call's role
                        // buttons until another call overwrites it.
                        client.RoleButton = new System.Collections.Generic.List<string>(client.RoleButtonArrey);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        // The remote signature puts both outputs first, the count and then the
                        // client's RoleButton field, followed by the three inputs in their local
                        // order.
                        result.mResult = ins.GetBrokerMaster(out result.vCount, out client.RoleButton, vRecordnumber, AllRecords, tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Looks up data by a single search string and reports it alone to
        /// getBrokerAccCriteriaCompleted; it does not read or write RoleButton.
        /// </summary>
        private sealed class GetBrokerAccCriteriaCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            /// <summary>
            /// Forwarded unchanged; Execute does no empty or null check on it.
            /// </summary>
            public string searchCriteria;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.GetBrokerAccCriteriaCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((object)call.client.getBrokerAccCriteriaCompleted != null) call.client.getBrokerAccCriteriaCompleted(call.client, new getBrokerAccCriteriaCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.GetBrokerAccCriteriaCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.GetBrokerAccCriteriaCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        result.mResult = new BLL.bllDpMaster(client.CurrentUserObj).GetBrokerAccCriteria(searchCriteria);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.getBrokerAccCriteria(searchCriteria);
                    }
                }
                catch (System.Exception ex) {
                    // On failure the handler gets null data with this exception as the error.
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Forwards five values, a main string, an output file name, a copy count, a company name
        /// and an action, to a broker details call and reports the data to
        /// getBrokerDetailsCompleted.
        /// </summary>
        private sealed class GetBrokerDetailsCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public string tcMainString;
            
            public string tcOutputFileName;
            
            /// <summary>
            /// Forwarded as given; Execute does no range check, so zero or negative counts reach
            /// the called layer.
            /// </summary>
            public int tnNoOfCopies;
            
            public string tcCompnayName;
            
            public string tcAction;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.GetBrokerDetailsCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((object)call.client.getBrokerDetailsCompleted != null) call.client.getBrokerDetailsCompleted(call.client, new getBrokerDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.GetBrokerDetailsCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.GetBrokerDetailsCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Both paths take the five values in the order the fields are declared;
                        // four are strings, so a wrong order would still compile.
                        result.mResult = new BLL.bllDpMaster(client.CurrentUserObj).getBrokerDetails(tcMainString, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.getBrokerDetails(tcMainString, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Sends a DpMasterParam with a user action string and reports the string result to
        /// UpdateBrokerMasterCompleted.
        /// </summary>
        private sealed class UpdateBrokerMasterCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            /// <summary>
            /// The same object is handed to whichever path TwoTier selects; Execute does no null
            /// check on it.
            /// </summary>
            public Model.Paramaters.DpMasterParam vDpMaster;
            
            public string useraction;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.UpdateBrokerMasterCall call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((object)call.client.UpdateBrokerMasterCompleted != null) call.client.UpdateBrokerMasterCompleted(call.client, new UpdateBrokerMasterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.UpdateBrokerMasterCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.UpdateBrokerMasterCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The local update uses the same business class as GetBrokerMasterCall,
                        // again built for the client's current user.
                        result.mResult = new BLL.bllDpMaster(client.CurrentUserObj).UpdateBrokerMaster(vDpMaster, useraction);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.UpdateBrokerMaster(vDpMaster, useraction);
                    }
                }
                catch (System.Exception ex) {
                    // An exception leaves mResult null, so a handler must check the error before
                    // using the string.
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Runs a valuation query from a ScripSpecificValuationParam and reports the data to
        /// getScripvaluationCompleted.
        /// </summary>
        private sealed class GetScripvaluationCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public Model.ScripSpecificValuationParam param;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.GetScripvaluationCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((object)call.client.getScripvaluationCompleted != null) call.client.getScripvaluationCompleted(call.client, new getScripvaluationCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.GetScripvaluationCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.GetScripvaluationCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // A new business object is built on every call with the client's
                        // CurrentUserObj, as every local path in these call classes does.
                        result.mResult = new BLL.bllScripSpecificValuation(client.CurrentUserObj).getScripvaluation(param);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.getScripvaluation(param);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Saves a list of ScripValuationGrid rows and reports a string result to
        /// SaveclientscripvalCompleted.
        /// </summary>
        private sealed class SaveclientscripvalCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            /// <summary>
            /// The list is forwarded by reference without copying; an empty or null list goes to
            /// the data call as it is.
            /// </summary>
            public System.Collections.Generic.List<Model.ScripValuationGrid> listScrip;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.SaveclientscripvalCall call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((object)call.client.SaveclientscripvalCompleted != null) call.client.SaveclientscripvalCompleted(call.client, new SaveclientscripvalCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.SaveclientscripvalCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.SaveclientscripvalCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Local save uses the same valuation business class as the query in
                        // GetScripvaluationCall.
                        result.mResult = new BLL.bllScripSpecificValuation(client.CurrentUserObj).Saveclientscripval(listScrip);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.Saveclientscripval(listScrip);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Passes a file name to an import routine and reports its string result to
        /// ImportScripFileCompleted.
        /// </summary>
        private sealed class ImportScripFileCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            /// <summary>
            /// Only the name string is forwarded; this class opens and reads no file itself.
            /// </summary>
            public string fileName;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.ImportScripFileCall call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((object)call.client.ImportScripFileCompleted != null) call.client.ImportScripFileCompleted(call.client, new ImportScripFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.ImportScripFileCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.ImportScripFileCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        result.mResult = new BLL.bllScripSpecificValuation(client.CurrentUserObj).ImportScripFile(fileName);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.ImportScripFile(fileName);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Queries with a modBrokerageVariation parameter object and reports the data to
        /// getClientBrokDetailsCompleted.
        /// </summary>
        private sealed class GetClientBrokDetailsCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public Model.modBrokerageVariation param;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.GetClientBrokDetailsCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((object)call.client.getClientBrokDetailsCompleted != null) call.client.getClientBrokDetailsCompleted(call.client, new getClientBrokDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.GetClientBrokDetailsCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.GetClientBrokDetailsCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Local path builds the brokerage-variation business class, which is also
                        // used by the four call classes that follow.
                        result.mResult = new BLL.bllBrokerageVariation(client.CurrentUserObj).getClientBrokDetails(param);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.getClientBrokDetails(param);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Fetches data for an option type and refreshes RoleButton; the remote method takes the
        /// input first and the out list second, unlike GetBrokerMaster where the outputs come
        /// first.
        /// </summary>
        private sealed class GetpoductCodeCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public string tcOptionType;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.GetpoductCodeCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    // Sends the data and the client's current RoleButton list; as in the other
                    // role-button calls, the list is read at dispatch time.
                    if ((object)call.client.getpoductCodeCompleted != null) call.client.getpoductCodeCompleted(call.client, new getpoductCodeCompletedEventArgs(new object[] {
                                    mResult,
                                    call.client.RoleButton}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.GetpoductCodeCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.GetpoductCodeCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // This path fills RoleButtonArrey and then builds RoleButton from it, so
                        // the handler receives the role buttons from the local layer.
                        result.mResult = new BLL.bllBrokerageVariation(client.CurrentUserObj).getproductCode(tcOptionType, ref client.RoleButtonArrey);
                        client.RoleButton = new System.Collections.Generic.List<string>(client.RoleButtonArrey);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        // Remote path assigns client.RoleButton through out, leaving
                        // RoleButtonArrey untouched.
                        result.mResult = ins.getpoductCode(tcOptionType, out client.RoleButton);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Takes no request arguments apart from userState; the data call has no parameters on
        /// either path.
        /// </summary>
        private sealed class GetBrokCodeCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.GetBrokCodeCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((object)call.client.getBrokCodeCompleted != null) call.client.getBrokCodeCompleted(call.client, new getBrokCodeCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.GetBrokCodeCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.GetBrokCodeCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Still built with CurrentUserObj, so the result can depend on the current
                        // user even with no arguments.
                        result.mResult = new BLL.bllBrokerageVariation(client.CurrentUserObj).getBrokCode();
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.getBrokCode();
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Same argument-free shape as GetBrokCodeCall, but reports to
        /// getExtraChargesCodeCompleted.
        /// </summary>
        private sealed class GetExtraChargesCodeCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.GetExtraChargesCodeCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((object)call.client.getExtraChargesCodeCompleted != null) call.client.getExtraChargesCodeCompleted(call.client, new getExtraChargesCodeCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.GetExtraChargesCodeCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.GetExtraChargesCodeCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        result.mResult = new BLL.bllBrokerageVariation(client.CurrentUserObj).getExtraChargesCode();
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.getExtraChargesCode();
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Passes a file name to a save routine and reports the string result to
        /// SaveBrokVariatnCompleted.
        /// </summary>
        private sealed class SaveBrokVariatnCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public string fileName;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.SaveBrokVariatnCall call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((object)call.client.SaveBrokVariatnCompleted != null) call.client.SaveBrokVariatnCompleted(call.client, new SaveBrokVariatnCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.SaveBrokVariatnCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.SaveBrokVariatnCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The file name goes unchanged to the business class; nothing here checks
                        // that the file exists.
                        result.mResult = new BLL.bllBrokerageVariation(client.CurrentUserObj).SaveBrokVariatn(fileName);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.SaveBrokVariatn(fileName);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Same shape as SaveBrokVariatnCall, calling SaveExtraVariatn and reporting to
        /// SaveExtraVariatnCompleted.
        /// </summary>
        private sealed class SaveExtraVariatnCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public string fileName;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.SaveExtraVariatnCall call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((object)call.client.SaveExtraVariatnCompleted != null) call.client.SaveExtraVariatnCompleted(call.client, new SaveExtraVariatnCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.SaveExtraVariatnCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.SaveExtraVariatnCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        result.mResult = new BLL.bllBrokerageVariation(client.CurrentUserObj).SaveExtraVariatn(fileName);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.SaveExtraVariatn(fileName);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Fetches data with no inputs but refreshes the client's RoleButton list, sending both to
        /// getHSNDetailsCompleted.
        /// </summary>
        private sealed class GetHSNDetailsCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.GetHSNDetailsCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((object)call.client.getHSNDetailsCompleted != null) call.client.getHSNDetailsCompleted(call.client, new getHSNDetailsCompletedEventArgs(new object[] {
                                    mResult,
                                    call.client.RoleButton}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.GetHSNDetailsCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.GetHSNDetailsCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // The only argument is the client's RoleButtonArrey, passed by ref so the
                        // local layer can replace it.
                        result.mResult = new BLL.bllInstrumentMaster(client.CurrentUserObj).getHSNDetails(ref client.RoleButtonArrey);
                        client.RoleButton = new System.Collections.Generic.List<string>(client.RoleButtonArrey);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        // Remote path writes the role list straight into client.RoleButton through
                        // out.
                        result.mResult = ins.getHSNDetails(out client.RoleButton);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Sends two codes and four percentages, all double, plus an action string, and reports the
        /// string result to InsertHSNDetailsCompleted.
        /// </summary>
        private sealed class InsertHSNDetailsCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            /// <summary>
            /// Held as double, so whole codes above 2^53 (9,007,199,254,740,992) can't all be
            /// stored exactly and may reach the call rounded.
            /// </summary>
            public double nHSNCode;
            
            public double nSACCode;
            
            /// <summary>
            /// Forwarded unchanged; Execute does no range check, so negative values or values over
            /// 100 reach the called layer.
            /// </summary>
            public double nCGSTPercent;
            
            public double nSGSTPercent;
            
            public double nIGSTPercent;
            
            public double nUGSTPercent;
            
            public string UserAction;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.InsertHSNDetailsCall call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((object)call.client.InsertHSNDetailsCompleted != null) call.client.InsertHSNDetailsCompleted(call.client, new InsertHSNDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.InsertHSNDetailsCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.InsertHSNDetailsCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Seven arguments in the same order on both paths; since the six numbers
                        // are all double, swapping two of them would compile without error.
                        result.mResult = new BLL.bllInstrumentMaster(client.CurrentUserObj).InsertHSNDetails(nHSNCode, nSACCode, nCGSTPercent, nSGSTPercent, nIGSTPercent, nUGSTPercent, UserAction);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.InsertHSNDetails(nHSNCode, nSACCode, nCGSTPercent, nSGSTPercent, nIGSTPercent, nUGSTPercent, UserAction);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Fetches detail data for a charge code, record number and caller tag, and refreshes
        /// RoleButton for getDetailCompleted.
        /// </summary>
        private sealed class GetDetailCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            public string tcChargeCode;
            
            /// <summary>
            /// The record number is a double and is forwarded as given; fractional values are not
            /// rounded here.
            /// </summary>
            public double lnRecNo;
            
            public string tcCalledFor;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.GetDetailCall call;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if ((object)call.client.GetDetailCompleted != null) call.client.GetDetailCompleted(call.client, new GetDetailCompletedEventArgs(new object[] {
                                    mResult,
                                    call.client.RoleButton}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.GetDetailCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.GetDetailCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Local call takes the three inputs and then the client's RoleButtonArrey
                        // by ref; the list copy on the next line only runs if it returns.
                        result.mResult = new BLL.bllSpanShortfallMasterDetails(client.CurrentUserObj).GetDetail(tcChargeCode, lnRecNo, tcCalledFor, ref client.RoleButtonArrey);
                        client.RoleButton = new System.Collections.Generic.List<string>(client.RoleButtonArrey);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        // Remote call takes the same three inputs, then writes client.RoleButton
                        // through a trailing out.
                        result.mResult = ins.GetDetail(tcChargeCode, lnRecNo, tcCalledFor, out client.RoleButton);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        /// <summary>
        /// Sends a ShortFallMasterSC object with a user action and reports the string result to
        /// SetSpanshortperCompleted.
        /// </summary>
        private sealed class SetSpanshortperCall {
            public FenraTo.MasterProxy.MasterServiceClient client;
            
            /// <summary>
            /// Despite the name, this is a single ShortFallMasterSC, not a list, and it is
            /// forwarded as is.
            /// </summary>
            public Model.ShortFallMasterSC _List;
            
            public string tcUseraction;
            
            public object userState;
            
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.SetSpanshortperCall call;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public void Raise() {
                    if ((object)call.client.SetSpanshortperCompleted != null) call.client.SetSpanshortperCompleted(call.client, new SetSpanshortperCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, call.userState));
                }
            }
            
            public void Execute() {
                FenraTo.MasterProxy.MasterServiceClient.SetSpanshortperCall.Completion result = new FenraTo.MasterProxy.MasterServiceClient.SetSpanshortperCall.Completion();
                result.call = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (client.TwoTier) {
                        // Both paths take the object and the action string in that order and
                        // return a string.
                        result.mResult = new BLL.bllSpanShortfallMasterDetails(client.CurrentUserObj).SetSpanshortper(_List, tcUseraction);
                    }
                    else {
                        FenraTo.MasterProxy.MasterService ins = ServiceFactory.CreateMasterClient();
                        result.mResult = ins.SetSpanshortper(_List, tcUseraction);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.Raise));
            }
        }
        
        private sealed partial class ejm {
            /// <summary>
            /// Holds an owning client, a charge code and the caller's userState, matching the
            /// fields of the call classes above.
            /// </summary>
            public FenraTo.MasterProxy.MasterServiceClient asbw;
            
            public string tcChargeCode;
            
            public object userState;
        }
    }
}
