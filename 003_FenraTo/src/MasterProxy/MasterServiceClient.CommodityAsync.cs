/*
 * Runs master-data operations for MasterServiceClient, either in this process or through the
 * service, and reports each outcome through the matching Completed event. Each worker class holds
 * one call's arguments, its owner and a userState. Its Execute creates a Completion and calls
 * either the BLL class (with owner.CurrentUserObj, when owner.TwoTier is true) or a fresh client
 * from ServiceFactory.CreateMasterClient. It stores the result, or any exception it catches, then
 * queues Completion.Raise on the WPF application dispatcher, which fires the owner's event with
 * the result array, the exception and the caller's userState. The two view workers also write
 * owner.RoleButton, and Raise reads that field back when it builds the event args.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        private sealed partial class dhh {
            /// <summary>
            /// The owner whose getDirectClientMasterDetailsCompleted event and RoleButton list are
            /// read by the nested dhi when it raises.
            /// </summary>
            public MasterServiceClient apxl;
            /// <summary>
            /// Caller-supplied object that is handed back unchanged as the event's userState, so a
            /// handler can match the event to the call that started it.
            /// </summary>
            public object userState;
            
            internal sealed partial class dhi {
                /// <summary>
                /// Link back to the enclosing dhh; apxo reaches both the owner and the userState
                /// through it.
                /// </summary>
                public dhh apxn;
                /// <summary>
                /// Result placed in the first slot of the event's result array; it stays null
                /// unless something assigns it before apxo runs.
                /// </summary>
                public Model.clsZipFile mResult;
                /// <summary>
                /// Error handed to the event args; when it is left null, the event reports no
                /// error.
                /// </summary>
                public System.Exception _Exception;
                
                /// <summary>
                /// Builds a two-slot result array: the zip result first, then the owner's
                /// RoleButton list as it stands at the moment apxo runs, not a copy taken earlier.
                /// </summary>
                public void apxo() {
                    // With no subscriber attached, the result and any captured exception are
                    // dropped; nothing is thrown or logged.
                    if (this.apxn.apxl.getDirectClientMasterDetailsCompleted != null) {
                        this.apxn.apxl.getDirectClientMasterDetailsCompleted(this.apxn.apxl, new getDirectClientMasterDetailsCompletedEventArgs(new object[] { this.mResult, this.apxn.apxl.RoleButton }, this._Exception, false, this.apxn.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Carries a single GetDiectDPmaster call. DPMainString is its only argument, and the
        /// outcome arrives as a Model.clsZipFile in GetDiectDPmasterCompleted.
        /// </summary>
        private sealed class GetDiectDPmasterWorker {
            
            /// <summary>
            /// The client that supplies the TwoTier switch and the CurrentUserObj used by the BLL,
            /// and whose event receives the outcome.
            /// </summary>
            public MasterServiceClient owner;
            
            /// <summary>
            /// Passed unchanged to both the BLL method and the service operation.
            /// </summary>
            public string DPMainString;
            
            /// <summary>
            /// Not read by Execute; it only travels back to the handler in the event args.
            /// </summary>
            public object userState;
            
            /// <summary>
            /// Makes the call synchronously, so whatever thread runs Execute waits until the BLL or
            /// the service returns. The event is queued only after that.
            /// </summary>
            public void Execute() {
                // Each run gets its own Completion, so its result and error are kept apart from
                // any other run.
                Completion completion = new Completion();
                completion.worker = this;
                // Explicit defaults mean that when the call throws, mResult remains null and the
                // event carries a null result beside the error.
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // When TwoTier is true, the business layer runs in this process with the
                    // owner's current user. Otherwise the request goes through a service client.
                    if (this.owner.TwoTier) {
                        completion.mResult = new BLL.bllDirectClientMaster(this.owner.CurrentUserObj).GetDiectDPmaster(this.DPMainString);
                    }
                    else {
                        // Uses a new client from ServiceFactory for this one call, rather than the
                        // owner instance itself.
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetDiectDPmaster(this.DPMainString);
                    }
                }
                catch (System.Exception ex) {
                    // Every exception from either path is captured here instead of being rethrown,
                    // so the caller learns of a failure only through the event's error.
                    completion._Exception = ex;
                }
                // BeginInvoke queues Raise on the application dispatcher and returns without
                // waiting, so the handler runs later on that dispatcher's thread.
                // Application.Current must be non-null here, because this line sits outside the
                // try block.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            /// <summary>
            /// Holds one run's outcome until the dispatcher invokes Raise.
            /// </summary>
            internal sealed class Completion {
                
                public GetDiectDPmasterWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Runs on the dispatcher thread, where handlers can touch UI objects directly.
                /// </summary>
                public void Raise() {
                    if (this.worker.owner.GetDiectDPmasterCompleted != null) {
                        // The result array has a single slot containing the zip result.
                        this.worker.owner.GetDiectDPmasterCompleted(this.worker.owner, new GetDiectDPmasterCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Same shape as GetDiectDPmasterWorker, but carries ClientMainString to GetMainClient on
        /// bllDirectClientMaster or on the service.
        /// </summary>
        private sealed class GetMainClientWorker {
            
            public MasterServiceClient owner;
            
            public string ClientMainString;
            
            public object userState;
            
            /// <summary>
            /// Fills a Completion, calls GetMainClient on the chosen path, then queues Raise on the
            /// dispatcher.
            /// </summary>
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // The BLL object is built fresh for every run from the owner's CurrentUserObj
                    // at that moment.
                    if (this.owner.TwoTier) {
                        completion.mResult = new BLL.bllDirectClientMaster(this.owner.CurrentUserObj).GetMainClient(this.ClientMainString);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // On the remote path the string goes to the service operation unchanged;
                        // no validation or trimming happens here.
                        completion.mResult = client.GetMainClient(this.ClientMainString);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // Raise fires even when the call failed, so handlers must check the error before
                // using the result.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetMainClientWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// If no handler is attached to GetMainClientCompleted, the outcome is discarded.
                /// </summary>
                public void Raise() {
                    if (this.worker.owner.GetMainClientCompleted != null) {
                        this.worker.owner.GetMainClientCompleted(this.worker.owner, new GetMainClientCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Shares ClientMainString and bllDirectClientMaster with GetMainClientWorker, but calls
        /// GetInstitutionalClient and raises its own event.
        /// </summary>
        private sealed class GetInstitutionalClientWorker {
            
            public MasterServiceClient owner;
            
            public string ClientMainString;
            
            public object userState;
            
            /// <summary>
            /// Follows the common sequence: defaults, one call on the path chosen by TwoTier,
            /// capture of any exception, and a queued Raise.
            /// </summary>
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        completion.mResult = new BLL.bllDirectClientMaster(this.owner.CurrentUserObj).GetInstitutionalClient(this.ClientMainString);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // A fresh service client is created for each request.
                        completion.mResult = client.GetInstitutionalClient(this.ClientMainString);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetInstitutionalClientWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.worker.owner.GetInstitutionalClientCompleted != null) {
                        // The single-slot array carries the zip result, or null after a failure.
                        this.worker.owner.GetInstitutionalClientCompleted(this.worker.owner, new GetInstitutionalClientCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Sends a DirectClientMParam together with a UserAction string to ExProcDirectClientMast.
        /// Unlike the fetch workers, it returns a string instead of a zip file.
        /// </summary>
        private sealed class ExProcDirectClientMastWorker {
            
            public MasterServiceClient owner;
            
            /// <summary>
            /// The same parameter object reference is passed to whichever path runs.
            /// </summary>
            public Model.DirectClientMParam vGetProcsDirectclientParam;
            
            public string UserAction;
            
            public object userState;
            
            /// <summary>
            /// Stores the string that ExProcDirectClientMast returns in the Completion and then
            /// queues Raise.
            /// </summary>
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // The BLL receives the parameter object and the action string in the same
                        // order as the service operation.
                        completion.mResult = new BLL.bllDirectClientMaster(this.owner.CurrentUserObj).ExProcDirectClientMast(this.vGetProcsDirectclientParam, this.UserAction);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.ExProcDirectClientMast(this.vGetProcsDirectclientParam, this.UserAction);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public ExProcDirectClientMastWorker worker;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// String result from the operation; it stays null if the call threw.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (this.worker.owner.ExProcDirectClientMastCompleted != null) {
                        // Wraps the string result in a one-slot array for the event args.
                        this.worker.owner.ExProcDirectClientMastCompleted(this.worker.owner, new ExProcDirectClientMastCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Passes fourteen arguments through to GetDosDirectClientMaster and returns both a zip
        /// file and an output-type string.
        /// </summary>
        private sealed class GetDosDirectClientMasterWorker {
            
            public MasterServiceClient owner;
            
            public string tcfilename;
            
            public string ctxtAlphaSelFrom;
            
            public string ctxtAlphaSelTo;
            
            public string ctxtCompNamFrom;
            
            public string ctxtCompNamTo;
            
            public string UDSstr;
            
            /// <summary>
            /// The int arguments from here to chkAlphaSel are forwarded unchanged; no range is
            /// checked on this side.
            /// </summary>
            public int tncopies;
            
            public int tnFileType;
            
            public int redAlpha;
            
            public int redRange;
            
            public int redUds;
            
            public int chkEntAcc;
            
            public int chkAlphaSel;
            
            /// <summary>
            /// The last positional argument on both paths.
            /// </summary>
            public string tcFirmname;
            
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                // The in-process path passes p_OutputType by ref, and a ref argument must be
                // assigned first, so it starts as string.Empty. If the call throws before setting
                // it, the event carries that empty string.
                completion.p_OutputType = string.Empty;
                try {
                    if (this.owner.TwoTier) {
                        // The BLL takes the output type as a trailing ref parameter, after
                        // tcFirmname.
                        completion.mResult = new BLL.bllDirectClientMaster(this.owner.CurrentUserObj).GetDosDirectClientMaster(this.tcfilename, this.ctxtAlphaSelFrom, this.ctxtAlphaSelTo, this.ctxtCompNamFrom, this.ctxtCompNamTo, this.UDSstr, this.tncopies, this.tnFileType, this.redAlpha, this.redRange, this.redUds, this.chkEntAcc, this.chkAlphaSel, this.tcFirmname, ref completion.p_OutputType);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // The service client takes the output type as a leading out parameter,
                        // which overwrites the empty default, so the argument order differs
                        // between the two paths.
                        completion.mResult = client.GetDosDirectClientMaster(out completion.p_OutputType, this.tcfilename, this.ctxtAlphaSelFrom, this.ctxtAlphaSelTo, this.ctxtCompNamFrom, this.ctxtCompNamTo, this.UDSstr, this.tncopies, this.tnFileType, this.redAlpha, this.redRange, this.redUds, this.chkEntAcc, this.chkAlphaSel, this.tcFirmname);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetDosDirectClientMasterWorker worker;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// Zip result of the call; null after an exception.
                /// </summary>
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Output type written by the callee through ref or out.
                /// </summary>
                public string p_OutputType;
                
                public void Raise() {
                    if (this.worker.owner.GetDosDirectClientMasterCompleted != null) {
                        // Two slots: the zip result first, then the output-type string.
                        this.worker.owner.GetDosDirectClientMasterCompleted(this.worker.owner, new GetDosDirectClientMasterCompletedEventArgs(new object[] { this.mResult, this.p_OutputType }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Fetches commodity turnover view data together with a record count, and refreshes the
        /// owner's RoleButton list as a side effect.
        /// </summary>
        private sealed class GetCommodityTurnOverViewWorker {
            
            public MasterServiceClient owner;
            
            /// <summary>
            /// Nullable record number, forwarded as is; a null value reaches the callee unchanged.
            /// </summary>
            public System.Nullable<int> vRecordnumber;
            
            public bool AllRecords;
            
            public bool SearchRecord;
            
            public string lcOownCode;
            
            public string tcOptionType;
            
            public object userState;
            
            /// <summary>
            /// Besides the Completion, this run also writes shared fields on the owner, so the
            /// effect of an Execute outlasts its Completion.
            /// </summary>
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                // vCount starts at 0 because the in-process path passes it by ref. After a
                // failure, the event reports a count of 0.
                completion.vCount = 0;
                try {
                    if (this.owner.TwoTier) {
                        // The BLL fills owner.RoleButtonArrey through ref, writing directly into
                        // the owner's field rather than into a local.
                        completion.mResult = new BLL.bllCommodityTurnOver(this.owner.CurrentUserObj).GetCommodityTurnOverView(this.vRecordnumber, this.AllRecords, ref completion.vCount, this.SearchRecord, this.lcOownCode, this.tcOptionType, ref this.owner.RoleButtonArrey);
                        // Copies the array into a new List<string>, so RoleButton has the same
                        // type the remote path returns. If the array is null, the List constructor
                        // throws ArgumentNullException; the catch records it while mResult already
                        // holds the result.
                        this.owner.RoleButton = new System.Collections.Generic.List<string>(this.owner.RoleButtonArrey);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // The remote path writes owner.RoleButton directly through out and leaves
                        // RoleButtonArrey as it was.
                        completion.mResult = client.GetCommodityTurnOverView(out completion.vCount, out this.owner.RoleButton, this.vRecordnumber, this.AllRecords, this.SearchRecord, this.lcOownCode, this.tcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetCommodityTurnOverViewWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Record count reported by the callee; it ends up in the second slot of the event
                /// array.
                /// </summary>
                public int vCount;
                
                public void Raise() {
                    if (this.worker.owner.GetCommodityTurnOverViewCompleted != null) {
                        // Three slots: result, count boxed as an object, then owner.RoleButton.
                        // RoleButton is read when Raise runs, so it holds the last value any
                        // worker wrote to that field.
                        this.worker.owner.GetCommodityTurnOverViewCompleted(this.worker.owner, new GetCommodityTurnOverViewCompletedEventArgs(new object[] { this.mResult, this.vCount, this.worker.owner.RoleButton }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Looks up commodity turnover data using a main string, a sub string and an option type,
        /// and returns a zip file.
        /// </summary>
        private sealed class GetCommodityTurnOverBrowseWorker {
            
            public MasterServiceClient owner;
            
            public string tcMainstring;
            
            public string tcSubstring;
            
            public string tcOptionType;
            
            /// <summary>
            /// Passed by ref on both paths, so after Execute it holds whatever the callee left in
            /// it. Raise does not put it into the event args.
            /// </summary>
            public string p_Error;
            
            public object userState;
            
            /// <summary>
            /// Passes p_Error into the call by ref, then queues Raise.
            /// </summary>
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // Unlike the view worker, this path leaves the owner's RoleButton fields
                        // alone.
                        completion.mResult = new BLL.bllCommodityTurnOver(this.owner.CurrentUserObj).GetCommodityTurnOverBrowse(this.tcMainstring, this.tcSubstring, this.tcOptionType, ref this.p_Error);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetCommodityTurnOverBrowse(this.tcMainstring, this.tcSubstring, this.tcOptionType, ref this.p_Error);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetCommodityTurnOverBrowseWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.worker.owner.GetCommodityTurnOverBrowseCompleted != null) {
                        // Only the zip result is sent; the handler does not receive p_Error.
                        this.worker.owner.GetCommodityTurnOverBrowseCompleted(this.worker.owner, new GetCommodityTurnOverBrowseCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Takes no arguments beyond owner and userState, and calls GetCommodityTurnOverExtraDetail
        /// on either path.
        /// </summary>
        private sealed class GetCommodityTurnOverExtraDetailWorker {
            
            public MasterServiceClient owner;
            
            public object userState;
            
            /// <summary>
            /// With no inputs, repeated runs differ only in what the callee returns at that moment.
            /// </summary>
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // The business-layer object for turnover data is bllCommodityTurnOver, the
                        // same class the turnover view and browse workers use.
                        completion.mResult = new BLL.bllCommodityTurnOver(this.owner.CurrentUserObj).GetCommodityTurnOverExtraDetail();
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetCommodityTurnOverExtraDetail();
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetCommodityTurnOverExtraDetailWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.worker.owner.GetCommodityTurnOverExtraDetailCompleted != null) {
                        // One slot: the zip result, or null when the call failed.
                        this.worker.owner.GetCommodityTurnOverExtraDetailCompleted(this.worker.owner, new GetCommodityTurnOverExtraDetailCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Sends a CommodityTurnOverParam and a UserAction string, and returns a string result.
        /// </summary>
        private sealed class GetCommodityTurnOverUpdateWorker {
            
            public MasterServiceClient owner;
            
            public Model.CommodityTurnOverParam vCommodityTurnOverParam;
            
            public string UserAction;
            
            public object userState;
            
            /// <summary>
            /// Passes the parameter object and UserAction to GetCommodityTurnOverUpdate, then
            /// queues Raise.
            /// </summary>
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // The parameter object and the action string are forwarded in the same
                        // order on both paths.
                        completion.mResult = new BLL.bllCommodityTurnOver(this.owner.CurrentUserObj).GetCommodityTurnOverUpdate(this.vCommodityTurnOverParam, this.UserAction);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetCommodityTurnOverUpdate(this.vCommodityTurnOverParam, this.UserAction);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetCommodityTurnOverUpdateWorker worker;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// String returned by the update; null if the call threw.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (this.worker.owner.GetCommodityTurnOverUpdateCompleted != null) {
                        this.worker.owner.GetCommodityTurnOverUpdateCompleted(this.worker.owner, new GetCommodityTurnOverUpdateCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Mirrors GetCommodityTurnOverViewWorker for commodity-specific data, without the
        /// option-type argument. Like that worker, it rewrites the owner's RoleButton list.
        /// </summary>
        private sealed class GetCommoditySpecificViewWorker {
            
            public MasterServiceClient owner;
            
            public System.Nullable<int> vRecordnumber;
            
            public bool AllRecords;
            
            public bool SearchRecord;
            
            public string lcOownCode;
            
            public object userState;
            
            /// <summary>
            /// Same sequence as the turnover view worker, but it goes through bllCommoditySpecific
            /// or GetCommoditySpecificView.
            /// </summary>
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                // Zero default, needed because the BLL path takes vCount by ref.
                completion.vCount = 0;
                try {
                    if (this.owner.TwoTier) {
                        // Writes owner.RoleButtonArrey through ref on the shared owner, just as
                        // the turnover view does.
                        completion.mResult = new BLL.bllCommoditySpecific(this.owner.CurrentUserObj).GetCommoditySpecificView(this.vRecordnumber, this.AllRecords, ref completion.vCount, this.SearchRecord, this.lcOownCode, ref this.owner.RoleButtonArrey);
                        // Rebuilds RoleButton from the array. A null array makes this line throw,
                        // and the catch records the exception.
                        this.owner.RoleButton = new System.Collections.Generic.List<string>(this.owner.RoleButtonArrey);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // The service fills the count and RoleButton through two leading out
                        // parameters.
                        completion.mResult = client.GetCommoditySpecificView(out completion.vCount, out this.owner.RoleButton, this.vRecordnumber, this.AllRecords, this.SearchRecord, this.lcOownCode);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetCommoditySpecificViewWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public int vCount;
                
                public void Raise() {
                    if (this.worker.owner.GetCommoditySpecificViewCompleted != null) {
                        // Three slots in the same order as the turnover view: result, count, then
                        // the RoleButton value current when Raise runs.
                        this.worker.owner.GetCommoditySpecificViewCompleted(this.worker.owner, new GetCommoditySpecificViewCompletedEventArgs(new object[] { this.mResult, this.vCount, this.worker.owner.RoleButton }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Browse counterpart for commodity-specific data, with the same main string, sub string
        /// and option type arguments as the turnover browse worker.
        /// </summary>
        private sealed class GetCommoditySpecificBrowseWorker {
            
            public MasterServiceClient owner;
            
            public string tcMainstring;
            
            public string tcSubstring;
            
            public string tcOptionType;
            
            /// <summary>
            /// Passed by ref to both paths; whatever the callee writes stays on the worker and is
            /// not reported in the event.
            /// </summary>
            public string p_Error;
            
            public object userState;
            
            /// <summary>
            /// Passes p_Error into the call by ref, then queues Raise.
            /// </summary>
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // Calls GetCommoditySpecificBrowse on bllCommoditySpecific with the user
                        // from the owner.
                        completion.mResult = new BLL.bllCommoditySpecific(this.owner.CurrentUserObj).GetCommoditySpecificBrowse(this.tcMainstring, this.tcSubstring, this.tcOptionType, ref this.p_Error);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetCommoditySpecificBrowse(this.tcMainstring, this.tcSubstring, this.tcOptionType, ref this.p_Error);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetCommoditySpecificBrowseWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.worker.owner.GetCommoditySpecificBrowseCompleted != null) {
                        this.worker.owner.GetCommoditySpecificBrowseCompleted(this.worker.owner, new GetCommoditySpecificBrowseCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Argument-free fetch of commodity-specific extra detail.
        /// </summary>
        private sealed class GetCommoditySpecificExtraDetailWorker {
            
            public MasterServiceClient owner;
            
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // Calls GetCommoditySpecificExtraDetail on bllCommoditySpecific; it takes
                        // no parameters.
                        completion.mResult = new BLL.bllCommoditySpecific(this.owner.CurrentUserObj).GetCommoditySpecificExtraDetail();
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetCommoditySpecificExtraDetail();
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetCommoditySpecificExtraDetailWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.worker.owner.GetCommoditySpecificExtraDetailCompleted != null) {
                        this.worker.owner.GetCommoditySpecificExtraDetailCompleted(this.worker.owner, new GetCommoditySpecificExtraDetailCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Sends a CommoditySpecificParam and a UserAction string, and returns a string.
        /// </summary>
        private sealed class GetCommoditySpecificUpdateWorker {
            
            public MasterServiceClient owner;
            
            public Model.CommoditySpecificParam vCommoditySpecificParam;
            
            public string UserAction;
            
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // Calls GetCommoditySpecificUpdate on bllCommoditySpecific with the same
                        // two arguments the service path passes.
                        completion.mResult = new BLL.bllCommoditySpecific(this.owner.CurrentUserObj).GetCommoditySpecificUpdate(this.vCommoditySpecificParam, this.UserAction);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetCommoditySpecificUpdate(this.vCommoditySpecificParam, this.UserAction);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetCommoditySpecificUpdateWorker worker;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// String result of the update; null after an exception.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (this.worker.owner.GetCommoditySpecificUpdateCompleted != null) {
                        this.worker.owner.GetCommoditySpecificUpdateCompleted(this.worker.owner, new GetCommoditySpecificUpdateCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Requests letter extra details for a start date, a letter name and tcUserState, through
        /// balLiquidation or the service.
        /// </summary>
        private sealed class GetLiqLetterExtraDetailsWorker {
            
            public MasterServiceClient owner;
            
            /// <summary>
            /// DateTime is a value type, so the date held here is the worker's own copy.
            /// </summary>
            public System.DateTime tdStartDate;
            
            public string tcLetterName;
            
            /// <summary>
            /// An argument to the operation itself, separate from userState, which only travels
            /// back in the event.
            /// </summary>
            public string tcUserState;
            
            public object userState;
            
            /// <summary>
            /// Calls GetLiqLetterExtraDetails on the chosen path, then queues Raise.
            /// </summary>
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // The only worker in this class that uses balLiquidation; the argument
                        // order is the same on both paths.
                        completion.mResult = new BLL.balLiquidation(this.owner.CurrentUserObj).GetLiqLetterExtraDetails(this.tdStartDate, this.tcLetterName, this.tcUserState);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetLiqLetterExtraDetails(this.tdStartDate, this.tcLetterName, this.tcUserState);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetLiqLetterExtraDetailsWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.worker.owner.GetLiqLetterExtraDetailsCompleted != null) {
                        this.worker.owner.GetLiqLetterExtraDetailsCompleted(this.worker.owner, new GetLiqLetterExtraDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Argument-free fetch of code-change constraints, returned as a zip file.
        /// </summary>
        private sealed class GetCodeChangeConstraintsWorker {
            
            public MasterServiceClient owner;
            
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // Uses bllCodeChange with the owner's current user.
                        completion.mResult = new BLL.bllCodeChange(this.owner.CurrentUserObj).GetCodeChangeConstraints();
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetCodeChangeConstraints();
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetCodeChangeConstraintsWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.worker.owner.GetCodeChangeConstraintsCompleted != null) {
                        this.worker.owner.GetCodeChangeConstraintsCompleted(this.worker.owner, new GetCodeChangeConstraintsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Sends a ModClientCodeChange together with OptionName, and returns a string.
        /// </summary>
        private sealed class GetCodeChangeUpdateWorker {
            
            public MasterServiceClient owner;
            
            public Model.ModClientCodeChange vCodeChangeParam;
            
            /// <summary>
            /// Option name forwarded as the second argument on both paths.
            /// </summary>
            public string OptionName;
            
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // Calls GetCodeChangeUpdate on bllCodeChange with the same two arguments
                        // the service path passes.
                        completion.mResult = new BLL.bllCodeChange(this.owner.CurrentUserObj).GetCodeChangeUpdate(this.vCodeChangeParam, this.OptionName);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetCodeChangeUpdate(this.vCodeChangeParam, this.OptionName);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetCodeChangeUpdateWorker worker;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// String returned by the update; null if the call threw.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (this.worker.owner.GetCodeChangeUpdateCompleted != null) {
                        this.worker.owner.GetCodeChangeUpdateCompleted(this.worker.owner, new GetCodeChangeUpdateCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Fetches scrip charge exception records for an exchange code, a scrip code and a start
        /// date, plus a record count. Unlike the view workers, it leaves RoleButton untouched.
        /// </summary>
        private sealed class GetScripChgsExceptionWorker {
            
            public MasterServiceClient owner;
            
            public System.Nullable<int> vRecordnumber;
            
            public bool AllRecords;
            
            public bool SearchRecord;
            
            public string lcExchCode;
            
            public string lcScripCode;
            
            /// <summary>
            /// Start date forwarded as a value copy.
            /// </summary>
            public System.DateTime ldStart_date;
            
            public string tcOptionType;
            
            public string tcOption;
            
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                // Zero default for the count, which the BLL path takes by ref.
                completion.vCount = 0;
                try {
                    if (this.owner.TwoTier) {
                        // On the BLL path the count sits third as a ref argument, between
                        // AllRecords and SearchRecord.
                        completion.mResult = new BLL.bllScripChargesException(this.owner.CurrentUserObj).GetScripChgsException(this.vRecordnumber, this.AllRecords, ref completion.vCount, this.SearchRecord, this.lcExchCode, this.lcScripCode, this.ldStart_date, this.tcOptionType, this.tcOption);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // On the service path the count moves to the front as an out argument; the
                        // remaining arguments keep their relative order.
                        completion.mResult = client.GetScripChgsException(out completion.vCount, this.vRecordnumber, this.AllRecords, this.SearchRecord, this.lcExchCode, this.lcScripCode, this.ldStart_date, this.tcOptionType, this.tcOption);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetScripChgsExceptionWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public int vCount;
                
                public void Raise() {
                    if (this.worker.owner.GetScripChgsExceptionCompleted != null) {
                        // Two slots: the zip result, then the count.
                        this.worker.owner.GetScripChgsExceptionCompleted(this.worker.owner, new GetScripChgsExceptionCompletedEventArgs(new object[] { this.mResult, this.vCount }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Searches scrip charge exceptions using three plain strings: a search string, a sub
        /// string and an option.
        /// </summary>
        private sealed class SearchScripChgsExceptionWorker {
            
            public MasterServiceClient owner;
            
            public string lcSearchstring;
            
            public string lcSubString;
            
            public string tcOption;
            
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // Calls SearchScripChgsException on bllScripChargesException; there are no
                        // ref or out arguments, so the Completion needs only result and error.
                        completion.mResult = new BLL.bllScripChargesException(this.owner.CurrentUserObj).SearchScripChgsException(this.lcSearchstring, this.lcSubString, this.tcOption);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.SearchScripChgsException(this.lcSearchstring, this.lcSubString, this.tcOption);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public SearchScripChgsExceptionWorker worker;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void Raise() {
                    if (this.worker.owner.SearchScripChgsExceptionCompleted != null) {
                        this.worker.owner.SearchScripChgsExceptionCompleted(this.worker.owner, new SearchScripChgsExceptionCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Sends a ScripChgsExceptionParam with UserAction and tcOption, and returns a string.
        /// </summary>
        private sealed class GetScripChgsExceptionUpdateWorker {
            
            public MasterServiceClient owner;
            
            public Model.ScripChgsExceptionParam vScripChgsExceptionParam;
            
            public string UserAction;
            
            public string tcOption;
            
            public object userState;
            
            public void Execute() {
                Completion completion = new Completion();
                completion.worker = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.owner.TwoTier) {
                        // The parameter object, action and option are passed in the same order on
                        // both paths.
                        completion.mResult = new BLL.bllScripChargesException(this.owner.CurrentUserObj).GetScripChgsExceptionUpdate(this.vScripChgsExceptionParam, this.UserAction, this.tcOption);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetScripChgsExceptionUpdate(this.vScripChgsExceptionParam, this.UserAction, this.tcOption);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }
            
            internal sealed class Completion {
                
                public GetScripChgsExceptionUpdateWorker worker;
                
                public System.Exception _Exception;
                
                /// <summary>
                /// String result of the update; null after an exception.
                /// </summary>
                public string mResult;
                
                public void Raise() {
                    if (this.worker.owner.GetScripChgsExceptionUpdateCompleted != null) {
                        this.worker.owner.GetScripChgsExceptionUpdateCompleted(this.worker.owner, new GetScripChgsExceptionUpdateCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.worker.userState));
                    }
                }
            }
        }
        
        private sealed partial class div {
            
            /// <summary>
            /// The owner for the GetPostingAccount call. aqao reads TwoTier and CurrentUserObj from
            /// it, and the completion reaches it through aqap to raise the event.
            /// </summary>
            public MasterServiceClient aqan;
            
            public System.Nullable<int> vRecordnumber;
            
            public bool AllRecords;
            
            public bool SearchRecord;
            
            /// <summary>
            /// Charge code and option type, forwarded in this order to either path.
            /// </summary>
            public string lcChargeCode;
            
            public string lcOptionType;
            
            public object userState;
            
            /// <summary>
            /// Same flow as the named workers: runs GetPostingAccount in process or remotely,
            /// captures any exception, then queues diw.aqaq on the dispatcher.
            /// </summary>
            public void aqao() {
                MasterServiceClient.div.diw completion = new MasterServiceClient.div.diw();
                completion.aqap = this;
                completion._Exception = null;
                completion.mResult = null;
                // The count starts at zero because the BLL path takes it by ref; a failed call
                // reports 0.
                completion.vCount = 0;
                try {
                    if (this.aqan.TwoTier) {
                        // Uses bllPostingAccountDetails, with the count as a ref argument in third
                        // position.
                        completion.mResult = new BLL.bllPostingAccountDetails(this.aqan.CurrentUserObj).GetPostingAccount(this.vRecordnumber, this.AllRecords, ref completion.vCount, this.SearchRecord, this.lcChargeCode, this.lcOptionType);
                    }
                    else {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // The service path returns the count through a leading out parameter.
                        completion.mResult = client.GetPostingAccount(out completion.vCount, this.vRecordnumber, this.AllRecords, this.SearchRecord, this.lcChargeCode, this.lcOptionType);
                    }
                }
                catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                // Queues aqaq rather than calling it, so the event fires on the dispatcher thread
                // after aqao returns.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.aqaq));
            }
        
            // The completion holder aqao fills; aqaq raises GetPostingAccountCompleted on the UI thread.
            internal sealed class diw {
                /// <summary>
                /// Back link from the completion to the div that created it; aqaq reaches the owner
                /// and the userState through it.
                /// </summary>
                public div aqap;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Count reported by the callee, or 0 after a failure.
                /// </summary>
                public int vCount;

                /// <summary>
                /// Raises GetPostingAccountCompleted with result and count only; there is no
                /// RoleButton slot, unlike the view workers.
                /// </summary>
                public void aqaq() {
                    if (this.aqap.aqan.GetPostingAccountCompleted != null) {
                        this.aqap.aqan.GetPostingAccountCompleted(this.aqap.aqan, new GetPostingAccountCompletedEventArgs(new object[] { this.mResult, this.vCount }, this._Exception, false, this.aqap.userState));
                    }
                }
            }
        }
    }
}
