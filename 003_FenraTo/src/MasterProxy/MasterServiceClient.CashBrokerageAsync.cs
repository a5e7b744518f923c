/*
 * Runs the cash company master, normal brokerage, delivery brokerage and terminal brokerage
 * operations as work items and reports each outcome through a matching Completed event on
 * MasterServiceClient. Each private nested class holds one operation's arguments plus a back
 * reference to the owning client. Its work method either calls an in-process BLL object built from
 * CurrentUserObj, when the client's TwoTier flag is set, or calls a new service client from
 * ServiceFactory.CreateMasterClient. The result, any output values and any caught exception are
 * stored in a nested Completion object, and its RaiseCompleted is queued through
 * Dispatcher.BeginInvoke so subscribers run on the application's dispatcher thread. The view and
 * details operations also write the role button list into the client's shared RoleButton and
 * RoleButtonArrey fields, and the completion reads that list back when it fires.
 */
namespace FenraTo.MasterProxy {
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        private sealed partial class dkj {
            /// <summary>
            /// Arguments for the cash company master view request. aqdq reads these fields as they
            /// stand when it runs and does not check them, so they must be set before it starts.
            /// </summary>
            public bool AllRecords;
            public bool SearchRecord;
            /// <summary>
            /// Owning client: it supplies the TwoTier switch, the CurrentUserObj handed to the BLL
            /// object, and the GetCashCompanyMasterViewCompleted event that reports the outcome.
            /// </summary>
            public MasterServiceClient aqdp;
            public string lcOownCode;
            public string tcOptionType;
            /// <summary>
            /// Opaque caller value. It is never read here, only forwarded into the event args so a
            /// handler can tell which request an event answers.
            /// </summary>
            public object userState;
            /// <summary>
            /// Passed unchanged to both the BLL and the service call; a null record number goes
            /// through as null, and its meaning is decided there.
            /// </summary>
            public System.Nullable<int> vRecordnumber;
            /// <summary>
            /// Performs the view request and reports it. Everything that can fail, including
            /// creating the service client, sits inside the try, so a failure becomes the event's
            /// error instead of escaping. The BeginInvoke after the catch runs on both success and
            /// failure, so each run queues one RaiseCompleted.
            /// </summary>
            public void aqdq() {
                FenraTo.MasterProxy.MasterServiceClient client;
                // The Completion is created before the call, so it already holds known starting
                // values if the call throws partway.
                FenraTo.MasterProxy.MasterServiceClient.dkj.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dkj.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // The counters start at 0 and are handed to the call by ref or out. A handler sees
                // 0 only if the call never wrote them.
                completion.vCount = 0;
                completion.SearchRecNo = 0;
                try
                {
                    // TwoTier picks the path: true runs the BLL in this process under the current
                    // user, false goes through the master service.
                    if (this.aqdp.TwoTier)
                    {
                        // In the BLL signature, the ref vCount sits between AllRecords and
                        // SearchRecord, and SearchRecNo comes last. The service call below puts
                        // both outputs first, so a change to one argument list has to be mirrored
                        // in the other branch by position.
                        completion.mResult = new BLL.bllCashCompanyMaster(this.aqdp.CurrentUserObj).GetCashCompanyMasterView(this.vRecordnumber, this.AllRecords, ref completion.vCount, this.SearchRecord, this.lcOownCode, this.tcOptionType, ref completion.SearchRecNo);
                    }
                    else
                    {
                        // A new service client is obtained on every run in this branch; no client
                        // is kept between runs.
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetCashCompanyMasterView(out completion.vCount, out completion.SearchRecNo, this.vRecordnumber, this.AllRecords, this.SearchRecord, this.lcOownCode, this.tcOptionType);
                    }
                }
                catch (System.Exception ex)
                {
                    // The exception is kept, not rethrown. mResult is assigned only when the call
                    // returns, so it stays null whenever the call throws.
                    completion._Exception = ex;
                }
                // BeginInvoke only queues the callback and returns. aqdq does not wait for the
                // handlers, and they run later on the dispatcher thread of Application.Current.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Carries one run's outcome to the dispatcher. Each run creates its own instance, so
            /// overlapping runs cannot overwrite each other's result, counts or exception.
            /// </summary>
            internal sealed class Completion {
                /// <summary>
                /// Back reference that RaiseCompleted follows to reach the client, its event and
                /// the caller's userState.
                /// </summary>
                public FenraTo.MasterProxy.MasterServiceClient.dkj Owner;

                public System.Exception _Exception;

                /// <summary>
                /// Result of the view call; null if the call failed.
                /// </summary>
                public Model.clsZipFile mResult;

                public int vCount;

                /// <summary>
                /// Second output of the view call, filled alongside vCount by ref in the BLL path
                /// and by out in the service path.
                /// </summary>
                public int SearchRecNo;

                public Completion() {
                }
                
                /// <summary>
                /// Builds the event arguments from this run's values. The object array order,
                /// mResult then vCount then SearchRecNo, is the layout handed to
                /// GetCashCompanyMasterViewCompletedEventArgs, so reordering it changes what each
                /// slot holds.
                /// </summary>
                public void RaiseCompleted() {
                    // With no subscriber attached, the result and any captured exception are
                    // dropped without notice.
                    if ((this.Owner.aqdp.GetCashCompanyMasterViewCompleted != null)) {
                        // The sender is the client, not the work item. _Exception may be null on
                        // success, and the third constructor argument is the constant false.
                        this.Owner.aqdp.GetCashCompanyMasterViewCompleted(this.Owner.aqdp, new FenraTo.MasterProxy.GetCashCompanyMasterViewCompletedEventArgs(new object[] {
                                            this.mResult,
                                            this.vCount,
                                            this.SearchRecNo}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item for the cash company master details request. It takes no query arguments;
        /// besides the zip result it produces a role button list, which it stores on the client
        /// rather than on its Completion.
        /// </summary>
        private sealed class dkl {
            public FenraTo.MasterProxy.MasterServiceClient aqdt;
            
            public object userState;

            /// <summary>
            /// The constructor sets nothing, so every field starts at its default (null, 0 or
            /// false) until it is assigned.
            /// </summary>
            public dkl()
            {
            }
            
            /// <summary>
            /// Fetches the details and queues the completion, following the same try, capture and
            /// dispatch sequence as the other work methods.
            /// </summary>
            public void aqdu() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dkl.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dkl.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (this.aqdt.TwoTier)
                    {
                        // The BLL fills the client's RoleButtonArrey array by ref. That array is
                        // the source for the list built on the next line.
                        completion.mResult = new BLL.bllCashCompanyMaster(this.aqdt.CurrentUserObj).GetCashCompanyMasterDetails(ref this.aqdt.RoleButtonArrey);
                        // Copies the array into a new list so RoleButton reflects this call in
                        // two-tier mode. If the BLL leaves the array null, the List constructor
                        // throws ArgumentNullException inside the try; the event then carries that
                        // error even though mResult was already assigned.
                        this.aqdt.RoleButton = new System.Collections.Generic.List<string>(this.aqdt.RoleButtonArrey);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        // The service path writes the client's RoleButton list directly through
                        // out and leaves RoleButtonArrey as it was.
                        completion.mResult = client.GetCashCompanyMasterDetails(out this.aqdt.RoleButton);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Holds only the result and the exception; the role buttons are read from the client
            /// when the event is raised.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dkl Owner;

                public System.Exception _Exception;

                /// <summary>
                /// Details result; null if the call threw before returning.
                /// </summary>
                public Model.clsZipFile mResult;

                public Completion() {
                }
                
                /// <summary>
                /// Raises GetDasCompanyMasterDetailsCompleted with two values: the result and the
                /// client's current role button list.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqdt.GetCashCompanyMasterDetailsCompleted != null)) {
                        // RoleButton is read from the client when the dispatcher runs this, not
                        // when the call finished. A later run that completes in between would make
                        // this event carry that run's list.
                        this.Owner.aqdt.GetCashCompanyMasterDetailsCompleted(this.Owner.aqdt, new FenraTo.MasterProxy.GetCashCompanyMasterDetailsCompletedEventArgs(new object[] {
                                            this.mResult,
                                            this.Owner.aqdt.RoleButton}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item for the GetDosCashCompanyMaster request, which sends a main string, file name,
        /// copy count, file type, firm name, ordering and start/end code and name bounds, and
        /// returns a zip result plus an output type string.
        /// </summary>
        private sealed class dkn {
            public FenraTo.MasterProxy.MasterServiceClient aqdx;
            
            public string lcMainString;

            public string tcfilename;

            public int tncopies;

            public int tnFileType;

            public string tcFirmname;

            public string tcOrderBy;

            public string lcStartCode;

            public string lcEndCode;

            public string lcStartName;

            public string lcEndName;
            
            public object userState;

            public dkn()
            {
            }
            
            /// <summary>
            /// Runs GetDosCashCompanyMaster by the TwoTier switch and queues the completion for the
            /// dispatcher.
            /// </summary>
            public void aqdy() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dkn.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dkn.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // p_OutputType starts as string.Empty, so a failed call reports an empty string
                // rather than null unless the call wrote something else first.
                completion.p_OutputType = string.Empty;
                try
                {
                    if (this.aqdx.TwoTier)
                    {
                        // Eleven inputs in declared order, with the ref output type last.
                        completion.mResult = new BLL.bllCashCompanyMaster(this.aqdx.CurrentUserObj).GetDosCashCompanyMaster(this.lcMainString, this.tcfilename, this.tncopies, this.tnFileType, this.tcFirmname, this.tcOrderBy, this.lcStartCode, this.lcEndCode, this.lcStartName, this.lcEndName, ref completion.p_OutputType);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        // The service signature puts the out output type first and then the same
                        // eleven inputs in the same order as the BLL call.
                        completion.mResult = client.GetDosCashCompanyMaster(out completion.p_OutputType, this.lcMainString, this.tcfilename, this.tncopies, this.tnFileType, this.tcFirmname, this.tcOrderBy, this.lcStartCode, this.lcEndCode, this.lcStartName, this.lcEndName);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the zip result and the output type string.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dkn Owner;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public string p_OutputType;

                public Completion()
                {
                }
                
                /// <summary>
                /// Packs mResult and p_OutputType, in that order, for
                /// GetDosCashCompanyMasterCompletedEventArgs.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqdx.GetDosCashCompanyMasterCompleted != null)) {
                        this.Owner.aqdx.GetDosCashCompanyMasterCompleted(this.Owner.aqdx, new FenraTo.MasterProxy.GetDosCashCompanyMasterCompletedEventArgs(new object[] {
                                            this.mResult,
                                            this.p_OutputType}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item for SearchCashCompanyMaster. It sends a search string and a sub string and
        /// returns a single zip result with no extra outputs.
        /// </summary>
        private sealed class dkp {
            public FenraTo.MasterProxy.MasterServiceClient aqeb;
            
            public string lcSearchstring;

            public string lcSubString;
            
            public object userState;

            public dkp()
            {
            }
            
            /// <summary>
            /// Runs the search. Both branches take the two strings in the same order, so only the
            /// target changes.
            /// </summary>
            public void aqec() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dkp.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dkp.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (this.aqeb.TwoTier)
                    {
                        // A new bllCashCompanyMaster is built for each run, bound to the client's
                        // CurrentUserObj at the moment the run executes.
                        completion.mResult = new BLL.bllCashCompanyMaster(this.aqeb.CurrentUserObj).SearchCashCompanyMaster(this.lcSearchstring, this.lcSubString);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        completion.mResult = client.SearchCashCompanyMaster(this.lcSearchstring, this.lcSubString);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the search result and any exception.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dkp Owner;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public Completion()
                {
                }
                
                /// <summary>
                /// The event array has a single element, the search result.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqeb.SearchCashCompanyMasterCompleted != null)) {
                        this.Owner.aqeb.SearchCashCompanyMasterCompleted(this.Owner.aqeb, new FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs(new object[] {
                                            this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item that submits a CashCompanyMasterParam with a UserAction string through
        /// GetCashCompanyMasterUpdate.
        /// </summary>
        private sealed class dkr {
            public FenraTo.MasterProxy.MasterServiceClient aqef;
            
            public Model.CashCompanyMasterParam vCashCompanyMasterParam;

            public string UserAction;
            
            public object userState;

            public dkr()
            {
            }
            
            /// <summary>
            /// Sends the update and reports the string it returns. A thrown exception leaves that
            /// string null and sets the event's error.
            /// </summary>
            public void aqeg() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dkr.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dkr.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (this.aqef.TwoTier)
                    {
                        // The param object is handed to the BLL as it stands when the run
                        // executes, so changes made to it before then are included.
                        completion.mResult = new BLL.bllCashCompanyMaster(this.aqef.CurrentUserObj).GetCashCompanyMasterUpdate(this.vCashCompanyMasterParam, this.UserAction);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetCashCompanyMasterUpdate(this.vCashCompanyMasterParam, this.UserAction);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Unlike the view and search completions, the result here is a string, not a
            /// clsZipFile.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dkr Owner;

                public System.Exception _Exception;

                public string mResult;

                public Completion()
                {
                }
                
                /// <summary>
                /// Raises GetCashCompanyMasterUpdateCompleted with the returned string as its only
                /// value.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqef.GetCashCompanyMasterUpdateCompleted != null)) {
                        this.Owner.aqef.GetCashCompanyMasterUpdateCompleted(this.Owner.aqef, new FenraTo.MasterProxy.GetCashCompanyMasterUpdateCompletedEventArgs(new object[] {
                                            this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item for the normal brokerage view. It sends a record number, flags, code, device,
        /// option type and called-for string, and receives a zip result, a record count, a maximum
        /// brokerage value and the role button list.
        /// </summary>
        private sealed class dkt {
            public FenraTo.MasterProxy.MasterServiceClient aqej;
            
            public System.Nullable<int> vRecordnumber;
            
            public bool AllRecords;
            
            public bool SearchRecord;
            
            public string lcOownCode;
            
            public string lcDevice;
            
            public string lcOptionType;

            public string lcCalledFor;
            
            public object userState;

            public dkt()
            {
            }
            
            /// <summary>
            /// Runs the normal brokerage view and queues its completion.
            /// </summary>
            public void aqek() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dkt.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dkt.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                completion.vCount = 0;
                // vMaxBrok is a double starting at 0; like vCount, it keeps that value unless the
                // call writes it.
                completion.vMaxBrok = 0;
                try
                {
                    if (this.aqej.TwoTier)
                    {
                        // The BLL takes the seven inputs first, then ref vCount, ref vMaxBrok and
                        // the client's RoleButtonArrey, in that order.
                        completion.mResult = new BLL.bllNormalBrokerage(this.aqej.CurrentUserObj).GetNormalBrokerageView(this.vRecordnumber, this.AllRecords, this.SearchRecord, this.lcOownCode, this.lcDevice, this.lcOptionType, this.lcCalledFor, ref completion.vCount, ref completion.vMaxBrok, ref this.aqej.RoleButtonArrey);
                        // The array is copied into RoleButton for two-tier runs. A null array
                        // would throw here and be reported as the event's error.
                        this.aqej.RoleButton = new System.Collections.Generic.List<string>(this.aqej.RoleButtonArrey);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        // The service call leads with three outs (count, max brokerage, the
                        // client's RoleButton) and then the same seven inputs.
                        completion.mResult = client.GetNormalBrokerageView(out completion.vCount, out completion.vMaxBrok, out this.aqej.RoleButton, this.vRecordnumber, this.AllRecords, this.SearchRecord, this.lcOownCode, this.lcDevice, this.lcOptionType, this.lcCalledFor);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the zip result, count and maximum brokerage. The role list stays
            /// on the client.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dkt Owner;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public int vCount;

                public double vMaxBrok;

                public Completion()
                {
                }
                
                /// <summary>
                /// Packs four values in order: result, count, maximum brokerage, and the client's
                /// RoleButton as it is when the dispatcher runs this.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqej.GetNormalBrokerageViewCompleted != null)) {
                        this.Owner.aqej.GetNormalBrokerageViewCompleted(this.Owner.aqej, new FenraTo.MasterProxy.GetNormalBrokerageViewCompletedEventArgs(new object[] {
                                            this.mResult,
                                            this.vCount,
                                            this.vMaxBrok,
                                            this.Owner.aqej.RoleButton}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item that submits a NormalBrokerageParam with a UserAction and tcOptionType through
        /// GetNormalBrokerageUpdate.
        /// </summary>
        private sealed class dkv {
            public FenraTo.MasterProxy.MasterServiceClient aqen;
            
            public Model.NormalBrokerageParam vNormalBrokerageParam;

            public string UserAction;

            public string tcOptionType;
            
            public object userState;

            public dkv()
            {
            }
            
            /// <summary>
            /// Sends the normal brokerage update. The three arguments go to both paths in the same
            /// order.
            /// </summary>
            public void aqeo() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dkv.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dkv.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (this.aqen.TwoTier)
                    {
                        // The returned string becomes mResult; it stays null if the call throws.
                        completion.mResult = new BLL.bllNormalBrokerage(this.aqen.CurrentUserObj).GetNormalBrokerageUpdate(this.vNormalBrokerageParam, this.UserAction, this.tcOptionType);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetNormalBrokerageUpdate(this.vNormalBrokerageParam, this.UserAction, this.tcOptionType);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the string returned by the update.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dkv Owner;

                public System.Exception _Exception;

                public string mResult;

                public Completion()
                {
                }
                
                /// <summary>
                /// Raises GetNormalBrokerageUpdateCompleted with the returned string as its single
                /// value.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqen.GetNormalBrokerageUpdateCompleted != null)) {
                        this.Owner.aqen.GetNormalBrokerageUpdateCompleted(this.Owner.aqen, new FenraTo.MasterProxy.GetNormalBrokerageUpdateCompletedEventArgs(new object[] {
                                            this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item for GetNormalBrokerageBrowse. It sends the int tnAngelSelection and four
        /// strings and returns a zip result; an error string comes back through the p_Error field.
        /// </summary>
        private sealed class dkx {
            public FenraTo.MasterProxy.MasterServiceClient aqer;
            
            public int tnAngelSelection;

            public string tcMainstring;

            public string tcSubstring;

            public string tcOptionType;

            public string tcCalledFor;

            /// <summary>
            /// Passed by ref in both paths, so the callee can overwrite it. Whatever it writes
            /// stays on this object, and RaiseCompleted forwards only mResult.
            /// </summary>
            public string p_Error;
            
            public object userState;

            public dkx()
            {
            }
            
            /// <summary>
            /// Runs the browse request and queues its completion on the dispatcher.
            /// </summary>
            public void aqes() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dkx.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dkx.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (this.aqer.TwoTier)
                    {
                        // Both branches use the same argument order, with ref p_Error last, unlike
                        // the view calls where the outputs move position.
                        completion.mResult = new BLL.bllNormalBrokerage(this.aqer.CurrentUserObj).GetNormalBrokerageBrowse(this.tnAngelSelection, this.tcMainstring, this.tcSubstring, this.tcOptionType, this.tcCalledFor, ref this.p_Error);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        // The service path writes back into the same p_Error field as the BLL
                        // path.
                        completion.mResult = client.GetNormalBrokerageBrowse(this.tnAngelSelection, this.tcMainstring, this.tcSubstring, this.tcOptionType, this.tcCalledFor, ref this.p_Error);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the browse result.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dkx Owner;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public Completion()
                {
                }
                
                /// <summary>
                /// Raises GetNormalBrokerageBrowseCompleted with the single browse result.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqer.GetNormalBrokerageBrowseCompleted != null)) {
                        this.Owner.aqer.GetNormalBrokerageBrowseCompleted(this.Owner.aqer, new FenraTo.MasterProxy.GetNormalBrokerageBrowseCompletedEventArgs(new object[] {
                                            this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item for GetDosNormalBrokerage. It sends a main string, file name, copy count, file
        /// type, start and end codes and an option type, and returns a zip result and an output
        /// type string.
        /// </summary>
        private sealed class dkz {
            public FenraTo.MasterProxy.MasterServiceClient aqev;
            
            public string tcMainstring;

            public string tcfilename;

            public int tncopies;

            public int tnFileType;

            public string tcStartCode;

            public string tcEndCode;

            public string tcOptionType;
            
            public object userState;

            public dkz()
            {
            }
            
            /// <summary>
            /// Runs GetDosNormalBrokerage and queues its completion.
            /// </summary>
            public void aqew() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dkz.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dkz.Completion();
                completion.Owner = this;
                completion._Exception = null;
                // Starting p_OutputType at string.Empty keeps the reported output type non-null
                // when the call fails before writing it.
                completion.p_OutputType = string.Empty;
                completion.mResult = null;
                try
                {
                    if (this.aqev.TwoTier)
                    {
                        // Seven inputs, then ref p_OutputType.
                        completion.mResult = new BLL.bllNormalBrokerage(this.aqev.CurrentUserObj).GetDosNormalBrokerage(this.tcMainstring, this.tcfilename, this.tncopies, this.tnFileType, this.tcStartCode, this.tcEndCode, this.tcOptionType, ref completion.p_OutputType);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        // out p_OutputType first, then the same seven inputs.
                        completion.mResult = client.GetDosNormalBrokerage(out completion.p_OutputType, this.tcMainstring, this.tcfilename, this.tncopies, this.tnFileType, this.tcStartCode, this.tcEndCode, this.tcOptionType);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the output type and zip result; their field order here does not
            /// affect the event, which sets its own order.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dkz Owner;

                public System.Exception _Exception;

                public string p_OutputType;

                public Model.clsZipFile mResult;

                public Completion()
                {
                }
                
                /// <summary>
                /// The array is ordered result then output type, whatever the field order above.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqev.GetDosNormalBrokerageCompleted != null)) {
                        this.Owner.aqev.GetDosNormalBrokerageCompleted(this.Owner.aqev, new FenraTo.MasterProxy.GetDosNormalBrokerageCompletedEventArgs(new object[] {
                                            this.mResult,
                                            this.p_OutputType}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Raises GetDosNormalBrokerageCompleted from values already assigned to its fields. It has
        /// no work method or Completion of its own.
        /// </summary>
        private sealed class dlb {
            /// <summary>
            /// Zip result to report, assigned directly on this object before aqfa runs.
            /// </summary>
            public Model.clsZipFile mResult;

            /// <summary>
            /// Output type string to report with the result.
            /// </summary>
            public string p_OutputType;
            
            public FenraTo.MasterProxy.MasterServiceClient aqez;
            
            public object userState;

            public dlb()
            {
            }
            
            /// <summary>
            /// Raises the event on whatever thread calls aqfa; no dispatcher is involved here. The
            /// error is read from the client's _Exception field, not from this object.
            /// </summary>
            public void aqfa() {
                if ((this.aqez.GetDosNormalBrokerageCompleted != null)) {
                    this.aqez.GetDosNormalBrokerageCompleted(this.aqez, new FenraTo.MasterProxy.GetDosNormalBrokerageCompletedEventArgs(new object[] {
                                        this.mResult,
                                        this.p_OutputType}, this.aqez._Exception, false, this.userState));
                }
            }
        }
        
        /// <summary>
        /// Work item for the delivery brokerage view. Its inputs and outputs match the normal
        /// brokerage view, but it goes through bllDeliveryBrokerage and GetDeliveryBrokerageView.
        /// </summary>
        private sealed class dlc {
            public FenraTo.MasterProxy.MasterServiceClient aqfb;
            
            public System.Nullable<int> vRecordnumber;
            
            public bool AllRecords;
            
            public bool SearchRecord;
            
            public string lcOownCode;
            
            public string lcDevice;
            
            public string lcOptionType;

            public string lcCalledFor;
            
            public object userState;

            public dlc()
            {
            }
            
            /// <summary>
            /// Runs the delivery brokerage view and queues its completion.
            /// </summary>
            public void aqfc() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dlc.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dlc.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.vCount = 0;
                completion.vMaxBrok = 0;
                completion.mResult = null;
                try
                {
                    if (this.aqfb.TwoTier)
                    {
                        // Same layout as the normal brokerage view: seven inputs, then ref count,
                        // ref maximum brokerage and the client's RoleButtonArrey.
                        completion.mResult = new BLL.bllDeliveryBrokerage(this.aqfb.CurrentUserObj).GetDeliveryBrokerageView(this.vRecordnumber, this.AllRecords, this.SearchRecord, this.lcOownCode, this.lcDevice, this.lcOptionType, this.lcCalledFor, ref completion.vCount, ref completion.vMaxBrok, ref this.aqfb.RoleButtonArrey);
                        // Refreshes the client's RoleButton from the array written just above; a
                        // null array throws here and is reported as the event's error.
                        this.aqfb.RoleButton = new System.Collections.Generic.List<string>(this.aqfb.RoleButtonArrey);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        // Three outs first, the last writing the client's RoleButton directly,
                        // followed by the seven inputs.
                        completion.mResult = client.GetDeliveryBrokerageView(out completion.vCount, out completion.vMaxBrok, out this.aqfb.RoleButton, this.vRecordnumber, this.AllRecords, this.SearchRecord, this.lcOownCode, this.lcDevice, this.lcOptionType, this.lcCalledFor);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the count, maximum brokerage and zip result.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dlc Owner;

                public System.Exception _Exception;

                public int vCount;

                public double vMaxBrok;

                public Model.clsZipFile mResult;

                public Completion()
                {
                }
                
                /// <summary>
                /// Four values in order: result, count, maximum brokerage, and the client's
                /// RoleButton as it is when the dispatcher runs this.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqfb.GetDeliveryBrokerageViewCompleted != null)) {
                        this.Owner.aqfb.GetDeliveryBrokerageViewCompleted(this.Owner.aqfb, new FenraTo.MasterProxy.GetDeliveryBrokerageViewCompletedEventArgs(new object[] {
                                            this.mResult,
                                            this.vCount,
                                            this.vMaxBrok,
                                            this.Owner.aqfb.RoleButton}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item for GetDeliveryBrokerageBrowse. It takes four strings, with no selection
        /// number, and returns a zip result; an error string comes back through p_Error.
        /// </summary>
        private sealed class dle {
            public FenraTo.MasterProxy.MasterServiceClient aqff;
            
            public string tcMainstring;

            public string tcSubstring;

            public string tcOptionType;

            public string tcCalledFor;

            /// <summary>
            /// Written back by ref from either path; it is not copied into the completion.
            /// </summary>
            public string p_Error;
            
            public object userState;

            public dle()
            {
            }
            
            /// <summary>
            /// Runs the delivery browse and queues its completion.
            /// </summary>
            public void aqfg() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dle.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dle.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (this.aqff.TwoTier)
                    {
                        // Same argument order as the service call below, ending with ref p_Error.
                        completion.mResult = new BLL.bllDeliveryBrokerage(this.aqff.CurrentUserObj).GetDeliveryBrokerageBrowse(this.tcMainstring, this.tcSubstring, this.tcOptionType, this.tcCalledFor, ref this.p_Error);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetDeliveryBrokerageBrowse(this.tcMainstring, this.tcSubstring, this.tcOptionType, this.tcCalledFor, ref this.p_Error);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the delivery browse result.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dle Owner;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public Completion()
                {
                }
                
                /// <summary>
                /// Raises GetDeliveryBrokerageBrowseCompleted with one value.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqff.GetDeliveryBrokerageBrowseCompleted != null)) {
                        this.Owner.aqff.GetDeliveryBrokerageBrowseCompleted(this.Owner.aqff, new FenraTo.MasterProxy.GetDeliveryBrokerageBrowseCompletedEventArgs(new object[] {
                                            this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item that submits a DeliveryBrokerageParam with a UserAction and lcOptionType
        /// through GetDeliveryBrokerageUpdate.
        /// </summary>
        private sealed class dlg {
            public FenraTo.MasterProxy.MasterServiceClient aqfj;
            
            public Model.DeliveryBrokerageParam vDeliveryBrokerageParam;

            public string UserAction;

            public string lcOptionType;
            
            public object userState;

            public dlg()
            {
            }
            
            /// <summary>
            /// Sends the delivery update and reports the string it returns.
            /// </summary>
            public void aqfk() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dlg.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dlg.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (this.aqfj.TwoTier)
                    {
                        // Both paths take the param, the action and the option type in this order.
                        completion.mResult = new BLL.bllDeliveryBrokerage(this.aqfj.CurrentUserObj).GetDeliveryBrokerageUpdate(this.vDeliveryBrokerageParam, this.UserAction, this.lcOptionType);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetDeliveryBrokerageUpdate(this.vDeliveryBrokerageParam, this.UserAction, this.lcOptionType);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// The result here is the update's string; it stays null when the call throws.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dlg Owner;

                public System.Exception _Exception;

                public string mResult;

                public Completion()
                {
                }
                
                /// <summary>
                /// Raises GetDeliveryBrokerageUpdateCompleted with the returned string.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqfj.GetDeliveryBrokerageUpdateCompleted != null)) {
                        this.Owner.aqfj.GetDeliveryBrokerageUpdateCompleted(this.Owner.aqfj, new FenraTo.MasterProxy.GetDeliveryBrokerageUpdateCompletedEventArgs(new object[] {
                                            this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item for GetDosDeliveryBrokerage. Its inputs match the normal brokerage DOS
        /// request, and it returns a zip result and an output type string.
        /// </summary>
        private sealed class dli {
            public FenraTo.MasterProxy.MasterServiceClient aqfn;
            
            public string tcMainstring;

            public string tcfilename;

            public int tncopies;

            public int tnFileType;

            public string tcStartCode;

            public string tcEndCode;

            public string tcOptionType;
            
            public object userState;

            public dli()
            {
            }
            
            /// <summary>
            /// Runs GetDosDeliveryBrokerage and queues its completion.
            /// </summary>
            public void aqfo() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dli.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dli.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // Empty string, not null, is what a failed run reports for the output type unless
                // the call wrote one first.
                completion.p_OutputType = string.Empty;
                try
                {
                    if (this.aqfn.TwoTier)
                    {
                        // Seven inputs, then ref p_OutputType, mirroring the normal brokerage DOS
                        // call.
                        completion.mResult = new BLL.bllDeliveryBrokerage(this.aqfn.CurrentUserObj).GetDosDeliveryBrokerage(this.tcMainstring, this.tcfilename, this.tncopies, this.tnFileType, this.tcStartCode, this.tcEndCode, this.tcOptionType, ref completion.p_OutputType);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        // The service version puts out p_OutputType first.
                        completion.mResult = client.GetDosDeliveryBrokerage(out completion.p_OutputType, this.tcMainstring, this.tcfilename, this.tncopies, this.tnFileType, this.tcStartCode, this.tcEndCode, this.tcOptionType);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the zip result and output type.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dli Owner;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public string p_OutputType;

                public Completion()
                {
                }
                
                /// <summary>
                /// Packs result then output type for GetDosDeliveryBrokerageCompletedEventArgs.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqfn.GetDosDeliveryBrokerageCompleted != null)) {
                        this.Owner.aqfn.GetDosDeliveryBrokerageCompleted(this.Owner.aqfn, new FenraTo.MasterProxy.GetDosDeliveryBrokerageCompletedEventArgs(new object[] {
                                            this.mResult,
                                            this.p_OutputType}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item for the terminal brokerage view. It has no device or called-for input and
        /// produces a zip result, a count and the role button list, with no maximum brokerage
        /// value.
        /// </summary>
        private sealed class dlk {
            public FenraTo.MasterProxy.MasterServiceClient aqfr;
            
            public System.Nullable<int> vRecordnumber;
            
            public bool AllRecords;
            
            public bool SearchRecord;
            
            public string lcOownCode;

            public string tcOptionType;
            
            public object userState;

            public dlk()
            {
            }
            
            /// <summary>
            /// Runs the terminal brokerage view and queues its completion.
            /// </summary>
            public void aqfs() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dlk.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dlk.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // vCount starts at 0 and keeps it unless the call writes a count.
                completion.vCount = 0;
                try
                {
                    if (this.aqfr.TwoTier)
                    {
                        // Like the cash company view, ref vCount sits between AllRecords and
                        // SearchRecord, and the client's RoleButtonArrey comes last.
                        completion.mResult = new BLL.bllTerminalBrokerage(this.aqfr.CurrentUserObj).GetTerminalBrokerageView(this.vRecordnumber, this.AllRecords, ref completion.vCount, this.SearchRecord, this.lcOownCode, this.tcOptionType, ref this.aqfr.RoleButtonArrey);
                        // Copies the array into the client's RoleButton; a null array throws here
                        // and becomes the event's error.
                        this.aqfr.RoleButton = new System.Collections.Generic.List<string>(this.aqfr.RoleButtonArrey);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        // The two outs come first (count, then the client's RoleButton), followed
                        // by the five inputs.
                        completion.mResult = client.GetTerminalBrokerageView(out completion.vCount, out this.aqfr.RoleButton, this.vRecordnumber, this.AllRecords, this.SearchRecord, this.lcOownCode, this.tcOptionType);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the zip result and count.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dlk Owner;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public int vCount;

                public Completion()
                {
                }
                
                /// <summary>
                /// Three values in order: result, count, and the client's RoleButton at the moment
                /// the dispatcher runs this.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqfr.GetTerminalBrokerageViewCompleted != null)) {
                        this.Owner.aqfr.GetTerminalBrokerageViewCompleted(this.Owner.aqfr, new FenraTo.MasterProxy.GetTerminalBrokerageViewCompletedEventArgs(new object[] {
                                            this.mResult,
                                            this.vCount,
                                            this.Owner.aqfr.RoleButton}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item for GetTerminalBrokerageBrowse. It takes three strings and returns a zip
        /// result, with p_Error written back by ref.
        /// </summary>
        private sealed class dlm {
            public FenraTo.MasterProxy.MasterServiceClient aqfv;
            
            public string tcMainstring;

            public string tcSubstring;

            public string tcOptionType;
            
            /// <summary>
            /// Either path may overwrite this by ref; it stays on the work item and is not reported
            /// in the event.
            /// </summary>
            public string p_Error;
            
            public object userState;

            public dlm()
            {
            }
            
            /// <summary>
            /// Runs the terminal browse and queues its completion.
            /// </summary>
            public void aqfw() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dlm.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dlm.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (this.aqfv.TwoTier)
                    {
                        // Same argument order in both branches: three strings, then ref p_Error.
                        completion.mResult = new BLL.bllTerminalBrokerage(this.aqfv.CurrentUserObj).GetTerminalBrokerageBrowse(this.tcMainstring, this.tcSubstring, this.tcOptionType, ref this.p_Error);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetTerminalBrokerageBrowse(this.tcMainstring, this.tcSubstring, this.tcOptionType, ref this.p_Error);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }
            
            /// <summary>
            /// Per-run holder for the terminal browse result.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dlm Owner;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public Completion()
                {
                }
                
                /// <summary>
                /// Raises GetTerminalBrokerageBrowseCompleted with the single result.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqfv.GetTerminalBrokerageBrowseCompleted != null)) {
                        this.Owner.aqfv.GetTerminalBrokerageBrowseCompleted(this.Owner.aqfv, new FenraTo.MasterProxy.GetTerminalBrokerageBrowseCompletedEventArgs(new object[] {
                                            this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item that submits a TerminalBrokerageParam with a UserAction through
        /// GetTerminalBrokerageUpdate. Unlike the other two brokerage updates, it sends no option
        /// type.
        /// </summary>
        private sealed class dlo {
            public FenraTo.MasterProxy.MasterServiceClient aqfz;
            
            public Model.TerminalBrokerageParam vTerminalBrokerageParam;

            public string UserAction;
            
            public object userState;

            public dlo()
            {
            }
            
            /// <summary>
            /// Sends the terminal update and reports the returned string or the caught exception.
            /// </summary>
            public void aqga() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dlo.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dlo.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try
                {
                    if (this.aqfz.TwoTier)
                    {
                        // The param and action are passed as they stand when the run executes.
                        completion.mResult = new BLL.bllTerminalBrokerage(this.aqfz.CurrentUserObj).GetTerminalBrokerageUpdate(this.vTerminalBrokerageParam, this.UserAction);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        completion.mResult = client.GetTerminalBrokerageUpdate(this.vTerminalBrokerageParam, this.UserAction);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the update's string result.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dlo Owner;

                public System.Exception _Exception;

                public string mResult;

                public Completion()
                {
                }
                
                /// <summary>
                /// Raises GetTerminalBrokerageUpdateCompleted with the returned string.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqfz.GetTerminalBrokerageUpdateCompleted != null)) {
                        this.Owner.aqfz.GetTerminalBrokerageUpdateCompleted(this.Owner.aqfz, new FenraTo.MasterProxy.GetTerminalBrokerageUpdateCompletedEventArgs(new object[] {
                                            this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Work item for GetDosTerminalBrokerage. It sends a main string, file name, copy count,
        /// file type and start and end codes, with no option type, and returns a zip result and an
        /// output type string.
        /// </summary>
        private sealed class dlq {
            public FenraTo.MasterProxy.MasterServiceClient aqgd;
            
            public string tcMainstring;

            public string tcfilename;

            public int tncopies;

            public int tnFileType;

            public string tcStartCode;

            public string tcEndCode;
            
            public object userState;

            public dlq()
            {
            }
            
            /// <summary>
            /// Runs GetDosTerminalBrokerage and queues its completion.
            /// </summary>
            public void aqge() {
                FenraTo.MasterProxy.MasterServiceClient client;
                FenraTo.MasterProxy.MasterServiceClient.dlq.Completion completion = new FenraTo.MasterProxy.MasterServiceClient.dlq.Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // Starts the output type at an empty string so the event never carries an
                // uninitialised value.
                completion.p_OutputType = string.Empty;
                try
                {
                    if (this.aqgd.TwoTier)
                    {
                        // Six inputs, then ref p_OutputType.
                        completion.mResult = new BLL.bllTerminalBrokerage(this.aqgd.CurrentUserObj).GetDosTerminalBrokerage(this.tcMainstring, this.tcfilename, this.tncopies, this.tnFileType, this.tcStartCode, this.tcEndCode, ref completion.p_OutputType);
                    }
                    else
                    {
                        client = FenraTo.ServiceFactory.CreateMasterClient();
                        // out p_OutputType leads, followed by the same six inputs.
                        completion.mResult = client.GetDosTerminalBrokerage(out completion.p_OutputType, this.tcMainstring, this.tcfilename, this.tncopies, this.tnFileType, this.tcStartCode, this.tcEndCode);
                    }
                }
                catch (System.Exception ex)
                {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.RaiseCompleted));
            }

            /// <summary>
            /// Per-run holder for the zip result and output type.
            /// </summary>
            internal sealed class Completion {
                public FenraTo.MasterProxy.MasterServiceClient.dlq Owner;

                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public string p_OutputType;
                
                public Completion()
                {
                }
                
                /// <summary>
                /// Packs result then output type for GetDosTerminalBrokerageCompletedEventArgs.
                /// </summary>
                public void RaiseCompleted() {
                    if ((this.Owner.aqgd.GetDosTerminalBrokerageCompleted != null)) {
                        this.Owner.aqgd.GetDosTerminalBrokerageCompleted(this.Owner.aqgd, new FenraTo.MasterProxy.GetDosTerminalBrokerageCompletedEventArgs(new object[] {
                                            this.mResult,
                                            this.p_OutputType}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        private sealed partial class dls {
            /// <summary>
            /// aqgh refers back to the owning MasterServiceClient, like the owner field of the
            /// other nested classes.
            /// </summary>
            public FenraTo.MasterProxy.MasterServiceClient aqgh;

            /// <summary>
            /// Opaque caller value, held the same way as in the other work items.
            /// </summary>
            public object userState;

            public dls()
            {
            }
        }
    }
}
