/*
 * Exposes a set of master-data service operations as fire-and-forget calls that report back only
 * through events, so callers must read results from the matching Completed handler rather than
 * from a return value. Each method starts a task with Task.Factory.StartNew and makes one blocking
 * call inside it, catching any exception instead of letting it escape. Where a method checks
 * TwoTier and it is set, the call goes to a BLL object built with CurrentUserObj; otherwise, and
 * in every method without that check, a client from ServiceFactory.CreateMasterClient() makes the
 * call. The outcome is then posted through the WPF dispatcher, so the Completed event is raised on
 * the UI thread with an object array of results, the caught exception, a false cancelled flag and
 * the caller's userState.
 */
namespace FenraTo.MasterProxy {

	public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// Returns as soon as the task is queued; the clsZipFile result reaches the caller only
        /// through getAMLDosFileCompleted. This method has no TwoTier branch, so the service client
        /// is used even when TwoTier is set. The four arguments are forwarded unchanged and in the
        /// same order.
        /// </summary>
        public void getAMLDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            // The delegate captures the parameters and this, so the work can run after the method
            // has returned. The task is not stored anywhere, so a caller cannot wait on it or
            // cancel it; the event is the only completion signal.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts as null so that, when the call throws, the event still carries a null
                // result next to the exception instead of an unassigned value.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Blocks the worker thread until the call returns, which keeps the UI thread
                    // free. ServiceFactory.CreateMasterClient() is called again for every request.
                    mResult = ServiceFactory.CreateMasterClient().getAMLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                catch (System.Exception e) {
                    // The exception is kept and handed to the event args rather than rethrown. A
                    // throw here would only fault a task that nothing observes, and the caller
                    // would never learn of the failure.
                    _Exception = e;
                }
                // BeginInvoke queues the callback and does not wait for it, so the worker finishes
                // while handlers run later on the dispatcher's thread. Because they run there,
                // handlers may update UI elements directly.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Checked when the dispatcher runs the callback, not when the request started.
                    // A handler attached before that moment still receives the result; with no
                    // handler attached, the outcome is dropped, including any exception.
                    if (this.getAMLDosFileCompleted != null) {
                        // The false argument is the cancelled flag; these calls offer no
                        // cancellation. userState is passed back untouched, so a caller with
                        // several overlapping requests can match each completion to its request,
                        // since completions may arrive in any order.
                        this.getAMLDosFileCompleted(this, new getAMLDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends the vAMLParam model and the UserAction string through the service client only,
        /// with no TwoTier branch. The reply is a Model.clsZipFile and is delivered as the single
        /// item of the result array.
        /// </summary>
        public void GetAMLProfileCodeeOprAsync(Model.GetAMLProfileCode vAMLParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // A failure from the model or the transport ends up in _Exception; mResult
                    // stays null in that case.
                    mResult = ServiceFactory.CreateMasterClient().GetAMLProfileCodeeOpr(vAMLParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetAMLProfileCodeeOprCompleted != null) {
                        // As in every method here, the result array holds only mResult because the
                        // call has no out values.
                        this.GetAMLProfileCodeeOprCompleted(this, new GetAMLProfileCodeeOprCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Paged load. Besides the clsZipFile result, the service fills two out values, count and
        /// RoleButton, which go to the handler as the second and third items of the result array.
        /// RecordNum may be null and is passed on as is. This method always uses the service
        /// client.
        /// </summary>
        public void GetHolidayAsync(System.Nullable<int> RecordNum, bool AllRecords, string cALLEDfOR, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // count and RoleButton are locals captured by both lambdas. The values written
                // through the out arguments on the worker thread are therefore the ones the
                // UI-thread callback reads. They start as 0 and null.
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // If the call throws, count and RoleButton keep whatever they held, which is 0
                    // and null unless the callee had already written them. They are still sent
                    // along with the exception, so handlers should check the error before using
                    // them.
                    mResult = ServiceFactory.CreateMasterClient().GetHoliday(out count, out RoleButton, RecordNum, AllRecords, cALLEDfOR, OptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetHolidayCompleted != null) {
                        // The items go to the event args in the order result, count, RoleButton.
                        // Changing this order changes what each position holds for every handler
                        // of this event.
                        this.GetHolidayCompleted(this, new GetHolidayCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Write-style call that returns a string from the service rather than a clsZipFile. The
        /// five arguments, starting with the DateTime, are forwarded in order. There is no TwoTier
        /// branch.
        /// </summary>
        public void SetHolidayAsync(System.DateTime HoliDate, string HoliDesc, string HoliMarket, string UserAction, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // default(string) is null, so a failed call reports a null string alongside the
                // exception.
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().SetHoliday(HoliDate, HoliDesc, HoliMarket, UserAction, OptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetHolidayCompleted != null) {
                        this.SetHolidayCompleted(this, new SetHolidayCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes the same four export arguments as the other DosFile calls plus OptionName as a
        /// fifth, and forwards all of them to the service client. There is no two-tier route.
        /// </summary>
        public void getHolidayDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // OptionName is passed last here, after the four shared export arguments.
                    mResult = ServiceFactory.CreateMasterClient().getHolidayDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, OptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getHolidayDosFileCompleted != null) {
                        this.getHolidayDosFileCompleted(this, new getHolidayDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Forwards five string arguments to the service and reports its string reply. Nothing here
        /// checks or trims the strings before sending them.
        /// </summary>
        public void CtclTermMappingUpdateAsync(string tcOptionType, string tcExchange, string tcTerminal, string tcTerminalID, string tcDealercode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // The service client is used regardless of TwoTier.
                    mResult = ServiceFactory.CreateMasterClient().CtclTermMappingUpdate(tcOptionType, tcExchange, tcTerminal, tcTerminalID, tcDealercode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CtclTermMappingUpdateCompleted != null) {
                        this.CtclTermMappingUpdateCompleted(this, new CtclTermMappingUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// The first method in this file with a TwoTier choice. The BLL path and the service path
        /// take identical arguments, including the two out values, so count and RoleButton are
        /// filled the same way on either route.
        /// </summary>
        public void getCTCLTerminalLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier and CurrentUserObj are read on the worker thread when the task runs,
                    // not when the method is called. A value changed in between decides the route.
                    // In two-tier mode a bllCTCLterminal is constructed for this call only and
                    // runs in-process on the worker thread.
                    if (TwoTier)
                        mResult = new BLL.bllCTCLterminal(CurrentUserObj).getCTCLTerminalLoad(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getCTCLTerminalLoad(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCTCLTerminalLoadCompleted != null) {
                        // Both routes produce the same three-item array, so handlers do not need
                        // to know which route was taken.
                        this.getCTCLTerminalLoadCompleted(this, new getCTCLTerminalLoadCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes a GetCtclTerminalMaster model. In two-tier mode the model is handled by
        /// BLLInterestCalc.getClientName; otherwise it is handled by the service client's
        /// getClientName. The reply is a clsZipFile.
        /// </summary>
        public void getClientNameAsync(Model.GetCtclTerminalMaster client, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The same model instance is passed to whichever route TwoTier selects. It is
                    // not copied here, so changes the caller makes before the task runs are
                    // visible to the call.
                    if (TwoTier)
                        mResult = new BLL.BLLInterestCalc(CurrentUserObj).getClientName(client);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getClientName(client);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientNameCompleted != null) {
                        this.getClientNameCompleted(this, new getClientNameCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Returns a string on both routes. The model and UserAction are forwarded unchanged, and a
        /// bllCTCLterminal is created for this request when TwoTier is set.
        /// </summary>
        public void GetCTCLTerminalOprAsync(Model.GetCtclTerminalMaster vCTCLParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // An exception from either branch is caught by the same handler, so a BLL
                    // failure and a transport failure look alike to the event handler.
                    if (TwoTier)
                        mResult = new BLL.bllCTCLterminal(CurrentUserObj).GetCTCLTerminalOpr(vCTCLParam, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCTCLTerminalOpr(vCTCLParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCTCLTerminalOprCompleted != null) {
                        this.GetCTCLTerminalOprCompleted(this, new GetCTCLTerminalOprCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Loads a clsZipFile from two string options through bllCTCLterminal or the service
        /// client. The arguments keep the order tcOptionName, then tcOptionType, on both routes.
        /// </summary>
        public void getWholeCTCLTerminalAsync(string tcOptionName, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both branches must keep the same argument order. Swapping the two strings
                    // would still compile, because they have the same type.
                    if (TwoTier)
                        mResult = new BLL.bllCTCLterminal(CurrentUserObj).getWholeCTCLTerminal(tcOptionName, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getWholeCTCLTerminal(tcOptionName, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getWholeCTCLTerminalCompleted != null) {
                        this.getWholeCTCLTerminalCompleted(this, new getWholeCTCLTerminalCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Passes angle and str2 straight to the service client; neither value is checked here.
        /// There is no TwoTier branch.
        /// </summary>
        public void getClientListTableCTCLAsync(int angle, string str2, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // A fresh client call per request; the values reach the service exactly as
                    // given.
                    mResult = ServiceFactory.CreateMasterClient().getClientListTableCTCL(angle, str2);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientListTableCTCLCompleted != null) {
                        this.getClientListTableCTCLCompleted(this, new getClientListTableCTCLCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Export call with the shared four-argument shape: file name, copy count, company name and
        /// action. It goes through the service client only.
        /// </summary>
        public void getCTCLDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // tnNoOfCopies is an int forwarded without any range check, so zero or
                    // negative values reach the service unchanged.
                    mResult = ServiceFactory.CreateMasterClient().getCTCLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCTCLDosFileCompleted != null) {
                        this.getCTCLDosFileCompleted(this, new getCTCLDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Paged load that uses bllBankMaster in two-tier mode, the same class used by the bank
        /// master calls below. count and RoleButton are filled by whichever route runs.
        /// </summary>
        public void GetNotesPrefixAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both routes write the out values before the closure reads them on the UI
                    // thread.
                    if (TwoTier)
                        mResult = new BLL.bllBankMaster(CurrentUserObj).GetNotesPrefix(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetNotesPrefix(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetNotesPrefixCompleted != null) {
                        this.GetNotesPrefixCompleted(this, new GetNotesPrefixCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends eight values, one of them the int settlement, through the service client only. The
        /// reply is a string. Several adjacent string parameters share a type, so a reordering
        /// mistake would still compile.
        /// </summary>
        public void SetNotesPrefixAsync(string exchange, string booktype, string groupcode, int settlement, string billprefix, string contprefix, string deliprefix, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // The arguments are positional and must match the service contract's order
                    // exactly.
                    mResult = ServiceFactory.CreateMasterClient().SetNotesPrefix(exchange, booktype, groupcode, settlement, billprefix, contprefix, deliprefix, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetNotesPrefixCompleted != null) {
                        this.SetNotesPrefixCompleted(this, new SetNotesPrefixCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Export call with the shared four-argument shape. It always uses the service client.
        /// </summary>
        public void getNotesDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Exceptions from the service are reported through getNotesDosFileCompleted.
                    mResult = ServiceFactory.CreateMasterClient().getNotesDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getNotesDosFileCompleted != null) {
                        this.getNotesDosFileCompleted(this, new getNotesDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Two-tier mode builds a BLLSettlementDetails with CurrentUserObj; otherwise the service
        /// client is used. The two strings come first and the int settlement last on both routes.
        /// </summary>
        public void getSettlementDetailsAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier is read here on the worker thread for this request only.
                    if (TwoTier)
                        mResult = new BLL.BLLSettlementDetails(CurrentUserObj).getSettlementDetails(tcExchangecode, tcBooktypecode, tnSettlement);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getSettlementDetails(tcExchangecode, tcBooktypecode, tnSettlement);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSettlementDetailsCompleted != null) {
                        this.getSettlementDetailsCompleted(this, new getSettlementDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Paged load with the tcCalledFor string. It has no TwoTier branch, so count and
        /// RoleButton always come from the service client.
        /// </summary>
        public void GetRiskProfileAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The out values are captured before the dispatcher callback reads them. After
                    // a failure they stay at 0 and null unless the call had already written them.
                    mResult = ServiceFactory.CreateMasterClient().GetRiskProfile(out count, out RoleButton, RecordNum, AllRecords, tcCalledFor);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetRiskProfileCompleted != null) {
                        this.GetRiskProfileCompleted(this, new GetRiskProfileCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Export call routed to bllChequeBookMaster in two-tier mode. The four export arguments
        /// are forwarded identically to either target.
        /// </summary>
        public void getChequeDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The BLL object is created inside the try, so a failure in its constructor is
                    // also caught and reported as the event's exception.
                    if (TwoTier)
                        mResult = new BLL.bllChequeBookMaster(CurrentUserObj).getChequeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getChequeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getChequeDosFileCompleted != null) {
                        this.getChequeDosFileCompleted(this, new getChequeDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Uses a different export shape from the other DosFile calls: a file name, an output type
        /// string, a copy count, two more strings and a file type int, forwarded in that order.
        /// There is no TwoTier branch.
        /// </summary>
        public void getDerivativeDosFileAsync(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string lcMainString, int tnFileType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // tnCopies and tnFileType are both ints, so swapping them would compile; the
                    // order here must match the service contract.
                    mResult = ServiceFactory.CreateMasterClient().getDerivativeDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, lcMainString, tnFileType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDerivativeDosFileCompleted != null) {
                        this.getDerivativeDosFileCompleted(this, new getDerivativeDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Passes lcFilter unchanged to the service client. Any filter text is sent as given, and
        /// an empty or null filter is not treated specially here.
        /// </summary>
        public void getDerivativeSearchAsync(string lcFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The reply is a clsZipFile, delivered as the only item of the result array.
                    mResult = ServiceFactory.CreateMasterClient().getDerivativeSearch(lcFilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDerivativeSearchCompleted != null) {
                        this.getDerivativeSearchCompleted(this, new getDerivativeSearchCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes no request data, only userState. Overlapping calls can only be told apart through
        /// that value, because each completion raises the same event.
        /// </summary>
        public void getInstrumentAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The service client is used even in two-tier mode.
                    mResult = ServiceFactory.CreateMasterClient().getInstrument();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getInstrumentCompleted != null) {
                        this.getInstrumentCompleted(this, new getInstrumentCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Paged load that uses bllBankMaster in two-tier mode. It delivers result, count and
        /// RoleButton in that order on both routes.
        /// </summary>
        public void GetBankMasterLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The BLL constructor and the load both run inside the try, so any failure
                    // becomes the event's exception, with count at 0 and RoleButton null unless
                    // they had already been written.
                    if (TwoTier)
                        mResult = new BLL.bllBankMaster(CurrentUserObj).GetBankMasterLoad(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetBankMasterLoad(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetBankMasterLoadCompleted != null) {
                        this.GetBankMasterLoadCompleted(this, new GetBankMasterLoadCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Forwards seventeen positional values to bllBankMaster or the service client. Pincode,
        /// AccountNoLength, NMAPPING, NDUALMAPPING and NATOMBANK are all ints and most of the rest
        /// are strings, so a reordering mistake would compile silently. Both calls below must stay
        /// in the same order.
        /// </summary>
        public void SetBankMasterAsync(string Oowncode, string Fibsacct, string Address1, string Address2, string Address3, string City, int Pincode, int AccountNoLength, string RTGSBankName, string PaymentMode, string UserAction, string CODINBANKCODE, string CLIENCODE, int NMAPPING, int NDUALMAPPING, int NATOMBANK, string CATOMBANKCODE, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // The two argument lists are identical. Changing one without the other would
                    // send different data depending on TwoTier.
                    if (TwoTier)
                        mResult = new BLL.bllBankMaster(CurrentUserObj).SetBankMaster(Oowncode, Fibsacct, Address1, Address2, Address3, City, Pincode, AccountNoLength, RTGSBankName, PaymentMode, UserAction, CODINBANKCODE, CLIENCODE, NMAPPING, NDUALMAPPING, NATOMBANK, CATOMBANKCODE);
                    else
                        mResult = ServiceFactory.CreateMasterClient().SetBankMaster(Oowncode, Fibsacct, Address1, Address2, Address3, City, Pincode, AccountNoLength, RTGSBankName, PaymentMode, UserAction, CODINBANKCODE, CLIENCODE, NMAPPING, NDUALMAPPING, NATOMBANK, CATOMBANKCODE);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetBankMasterCompleted != null) {
                        // The string reply is the only item in the array; a failure leaves it
                        // null.
                        this.SetBankMasterCompleted(this, new SetBankMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Search by a free-text filter through bllBankMaster or the service client. The filter is
        /// forwarded unchanged.
        /// </summary>
        public void getBankSearchAsync(string lcSearchFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // A bllBankMaster is created for this request only, using CurrentUserObj as it
                    // stands when the task runs.
                    if (TwoTier)
                        mResult = new BLL.bllBankMaster(CurrentUserObj).getBankSearch(lcSearchFilter);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getBankSearch(lcSearchFilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBankSearchCompleted != null) {
                        this.getBankSearchCompleted(this, new getBankSearchCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Paged RTGS bank load. Two-tier mode uses bllRTGSBankMaster, and both routes fill count
        /// and RoleButton.
        /// </summary>
        public void GetRTGSBankMasterAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Either branch must assign the out values. An exception leaves them at their
                    // starting values unless the callee had already written them.
                    if (TwoTier)
                        mResult = new BLL.bllRTGSBankMaster(CurrentUserObj).GetRTGSBankMaster(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetRTGSBankMaster(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetRTGSBankMasterCompleted != null) {
                        this.GetRTGSBankMasterCompleted(this, new GetRTGSBankMasterCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends eight strings, including IFSCCode and MICRcode, through bllRTGSBankMaster or the
        /// service client. Because every parameter is a string, a swapped argument would compile
        /// and would only show up in the stored data.
        /// </summary>
        public void SetRTGSBankMasterAsync(string RTGSBankName, string IFSCCode, string Branch, string City, string State, string RTGSBankAddress, string MICRcode, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Both branches use the same argument order and return the string that becomes
                    // the single result item.
                    if (TwoTier)
                        mResult = new BLL.bllRTGSBankMaster(CurrentUserObj).SetRTGSBankMaster(RTGSBankName, IFSCCode, Branch, City, State, RTGSBankAddress, MICRcode, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().SetRTGSBankMaster(RTGSBankName, IFSCCode, Branch, City, State, RTGSBankAddress, MICRcode, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetRTGSBankMasterCompleted != null) {
                        this.SetRTGSBankMasterCompleted(this, new SetRTGSBankMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// RTGS export with the shared four-argument shape. It uses bllRTGSBankMaster in two-tier
        /// mode and the service client otherwise.
        /// </summary>
        public void getRTGSBankDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The result type is clsZipFile on both routes.
                    if (TwoTier)
                        mResult = new BLL.bllRTGSBankMaster(CurrentUserObj).getRTGSBankDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getRTGSBankDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getRTGSBankDosFileCompleted != null) {
                        this.getRTGSBankDosFileCompleted(this, new getRTGSBankDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// RTGS search that, unlike the other RTGS calls above it, always goes through the service
        /// client. The filter string is forwarded unchanged.
        /// </summary>
        public void getRTGSBankSearchAsync(string lcSearchFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier is not consulted here.
                    mResult = ServiceFactory.CreateMasterClient().getRTGSBankSearch(lcSearchFilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getRTGSBankSearchCompleted != null) {
                        this.getRTGSBankSearchCompleted(this, new getRTGSBankSearchCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Paged load for payment determination. Two-tier mode uses bllPaymentDetermination, and
        /// the result array is result, count, RoleButton.
        /// </summary>
        public void GetPaymentDeterminationAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // A new bllPaymentDetermination is built with CurrentUserObj for this request
                    // when TwoTier is set.
                    if (TwoTier)
                        mResult = new BLL.bllPaymentDetermination(CurrentUserObj).GetPaymentDetermination(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetPaymentDetermination(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetPaymentDeterminationCompleted != null) {
                        this.GetPaymentDeterminationCompleted(this, new GetPaymentDeterminationCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends BranchHOCode, BankCode and UserAction, all strings, to bllPaymentDetermination or
        /// the service client. The reply is a string.
        /// </summary>
        public void SetPaymentDeterminationAsync(string BranchHOCode, string BankCode, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Both branches keep the same three-argument order. Swapping the two codes
                    // would still compile.
                    if (TwoTier)
                        mResult = new BLL.bllPaymentDetermination(CurrentUserObj).SetPaymentDetermination(BranchHOCode, BankCode, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().SetPaymentDetermination(BranchHOCode, BankCode, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetPaymentDeterminationCompleted != null) {
                        this.SetPaymentDeterminationCompleted(this, new SetPaymentDeterminationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Payment export with the shared four-argument shape, routed by TwoTier like the other
        /// payment determination calls.
        /// </summary>
        public void getPaymentDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Failures on either route are reported through getPaymentDosFileCompleted
                    // with a null result.
                    if (TwoTier)
                        mResult = new BLL.bllPaymentDetermination(CurrentUserObj).getPaymentDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getPaymentDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getPaymentDosFileCompleted != null) {
                        this.getPaymentDosFileCompleted(this, new getPaymentDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Search by filter text through bllPaymentDetermination or the service client. The filter
        /// is not checked here.
        /// </summary>
        public void getPaymentSearchAsync(string lcSearchFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The result is a clsZipFile on both routes.
                    if (TwoTier)
                        mResult = new BLL.bllPaymentDetermination(CurrentUserObj).getPaymentSearch(lcSearchFilter);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getPaymentSearch(lcSearchFilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getPaymentSearchCompleted != null) {
                        this.getPaymentSearchCompleted(this, new getPaymentSearchCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Paged load for investor groups. Two-tier mode uses bllInvestorGroupMaster; count and
        /// RoleButton follow the result in the array.
        /// </summary>
        public void GetInvestorGroupAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier and CurrentUserObj are read here when the task runs, not when
                    // GetInvestorGroupAsync was called.
                    if (TwoTier)
                        mResult = new BLL.bllInvestorGroupMaster(CurrentUserObj).GetInvestorGroup(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetInvestorGroup(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetInvestorGroupCompleted != null) {
                        this.GetInvestorGroupCompleted(this, new GetInvestorGroupCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Investor export with the shared four-argument shape, using bllInvestorGroupMaster in
        /// two-tier mode and the service client otherwise.
        /// </summary>
        public void getInvestorDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The BLL instance exists only for this call.
                    if (TwoTier)
                        mResult = new BLL.bllInvestorGroupMaster(CurrentUserObj).getInvestorDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getInvestorDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // As elsewhere, the handler must be attached by the time the dispatcher runs
                    // this callback, or the result is discarded.
                    if (this.getInvestorDosFileCompleted != null) {
                        this.getInvestorDosFileCompleted(this, new getInvestorDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }}

}
