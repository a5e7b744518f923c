namespace FenraTo.ServiceReference1 {
    using System;
    
    
    public partial class Service1Client : System.ServiceModel.ClientBase<FenraTo.ServiceReference1.Service1>, FenraTo.ServiceReference1.Service1 {
        
        private sealed partial class gos {
            
            public void Execute() {
                Service1Client client;
                // Each run gets its own state object, so result, exception and request travel
                // together to the dispatcher callback. Nothing is shared between concurrent runs
                // of the same request type.
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                try {
                    // TwoTier picks where the work runs: in this process through the BLL layer, or
                    // in the remote service through a newly created client. Both branches take the
                    // same arguments in the same order and store their result in the same field,
                    // so handlers cannot tell which path ran.
                    if (this.awme.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        state.mResult = client.LD_AutoScheduler(this.tnEntireexchange, this.tcExchangecode, this.tnEntirebooktype, this.tcBooktypecode, this.tnStartvallan, this.tnEndvallan, this.tdStartdate, this.tdEnddate, this.tcFirmnumber, this.tnIgnorefirmnumber, this.tnAngleselection, this.tnDatasessionid, this.tcBackend, this.tcMainstring, this.tcSubstring, this.tnIgnoreexchange, this.tchavingfilter, this.tcTransactiontype, this.tlIgnorebroughtforward, this.tcClientmasterfilter, this.tnIgnoreExtra, this.tcDatastring, this.tdTransactiondate, this.tcDatacriteria, this.tnTotaldays1, this.tnTotaldays2, this.tnTotaldays3, this.tnTotaldays4, this.tnTotaldays5, this.tnTotaldays6, this.tnAmount, this.tcDbfalias, this.tnEntiredate, this.tnEntirebranch, this.tcBranchcode, this.tcSegment, this.tdTodaydate, this.tnSebiturnover, this.tnAdjustrefund, this.cLDParam1, this.cLDParam2, this.tcRkDataString, this.tdAsOnDate, this.tcExchange, this.tbTradeOnsameTerm, this.tcLocalOutPutDirectory, this.tcCalledFrom, this.tcRkBranchCode, this.tcComputerName, this.tcQuerySelection, this.tbTurnOnStrkPrice, this.tbEntireExchange, this.tcScripCode, this.tcSegmentType, this.tcExpiryDate, this.tcStrikePrice, this.tcOptionType, this.tcUserid, this.tcUserpass, this.tcFinancialyear, this.tcOptionName, this.tcOperationType, this.tcFilePath, this.tnCommodity, this.tcStockOutputFilename, this.tcPositionfile, this.tnProductcontrol, this.tnEntirecompanies, this.tdPoadate, this.tlMarginacrosscompanies, this.tlPoastockacrosscompanies, this.tnListboxitem, this.tcSelectedFirmnumber, this.tlIgnoreprodr, this.tcExportdatafor, this.tnIgnoresales, this.tnVarmargin, this.tnDealermaster, this.tnDealerFrontendcode, this.tcVersioncontrol, this.tnRegionsorting, this.tnEntirestock, this.tnTodelbenefit, this.tnHaircut, this.tnProductwise, this.tnchkPoa, this.tcExchOperation, this.tcBooktype, this.tcGroupcode, this.tnlosspercentage, this.tnProfitpercentage, this.tnExcludevb, this.tdCashpayindate, this.tdFopayindate, this.tlCategoryclient, this.tnIgnorespan, this.tnClearbalance, this.tnOssalesper, this.tnClearStocks, this.tcFirmFilter, this.tcExchangeFilter, this.tnBalancemargin, this.tnProductgroup, this.tdSpandate, this.tnIgnorePoabenefitflag, ref this.P_Error);
                    }
                }
                catch (System.Exception e) {
                    // The exception is caught rather than rethrown, so the failure reaches the
                    // caller only through the event args. Reading Result on those args then
                    // rethrows it through RaiseExceptionIfNecessary.
                    state._Exception = e;
                }
                // The result is always posted to the WPF dispatcher, whether the call succeeded or
                // threw, so the completion handler runs on the UI thread. This needs
                // Application.Current to be set: a null there throws on this worker thread,
                // outside the try, and no completion is raised.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(state.Raise));
            }
            
            /// <summary>
            /// This holds the outcome of one run and carries it from the worker thread to the UI
            /// thread.
            /// </summary>
            internal sealed class CompletionState {
                public Service1Client.gos Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public CompletionState() {
                }
                
                /// <summary>
                /// Raise runs on the UI thread. If no handler is attached when it runs, the result
                /// is dropped without any notice.
                /// </summary>
                public void Raise() {
                    if (this.Request.awme.adyg != null) {
                        // The results array order must match what the event args class reads:
                        // index 0 is the returned object and index 1 is the error text. The
                        // cancelled flag is always false, because this path has no way to cancel.
                        this.Request.awme.adyg.Invoke(this.Request.awme, new LD_AutoSchedulerCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.Request.P_Error}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        private sealed class GetCorrectDateRequest {
            public Service1Client Owner;
            public System.DateTime p_tdTransactiondate;
            public string tcFirmnumber;
            public string tcDatastring;
            public string tcUserid;
            public string tcUserpass;
            public string tcFinancialyear;
            public object userState;
            
            public GetCorrectDateRequest() {
            }
            
            /// <summary>
            /// This runs the date lookup through the same in-process or remote branch as the other
            /// requests and reports the outcome on the UI thread.
            /// </summary>
            public void Execute() {
                Service1Client client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                // A DateTime cannot be null, so a failed call reports DateTime.MinValue together
                // with the exception. Handlers should check Error before they use the date.
                state.mResult = default(System.DateTime);
                try {
                    if (this.Owner.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        state.mResult = client.GetCorrectDate(this.p_tdTransactiondate, this.tcFirmnumber, this.tcDatastring, this.tcUserid, this.tcUserpass, this.tcFinancialyear);
                    }
                }
                catch (System.Exception e) {
                    state._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(state.Raise));
            }
            
            internal sealed class CompletionState {
                public Service1Client.GetCorrectDateRequest Request;
                public System.Exception _Exception;
                public System.DateTime mResult;
                
                public CompletionState() {
                }
                
                public void Raise() {
                    if (this.Request.Owner.adyh != null) {
                        this.Request.Owner.adyh.Invoke(this.Request.Owner, new GetCorrectDateCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        private sealed class DebtCrdtSaveRequest {
            public Service1Client Owner;
            public string p_Str;
            public string tcFirmnumber;
            public string tcDatastring;
            public string tcUserid;
            public string tcUserpass;
            public string tcFinancialyear;
            public string p_Error;
            public object userState;
            
            public DebtCrdtSaveRequest() {
            }
            
            /// <summary>
            /// The save call writes its error text back into p_Error on this request. Raise reads
            /// that field after the call, not a copy taken when the call began.
            /// </summary>
            public void Execute() {
                Service1Client client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                // If the call throws, this stays null, so the event reports a null result with the
                // exception.
                state.mResult = null;
                try {
                    if (this.Owner.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        state.mResult = client.LD_DebtCrdtSave(this.p_Str, this.tcFirmnumber, this.tcDatastring, this.tcUserid, this.tcUserpass, this.tcFinancialyear, ref this.p_Error);
                    }
                }
                catch (System.Exception e) {
                    state._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(state.Raise));
            }
            
            internal sealed class CompletionState {
                public Service1Client.DebtCrdtSaveRequest Request;
                public System.Exception _Exception;
                public string mResult;
                
                public CompletionState() {
                }
                
                public void Raise() {
                    if (this.Request.Owner.adyi != null) {
                        this.Request.Owner.adyi.Invoke(this.Request.Owner, new LD_DebtCrdtSaveCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.Request.p_Error}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        private sealed class SettlementmasterRequest {
            public Service1Client Owner;
            public int tnDatasessionid;
            public int tnAngleselection;
            public string tcDatacriteria;
            public string p_UserName;
            public string p_Password;
            public string tcDatastring;
            public string tcFirmnumber;
            public string tcFinancialyear;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public System.DateTime tdTransactiondate;
            public string p_Error;
            public object userState;
            
            public SettlementmasterRequest() {
            }
            
            /// <summary>
            /// The settlement lookup returns a clsZipFile. That object and p_Error are reported
            /// together, in that order.
            /// </summary>
            public void Execute() {
                Service1Client client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                try {
                    if (this.Owner.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        state.mResult = client.getSettlementmaster(this.tnDatasessionid, this.tnAngleselection, this.tcDatacriteria, this.p_UserName, this.p_Password, this.tcDatastring, this.tcFirmnumber, this.tcFinancialyear, this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tdTransactiondate, ref this.p_Error);
                    }
                }
                catch (System.Exception e) {
                    state._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(state.Raise));
            }
            
            internal sealed class CompletionState {
                public Service1Client.SettlementmasterRequest Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public CompletionState() {
                }
                
                public void Raise() {
                    if (this.Request.Owner.adyj != null) {
                        this.Request.Owner.adyj.Invoke(this.Request.Owner, new getSettlementmasterCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.Request.p_Error}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        private sealed class SetupparametersRequest {
            public Service1Client Owner;
            public int tnDatasessionid;
            public int tnAngleselection;
            public string tcDatastring;
            public string p_UserName;
            public string p_Password;
            public string tcFirmnumber;
            public string tcFinancialyear;
            public string p_Error;
            public object userState;
            
            public SetupparametersRequest() {
            }
            
            /// <summary>
            /// This fetches the setup parameters through either tier. The result and the error text
            /// are reported as a pair in the same way as the settlement lookup.
            /// </summary>
            public void Execute() {
                Service1Client client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                try {
                    if (this.Owner.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        state.mResult = client.getsetupparameters(this.tnDatasessionid, this.tnAngleselection, this.tcDatastring, this.p_UserName, this.p_Password, this.tcFirmnumber, this.tcFinancialyear, ref this.p_Error);
                    }
                }
                catch (System.Exception e) {
                    state._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(state.Raise));
            }
            
            internal sealed class CompletionState {
                public Service1Client.SetupparametersRequest Request;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                
                public CompletionState() {
                }
                
                public void Raise() {
                    if (this.Request.Owner.adyk != null) {
                        this.Request.Owner.adyk.Invoke(this.Request.Owner, new getsetupparametersCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.Request.p_Error}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        private sealed class SetJobCollRequest {
            public Service1Client Owner;
            public System.Collections.Generic.List<string> tcJobName;
            public System.Collections.Generic.List<string> tcJobUrl;
            public System.Collections.Generic.List<string> tcStartDate;
            public System.Collections.Generic.List<string> tcHour;
            public System.Collections.Generic.List<string> tcMinuts;
            public System.Collections.Generic.List<string> tcUserid;
            public System.Collections.Generic.List<string> tcUserpass;
            public System.Collections.Generic.List<string> tcDatastring;
            public System.Collections.Generic.List<string> Freq;
            public object userState;
            
            public SetJobCollRequest() {
            }
            
            /// <summary>
            /// This registers several jobs as one request. Its completion carries a list with one
            /// entry per job, not a single string.
            /// </summary>
            public void Execute() {
                Service1Client client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                // This stays null if the remote call fails or the lists are rejected before the
                // loop starts. In that case the event reports null and no partial list.
                state._Result = null;
                try {
                    if (this.Owner.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        // The lists are sent as they are. Any check on their lengths is left to
                        // the service.
                        state._Result = client.LD_SetJob_Coll(this.tcJobName, this.tcJobUrl, this.tcStartDate, this.tcHour, this.tcMinuts, this.tcUserid, this.tcUserpass, this.tcDatastring, this.Freq);
                    }
                }
                catch (System.Exception e) {
                    state._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(state.Raise));
            }
            
            internal sealed class CompletionState {
                public Service1Client.SetJobCollRequest Request;
                public System.Exception _Exception;
                public System.Collections.Generic.List<string> _Result;
                
                public CompletionState() {
                }
                
                public void Raise() {
                    // A handler attached or removed between the call and this point affects
                    // whether this run is reported, because the check is made only at raise time.
                    if (this.Request.Owner.adyl != null) {
                        this.Request.Owner.adyl.Invoke(this.Request.Owner, new LD_SetJob_CollCompletedEventArgs(new object[] {
                                    this._Result}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        private sealed class SetJobRequest {
            public Service1Client Owner;
            public string tcJobName;
            public string tcJobUrl;
            public string tcStartDate;
            public string tcHour;
            public string tcMinuts;
            public string tcUserid;
            public string tcUserpass;
            public string tcDatastring;
            public string Freq;
            public object userState;
            
            public SetJobRequest() {
            }
            
            /// <summary>
            /// This registers a single job with the same nine values that one entry of the batch
            /// form carries.
            /// </summary>
            public void Execute() {
                Service1Client client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                try {
                    if (this.Owner.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = ServiceFactory.CreateService1Client();
                        state.mResult = client.LD_SetJob(this.tcJobName, this.tcJobUrl, this.tcStartDate, this.tcHour, this.tcMinuts, this.tcUserid, this.tcUserpass, this.tcDatastring, this.Freq);
                    }
                }
                catch (System.Exception e) {
                    state._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(state.Raise));
            }
            
            internal sealed class CompletionState {
                public Service1Client.SetJobRequest Request;
                public System.Exception _Exception;
                public string mResult;
                
                public CompletionState() {
                }
                
                public void Raise() {
                    if (this.Request.Owner.adym != null) {
                        this.Request.Owner.adym.Invoke(this.Request.Owner, new LD_SetJobCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
        
        private sealed class GetDateRequest {
            public Service1Client Owner;
            public System.DateTime tdTransactiondate;
            public object userState;
            
            public GetDateRequest() {
            }
            
            /// <summary>
            /// This fetches two date strings for one transaction date. They are reported as Result
            /// first, then the FO pay-in date.
            /// </summary>
            public void Execute() {
                Service1Client client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                // Both strings start empty, not null. A failed call therefore still reports two
                // empty strings alongside the exception.
                state.mResult = string.Empty;
                state.FOPayindate = string.Empty;
                try {
                    if (this.Owner.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        // Each remote run creates its own client from the factory and does not
                        // reuse one held by the owner.
                        client = ServiceFactory.CreateService1Client();
                        state.mResult = client.GetDate(out state.FOPayindate, this.tdTransactiondate);
                    }
                }
                catch (System.Exception e) {
                    state._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(state.Raise));
            }
            
            internal sealed class CompletionState {
                public Service1Client.GetDateRequest Request;
                public System.Exception _Exception;
                public string mResult;
                public string FOPayindate;
                
                public CompletionState() {
                }
                
                public void Raise() {
                    if (this.Request.Owner.adyn != null) {
                        // The order here must match the getters of GetDateCompletedEventArgs: the
                        // first value is returned as the main result and the pay-in date second.
                        this.Request.Owner.adyn.Invoke(this.Request.Owner, new GetDateCompletedEventArgs(new object[] {
                                    this.mResult,
                                    this.FOPayindate}, this._Exception, false, this.Request.userState));
                    }
                }
            }
        }
    }
}
