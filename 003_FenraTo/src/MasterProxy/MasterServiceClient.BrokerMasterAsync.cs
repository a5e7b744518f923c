/*
 * Starts each master-service operation on a background task and reports the outcome on the WPF UI
 * thread through the matching Completed event. Every method follows the same sequence: set the
 * result and out locals to their defaults, call the synchronous operation on a client from
 * ServiceFactory.CreateMasterClient, catch any exception so it does not escape the task, then post
 * a closure to Application.Current.Dispatcher that raises the event. The event arguments carry the
 * packed results, the exception, false and the caller's userState. GetDetailAsync alone can bypass
 * the service when TwoTier is set. The methods return nothing, so the event is the only channel
 * for results and errors.
 */
namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        /// <summary>
        /// Forwards the output file name, copy count, company name and action string to
        /// getPOAIDDosFile, then reports the returned clsZipFile; the later methods repeat this
        /// shape and differ only in their inputs, result type and out values.
        /// </summary>
        public void getPOAIDDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            // The Task returned by StartNew is not kept, so a caller cannot await or cancel the
            // work; completion is known only through getPOAIDDosFileCompleted.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starting at default leaves mResult null, and that null is what a handler
                // receives when the remote call throws.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // This stays null on success, so handlers must use the exception, not a null
                // result, to tell a failure from an empty reply.
                System.Exception _Exception = null;
                try {
                    // A client is requested from ServiceFactory on every call, and all four
                    // arguments are passed through unchanged.
                    mResult = ServiceFactory.CreateMasterClient().getPOAIDDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                catch (System.Exception e) {
                    // Catching every exception keeps the task from faulting and routes the error
                    // into the event arguments instead; if nobody handles the event, the failure
                    // is silently lost.
                    _Exception = e;
                }
                // BeginInvoke queues the raise on the UI dispatcher and returns at once, so
                // handlers run on the UI thread after the worker has finished and may update
                // controls. This step requires System.Windows.Application.Current to exist.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The handler list is read when the queued action runs on the UI thread, not
                    // when the call began; with no subscriber at that moment, the result and any
                    // exception are dropped.
                    if (this.getPOAIDDosFileCompleted != null) {
                        // The arguments are the one-element results array, the captured exception,
                        // a constant false and the caller's userState, which lets a handler match
                        // a reply to the request that produced it.
                        this.getPOAIDDosFileCompleted(this, new getPOAIDDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends the option name and the client-code change list to GetDetailsfromImp and reports a
        /// clsZipFile. The closure captures the list itself, and the worker reads it at an unknown
        /// later time, so the caller should leave the list unchanged until
        /// GetDetailsfromImpCompleted fires.
        /// </summary>
        public void GetDetailsfromImpAsync(string OptionName, System.Collections.Generic.List<Model.ModClientCodeChange> lstClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().GetDetailsfromImp(OptionName, lstClientcode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDetailsfromImpCompleted != null) {
                        this.GetDetailsfromImpCompleted(this, new GetDetailsfromImpCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Follows the same flow as SpanPickupAsync but calls SpanPickupExcelSc; the service also
        /// returns a count through an out parameter, which is packed after the file.
        /// </summary>
        public void SpanPickupExcelScAsync(System.Nullable<int> vRecordnumber, bool AllRecords, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Count starts at zero so a failed call still reports a defined number: if
                // SpanPickupExcelSc throws, the handler receives {null, 0} with the exception set.
                int Count = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().SpanPickupExcelSc(out Count, vRecordnumber, AllRecords);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SpanPickupExcelScCompleted != null) {
                        this.SpanPickupExcelScCompleted(this, new SpanPickupExcelScCompletedEventArgs(new object[] {
                                mResult, Count}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes the span list, the operation string and the old charge code to ModifySpanData and
        /// reports its string reply, which is null on failure. As with every list argument here,
        /// the caller should not change the list until the event fires.
        /// </summary>
        public void ModifySpanDataAsync(System.Collections.Generic.List<Model.SpanPickup> _lstSpanData, string UserOperation, string oldChargCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().ModifySpanData(_lstSpanData, UserOperation, oldChargCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ModifySpanDataCompleted != null) {
                        this.ModifySpanDataCompleted(this, new ModifySpanDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards the nullable record number and the AllRecords flag unchanged to SpanPickup and
        /// reports the file together with the count the service writes through its out parameter.
        /// </summary>
        public void SpanPickupAsync(System.Nullable<int> vRecordnumber, bool AllRecords, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int Count = default(int);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // For example, SpanPickupAsync(null, true) calls SpanPickup(out Count, null,
                    // true); if that returns a file and sets Count to 120, the handler sees {file,
                    // 120}. If it throws, the handler sees {null, 0}.
                    mResult = ServiceFactory.CreateMasterClient().SpanPickup(out Count, vRecordnumber, AllRecords);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SpanPickupCompleted != null) {
                        this.SpanPickupCompleted(this, new SpanPickupCompletedEventArgs(new object[] {
                                mResult, Count}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches details for one charge code, and the service also fills a RoleButton string
        /// list; both are reported as {mResult, RoleButton}.
        /// </summary>
        public void getSExchangeDetailsAsync(string tcChargeCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // RoleButton remains null when the call throws, so a handler reading index 1 must
                // expect null whenever an exception was captured.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getSExchangeDetails(out RoleButton, tcChargeCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSExchangeDetailsCompleted != null) {
                        this.getSExchangeDetailsCompleted(this, new getSExchangeDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Calls GetBrokerMaster with the nullable record number, the AllRecords flag and the
        /// option type, and receives two out values in addition to the file.
        /// </summary>
        public void GetBrokerMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The service fills vCount and RoleButton through out parameters, and they are
                    // packed as {mResult, vCount, RoleButton}: index 1 is the int and index 2 the
                    // list. A failure yields {null, 0, null} together with the exception.
                    mResult = ServiceFactory.CreateMasterClient().GetBrokerMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetBrokerMasterCompleted != null) {
                        this.GetBrokerMasterCompleted(this, new GetBrokerMasterCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes one search criteria string to getBrokerAccCriteria and reports the clsZipFile it
        /// returns, or null with the exception.
        /// </summary>
        public void getBrokerAccCriteriaAsync(string searchCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getBrokerAccCriteria(searchCriteria);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBrokerAccCriteriaCompleted != null) {
                        this.getBrokerAccCriteriaCompleted(this, new getBrokerAccCriteriaCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards five values (main string, output file name, copy count, company name and
        /// action) to getBrokerDetails in that order and reports the resulting clsZipFile.
        /// </summary>
        public void getBrokerDetailsAsync(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getBrokerDetails(tcMainString, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBrokerDetailsCompleted != null) {
                        this.getBrokerDetailsCompleted(this, new getBrokerDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends a DpMasterParam object and the user action string to UpdateBrokerMaster and
        /// reports the string reply. The parameter object is read on the worker thread, so the
        /// caller should not change it while the call is pending.
        /// </summary>
        public void UpdateBrokerMasterAsync(Model.Paramaters.DpMasterParam vDpMaster, string useraction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().UpdateBrokerMaster(vDpMaster, useraction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateBrokerMasterCompleted != null) {
                        this.UpdateBrokerMasterCompleted(this, new UpdateBrokerMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes the ScripSpecificValuationParam object to getScripvaluation and reports the
        /// clsZipFile it returns.
        /// </summary>
        public void getScripvaluationAsync(Model.ScripSpecificValuationParam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getScripvaluation(param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getScripvaluationCompleted != null) {
                        this.getScripvaluationCompleted(this, new getScripvaluationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Saves a list of ScripValuationGrid rows through Saveclientscripval and reports its
        /// string reply, which is null if the call threw.
        /// </summary>
        public void SaveclientscripvalAsync(System.Collections.Generic.List<Model.ScripValuationGrid> listScrip, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().Saveclientscripval(listScrip);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveclientscripvalCompleted != null) {
                        this.SaveclientscripvalCompleted(this, new SaveclientscripvalCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Hands only the file name string to ImportScripFile; this method does not open or read
        /// the file itself, and the string reply is reported as usual.
        /// </summary>
        public void ImportScripFileAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().ImportScripFile(fileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ImportScripFileCompleted != null) {
                        this.ImportScripFileCompleted(this, new ImportScripFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes the modBrokerageVariation parameter object to getClientBrokDetails and reports
        /// the clsZipFile it returns.
        /// </summary>
        public void getClientBrokDetailsAsync(Model.modBrokerageVariation param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getClientBrokDetails(param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientBrokDetailsCompleted != null) {
                        this.getClientBrokDetailsCompleted(this, new getClientBrokDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches product codes for the given option type; the service also fills a RoleButton
        /// list, reported at index 1.
        /// </summary>
        public void getpoductCodeAsync(string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Here the out parameter follows the input in the service signature, yet in
                    // the results array it still comes second, after the file, as in the other
                    // methods.
                    mResult = ServiceFactory.CreateMasterClient().getpoductCode(tcOptionType, out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getpoductCodeCompleted != null) {
                        this.getpoductCodeCompleted(this, new getpoductCodeCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no service input, only the optional userState, and reports the clsZipFile returned
        /// by getBrokCode.
        /// </summary>
        public void getBrokCodeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getBrokCode();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBrokCodeCompleted != null) {
                        this.getBrokCodeCompleted(this, new getBrokCodeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Like getBrokCodeAsync, this needs no service input and reports the clsZipFile returned
        /// by getExtraChargesCode.
        /// </summary>
        public void getExtraChargesCodeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getExtraChargesCode();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExtraChargesCodeCompleted != null) {
                        this.getExtraChargesCodeCompleted(this, new getExtraChargesCodeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends the file name to SaveBrokVariatn and reports its string reply; a null reply
        /// together with a non-null exception means the call failed.
        /// </summary>
        public void SaveBrokVariatnAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().SaveBrokVariatn(fileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveBrokVariatnCompleted != null) {
                        this.SaveBrokVariatnCompleted(this, new SaveBrokVariatnCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Mirrors SaveBrokVariatnAsync but calls SaveExtraVariatn with the file name.
        /// </summary>
        public void SaveExtraVariatnAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().SaveExtraVariatn(fileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveExtraVariatnCompleted != null) {
                        this.SaveExtraVariatnCompleted(this, new SaveExtraVariatnCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no service input; getHSNDetails returns a file and fills RoleButton through an out
        /// parameter, and both are reported as {mResult, RoleButton}.
        /// </summary>
        public void getHSNDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getHSNDetails(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getHSNDetailsCompleted != null) {
                        this.getHSNDetailsCompleted(this, new getHSNDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes the six numeric values and the action string to InsertHSNDetails in declaration
        /// order, unchanged and unchecked, and reports the string reply.
        /// </summary>
        public void InsertHSNDetailsAsync(double nHSNCode, double nSACCode, double nCGSTPercent, double nSGSTPercent, double nIGSTPercent, double nUGSTPercent, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().InsertHSNDetails(nHSNCode, nSACCode, nCGSTPercent, nSGSTPercent, nIGSTPercent, nUGSTPercent, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.InsertHSNDetailsCompleted != null) {
                        this.InsertHSNDetailsCompleted(this, new InsertHSNDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches detail for a charge code, record number and caller tag. Depending on TwoTier,
        /// the work runs through the service client or through an in-process business object, and
        /// both paths produce the same result shape.
        /// </summary>
        public void GetDetailAsync(string tcChargeCode, double lnRecNo, string tcCalledFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier is read on the worker thread when the task runs, not when
                    // GetDetailAsync is called. When it is true, BLL.bllResetSession built with
                    // CurrentUserObj does the work and the service client is skipped. Both
                    // branches fill RoleButton, so handlers see {mResult, RoleButton} either way.
                    if (TwoTier)
                        mResult = new BLL.bllResetSession(CurrentUserObj).GetDetail(tcChargeCode, lnRecNo, tcCalledFor, out RoleButton);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDetail(tcChargeCode, lnRecNo, tcCalledFor, out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDetailCompleted != null) {
                        this.GetDetailCompleted(this, new GetDetailCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends one ShortFallMasterSC object and the user action string to SetSpanshortper and
        /// reports the string reply.
        /// </summary>
        public void SetSpanshortperAsync(Model.ShortFallMasterSC _List, string tcUseraction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().SetSpanshortper(_List, tcUseraction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetSpanshortperCompleted != null) {
                        this.SetSpanshortperCompleted(this, new SetSpanshortperCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes a charge code to Chargecodedet and reports the clsZipFile it returns.
        /// </summary>
        public void ChargecodedetAsync(string tcChargeCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().Chargecodedet(tcChargeCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ChargecodedetCompleted != null) {
                        this.ChargecodedetCompleted(this, new ChargecodedetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches terminal detail from the terminal code, record number, caller tag and option
        /// name, and also receives a Role list from the service.
        /// </summary>
        public void getTermAsync(string tcterminalcode, double lnRecNo, string tcCalledFor, string tcoptname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> Role = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Role is passed as the fourth argument of getTerm, between tcCalledFor and
                    // tcoptname, but it lands at index 1 of the results array; on failure that
                    // slot is null.
                    mResult = ServiceFactory.CreateMasterClient().getTerm(tcterminalcode, lnRecNo, tcCalledFor, out Role, tcoptname);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getTermCompleted != null) {
                        this.getTermCompleted(this, new getTermCompletedEventArgs(new object[] {
                                mResult, Role}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
