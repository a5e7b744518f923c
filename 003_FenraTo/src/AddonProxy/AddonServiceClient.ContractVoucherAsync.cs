/*
 * Adds event-based asynchronous wrappers to AddonServiceClient, one for each operation, and all of
 * them have the same shape. Each XxxAsync method queues a task that makes the blocking call and
 * keeps the result (plus any ref or out values) or the exception. It then posts back through the
 * WPF application dispatcher to raise the matching XxxCompleted event. Some wrappers check TwoTier
 * inside the task; when it is set they call a BLL class built with CurrentUserObj instead of the
 * service client from ServiceFactory. Calls share only those two members and the event fields, so
 * several can be in flight at once, their completions can arrive in any order, and the userState
 * argument comes back unchanged so a handler can tell them apart.
 */
namespace FenraTo.AddonProxy {
    using System.ServiceModel;
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {
        /// <summary>
        /// Returns as soon as the task is queued, and the outcome arrives only through
        /// GetOffSetDetailsCompleted. OptionName goes to the service unchanged. A failed call still
        /// raises the event, with a null result and the exception as the error.
        /// </summary>
        public void GetOffSetDetailsAsync(string OptionName, object userState = null) {
            // Task.Factory.StartNew separates the blocking call from the caller. Nothing awaits or
            // stores the task, so the Completed event is the only signal that the work has ended.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts as null so that, if the call throws, the lambda below still has a defined
                // result to send rather than an unassigned variable.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Stays null on success, so a non-null value here is what tells the handler that
                // the call failed.
                System.Exception _Exception = null;
                // The try covers only the call itself; raising the event happens outside it, so an
                // exception thrown by a handler is not caught here.
                try {
                    // A client is requested from ServiceFactory for this call alone. This
                    // operation has no TwoTier route and always goes through the service client.
                    mResult = ServiceFactory.CreateAddonServiceClient().GetOffSetDetails(OptionName);
                }
                catch (System.Exception e) {
                    // Every exception is caught so it can be handed to the handler through the
                    // dispatcher, instead of escaping from a task that nothing observes.
                    _Exception = e;
                }
                // Application.Current must exist at this point, because its Dispatcher is what
                // moves the completion onto the dispatcher's thread. BeginInvoke queues the lambda
                // and does not wait for it, so the task finishes right after this line.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event is checked when the dispatcher runs the lambda, not when the call
                    // began. A handler attached after the call started is still notified, and if
                    // no handler is attached the outcome is dropped.
                    if (this.GetOffSetDetailsCompleted != null) {
                        // Packs a one-item results array, the error, false for cancelled (these
                        // wrappers never report cancellation) and the caller's userState.
                        this.GetOffSetDetailsCompleted(this, new GetOffSetDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same flow as GetOffSetDetailsAsync: it sends both strings to ClientDatatable through the
        /// service client and reports the clsZipFile result through ClientDatatableCompleted.
        /// </summary>
        public void ClientDatatableAsync(string ctxtOffsetac, string SubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // There is no TwoTier branch here, so this call goes to the service even when
                    // other operations take the two-tier route.
                    mResult = ServiceFactory.CreateAddonServiceClient().ClientDatatable(ctxtOffsetac, SubString);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ClientDatatableCompleted != null) {
                        // A null result together with a null error can only mean the service
                        // returned null, because a failure always sets the error.
                        this.ClientDatatableCompleted(this, new ClientDatatableCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends a list of OffDeCrExeParm items and gets a list of the same type back. The task
        /// reads the list after this method has returned, so changes the caller makes to it before
        /// the task runs can reach the call.
        /// </summary>
        public void OffsetdrcrexeprAsync(System.Collections.Generic.List<Model.OffDeCrExeParm> vGetOffDeCrExeParm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Defaults to null, so on failure handlers get a null list, not an empty one.
                System.Collections.Generic.List<Model.OffDeCrExeParm> mResult = default(System.Collections.Generic.List<Model.OffDeCrExeParm>);
                System.Exception _Exception = null;
                try {
                    // TwoTier is read when the task runs, not when the method is called. When it
                    // is true, bllOffsetDrCr is built with CurrentUserObj and called directly
                    // instead of going through ServiceFactory. Exceptions from either route are
                    // caught in the same way.
                    if (TwoTier)
                        mResult = new BLL.bllOffsetDrCr(CurrentUserObj).Offsetdrcrexepr(vGetOffDeCrExeParm);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().Offsetdrcrexepr(vGetOffDeCrExeParm);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.OffsetdrcrexeprCompleted != null) {
                        this.OffsetdrcrexeprCompleted(this, new OffsetdrcrexeprCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends a modUserConfig and gets no value back. Completion is therefore signalled with
        /// plain AsyncCompletedEventArgs, which carry only the error, the cancelled flag and
        /// userState.
        /// </summary>
        public void UserConfigAsync(Model.Login.modUserConfig UserConfig, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // No result variable is kept, because the exception is the only outcome.
                System.Exception _Exception = null;
                try {
                    // Depending on TwoTier at run time, either a new bllUserConfig for
                    // CurrentUserObj or the service client receives the settings.
                    if (TwoTier)
                        new BLL.bllUserConfig(CurrentUserObj).UserConfig(UserConfig);
                    else
                        ServiceFactory.CreateAddonServiceClient().UserConfig(UserConfig);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UserConfigCompleted != null) {
                        // With no Result to inspect, handlers can learn of success only from a
                        // null Error.
                        this.UserConfigCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Reads the stored user configuration as a byte array, through bllUserConfig or the
        /// service depending on TwoTier, and hands it to getUserConfigDetailsCompleted.
        /// </summary>
        public void getUserConfigDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Null on failure, so handlers should check the error before using the bytes.
                byte[] mResult = default(byte[]);
                System.Exception _Exception = null;
                try {
                    // Both routes assign the same byte-array local, so the handler cannot tell
                    // which route produced the data.
                    if (TwoTier)
                        mResult = new BLL.bllUserConfig(CurrentUserObj).getUserConfigDetails();
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getUserConfigDetails();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getUserConfigDetailsCompleted != null) {
                        this.getUserConfigDetailsCompleted(this, new getUserConfigDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes no input besides userState and always uses the service client. The clsZipFile it
        /// returns goes to GetCompanyMastertDetailsCompleted.
        /// </summary>
        public void GetCompanyMastertDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().GetCompanyMastertDetails();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCompanyMastertDetailsCompleted != null) {
                        this.GetCompanyMastertDetailsCompleted(this, new GetCompanyMastertDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same no-argument pattern as GetCompanyMastertDetailsAsync, ending in
        /// GetReportSettingsCompleted with the service's clsZipFile.
        /// </summary>
        public void GetReportSettingsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().GetReportSettings();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetReportSettingsCompleted != null) {
                        this.GetReportSettingsCompleted(this, new GetReportSettingsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Passes ID and lcAction to UpdateSelectedTemplate on the service client. As with
        /// UserConfigAsync nothing is returned, so UpdateSelectedTemplateCompleted gets plain
        /// AsyncCompletedEventArgs, and a null Error means the call went through.
        /// </summary>
        public void UpdateSelectedTemplateAsync(int ID, string lcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                try {
                    // ID and lcAction are forwarded as given, with no check made here.
                    ServiceFactory.CreateAddonServiceClient().UpdateSelectedTemplate(ID, lcAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateSelectedTemplateCompleted != null) {
                        this.UpdateSelectedTemplateCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Fetches the templates as a clsZipFile through the service client and raises
        /// GetAllTemplatesCompleted.
        /// </summary>
        public void GetAllTemplatesAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().GetAllTemplates();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetAllTemplatesCompleted != null) {
                        this.GetAllTemplatesCompleted(this, new GetAllTemplatesCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Wraps a call that has both a ref and an out parameter. p_Error is the starting value of
        /// the ref argument, and the service can hand back a changed message plus a file name
        /// through tcXmlFileName. The flag and date arguments are sent as given.
        /// </summary>
        public void LD_GetNorkomMastAsync(int tnEntireDate, int tnEntireModified, System.DateTime tdFromDate, System.DateTime tdToDate, int tnEntireBranch, string tcBrcode, int tnEntireRegion, string tcRegCode, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Copied into a local so it can be passed by ref. The caller's own p_Error is
                // never changed; the updated text reaches the handler only as the second result.
                string p_Error_ = p_Error;
                // Initialised so the lambda below has a defined value to send when the call throws
                // before filling the out argument; in that case the file name is null.
                string tcXmlFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The eight inputs go first, then the ref message, with the out file name
                    // last.
                    mResult = ServiceFactory.CreateAddonServiceClient().LD_GetNorkomMast(tnEntireDate, tnEntireModified, tdFromDate, tdToDate, tnEntireBranch, tcBrcode, tnEntireRegion, tcRegCode, ref p_Error_, out tcXmlFileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.LD_GetNorkomMastCompleted != null) {
                        // Results are ordered clsZipFile, message, file name. For example, a call
                        // that fails before the service writes anything yields null, the caller's
                        // original p_Error, and null.
                        this.LD_GetNorkomMastCompleted(this, new LD_GetNorkomMastCompletedEventArgs(new object[] {
                                mResult, p_Error_, tcXmlFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Returns a clsZipFile and also fills RoleButton, a list of strings, through an out
        /// parameter. Both reach getNorkomMasterDetailsCompleted, with RoleButton second.
        /// </summary>
        public void getNorkomMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Defaulted to null for the same reason as the result: if the call throws, the out
                // value is never set and the handler receives null.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().getNorkomMasterDetails(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getNorkomMasterDetailsCompleted != null) {
                        this.getNorkomMasterDetailsCompleted(this, new getNorkomMasterDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Like getNorkomMasterDetailsAsync, but with a TwoTier route that calls bllDebtCredtAgeing
        /// directly. Both routes fill RoleButton through out.
        /// </summary>
        public void getMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both branches write to the same out variable, so RoleButton sits in the
                    // second slot whichever route ran.
                    if (TwoTier)
                        mResult = new BLL.bllDebtCredtAgeing(CurrentUserObj).getMasterDetails(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getMasterDetails(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getMasterDetailsCompleted != null) {
                        this.getMasterDetailsCompleted(this, new getMasterDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends p_str and p_Error to fnClientValidate and returns only its string result. p_Error
        /// is passed by value here, so unlike getClientDetailsAsync no message comes back besides
        /// the result.
        /// </summary>
        public void fnClientValidateAsync(string p_str, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Null when the call fails.
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().fnClientValidate(p_str, p_Error);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.fnClientValidateCompleted != null) {
                        this.fnClientValidateCompleted(this, new fnClientValidateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Looks up client details for tnRowHandle and tcClientCode, with p_Error as a ref message.
        /// It goes either through bllInspOfBooks or through the service client, depending on
        /// TwoTier.
        /// </summary>
        public void getClientDetailsAsync(int tnRowHandle, string tcClientCode, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Local copy for the ref argument. On the two-tier route the BLL method writes
                // straight into it, so whatever it set before throwing is what the handler
                // receives.
                string p_Error_ = p_Error;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // bllInspOfBooks is built fresh with CurrentUserObj for this one call.
                    if (TwoTier)
                        mResult = new BLL.bllInspOfBooks(CurrentUserObj).getClientDetails(tnRowHandle, tcClientCode, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getClientDetails(tnRowHandle, tcClientCode, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientDetailsCompleted != null) {
                        // The second result is the message as it stood when the call returned or
                        // failed.
                        this.getClientDetailsCompleted(this, new getClientDetailsCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same shape as getClientDetailsAsync, keyed by tcAcCode and tcCheque, with
        /// BLLPaymentDetails as the two-tier route.
        /// </summary>
        public void getChequeDetailsAsync(string tcAcCode, string tcCheque, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error_ = p_Error;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // As in getClientDetailsAsync, both routes share the p_Error_ local, so the
                    // message slot is filled the same way whichever one runs.
                    if (TwoTier)
                        mResult = new BLL.BLLPaymentDetails(CurrentUserObj).getChequeDetails(tcAcCode, tcCheque, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getChequeDetails(tcAcCode, tcCheque, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getChequeDetailsCompleted != null) {
                        this.getChequeDetailsCompleted(this, new getChequeDetailsCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Passes tnCorrelate, tcSeriesBrCode and tcSearchFilter to getClientFilter, with p_Error
        /// as ref. This is service only, with no TwoTier route, and the message comes back as the
        /// second result.
        /// </summary>
        public void getClientFilterAsync(int tnCorrelate, string tcSeriesBrCode, string tcSearchFilter, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error_ = p_Error;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().getClientFilter(tnCorrelate, tcSeriesBrCode, tcSearchFilter, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientFilterCompleted != null) {
                        this.getClientFilterCompleted(this, new getClientFilterCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Here the ref argument is p_msg and the result is a string, so the completed args hold
        /// two strings: the returned value first and the updated message second.
        /// </summary>
        public void UpdateAutoCashBankAsync(string p_ComionStr, string p_LoginDet, string p_Str, string p_msg, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts as the caller's p_msg and is passed on unchanged when the call fails.
                string p_msg_ = p_msg;
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().UpdateAutoCashBank(p_ComionStr, p_LoginDet, p_Str, ref p_msg_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateAutoCashBankCompleted != null) {
                        this.UpdateAutoCashBankCompleted(this, new UpdateAutoCashBankCompletedEventArgs(new object[] {
                                mResult, p_msg_}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Requests contract data for one client code between StartDate and EndDate. The dates are
        /// passed as given, with no check of their order.
        /// </summary>
        public void getDigitalContractAsync(string Clientcode, System.DateTime StartDate, System.DateTime EndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().getDigitalContract(Clientcode, StartDate, EndDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDigitalContractCompleted != null) {
                        this.getDigitalContractCompleted(this, new getDigitalContractCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes the same kinds of values as getDigitalContractAsync in a different order, dates
        /// first and client code last, and calls getDigitalContractClient on the service client.
        /// </summary>
        public void getDigitalContractClientAsync(System.DateTime StartDate, System.DateTime EndDate, string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().getDigitalContractClient(StartDate, EndDate, tcClientCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDigitalContractClientCompleted != null) {
                        this.getDigitalContractClientCompleted(this, new getDigitalContractClientCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends a list of DigitalContract items as is to DigtalContract on the service client and
        /// reports the returned clsZipFile.
        /// </summary>
        public void DigtalContractAsync(System.Collections.Generic.List<Model.DigitalContract> _DigCont, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().DigtalContract(_DigCont);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.DigtalContractCompleted != null) {
                        this.DigtalContractCompleted(this, new DigtalContractCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same list input as DigtalContractAsync, but the call is DigtalContractSave, and when
        /// TwoTier is set it goes to bllContracts built with CurrentUserObj.
        /// </summary>
        public void DigtalContractSaveAsync(System.Collections.Generic.List<Model.DigitalContract> _DigCont, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The list reference goes to whichever route runs; only the service route goes
                    // through a ServiceFactory client.
                    if (TwoTier)
                        mResult = new BLL.bllContracts(CurrentUserObj).DigtalContractSave(_DigCont);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().DigtalContractSave(_DigCont);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.DigtalContractSaveCompleted != null) {
                        this.DigtalContractSaveCompleted(this, new DigtalContractSaveCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends the three role strings and gets back a string result plus RoleButton through out.
        /// RoleButton is the first parameter of CommonRolesDetails, ahead of the inputs.
        /// </summary>
        public void CommonRolesDetailsAsync(string AddRole, string EditRole, string DeleteRole, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().CommonRolesDetails(out RoleButton, AddRole, EditRole, DeleteRole);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CommonRolesDetailsCompleted != null) {
                        // The result comes first and RoleButton second, even though the out
                        // parameter comes first in the call.
                        this.CommonRolesDetailsCompleted(this, new CommonRolesDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Forwards tcStarVou, tcEndVou and Option to SPBulkVouchDel on the service client and
        /// returns its string result. The two bounds are strings and are not compared or checked
        /// here.
        /// </summary>
        public void SPBulkVouchDelAsync(string tcStarVou, string tcEndVou, string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().SPBulkVouchDel(tcStarVou, tcEndVou, Option);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SPBulkVouchDelCompleted != null) {
                        this.SPBulkVouchDelCompleted(this, new SPBulkVouchDelCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Passes the three strings straight to LASClientAutoMarkup and reports the string it
        /// returns.
        /// </summary>
        public void LASClientAutoMarkupAsync(string FirmNumber, string FinancialYear, string SecondFimrnumber, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().LASClientAutoMarkup(FirmNumber, FinancialYear, SecondFimrnumber);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.LASClientAutoMarkupCompleted != null) {
                        this.LASClientAutoMarkupCompleted(this, new LASClientAutoMarkupCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// One of several wrappers that take a list of ExchSpanMarginSC and return a clsZipFile
        /// from the service client; this one calls ShortageTradeFileSc.
        /// </summary>
        public void ShortageTradeFileScAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstShortageTrade, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().ShortageTradeFileSc(lstShortageTrade);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ShortageTradeFileScCompleted != null) {
                        this.ShortageTradeFileScCompleted(this, new ShortageTradeFileScCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same list-in, clsZipFile-out shape, calling getArbitrialCloseOut.
        /// </summary>
        public void getArbitrialCloseOutAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstArbitrialCloseOut, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().getArbitrialCloseOut(lstArbitrialCloseOut);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getArbitrialCloseOutCompleted != null) {
                        this.getArbitrialCloseOutCompleted(this, new getArbitrialCloseOutCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes no inputs. It uses bllExchangeMaster with CurrentUserObj when TwoTier is set, and
        /// the service client otherwise.
        /// </summary>
        public void ExchangeMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // As elsewhere, TwoTier is read inside the task, so its value at run time
                    // picks the route.
                    if (TwoTier)
                        mResult = new BLL.bllExchangeMaster(CurrentUserObj).ExchangeMaster();
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().ExchangeMaster();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExchangeMasterCompleted != null) {
                        this.ExchangeMasterCompleted(this, new ExchangeMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends the single NilBrokerage string and reports the string the service returns.
        /// </summary>
        public void NilBrokerageAsync(string NilBrokerage, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().NilBrokerage(NilBrokerage);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.NilBrokerageCompleted != null) {
                        this.NilBrokerageCompleted(this, new NilBrokerageCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Both arguments are strings, tnReInitilization included, and go to
        /// JournalVoucherReinitilize unchanged.
        /// </summary>
        public void JournalVoucherReinitilizeAsync(string VoucherType, string tnReInitilization, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().JournalVoucherReinitilize(VoucherType, tnReInitilization);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.JournalVoucherReinitilizeCompleted != null) {
                        this.JournalVoucherReinitilizeCompleted(this, new JournalVoucherReinitilizeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// The only wrapper in this group whose result is a value type.
        /// </summary>
        public void GetTotalVoucherAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Defaults to 0, so a failed call also reports 0. Handlers must check the error to
                // tell a failure from a real count of zero.
                int mResult = default(int);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().GetTotalVoucher();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetTotalVoucherCompleted != null) {
                        // The int is boxed when it is placed in the results array.
                        this.GetTotalVoucherCompleted(this, new GetTotalVoucherCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes an ExchSpanMarginSC list named lstBasketBreakUp and calls GetHavalaCopySC on the
        /// service client.
        /// </summary>
        public void GetHavalaCopySCAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().GetHavalaCopySC(lstBasketBreakUp);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetHavalaCopySCCompleted != null) {
                        this.GetHavalaCopySCCompleted(this, new GetHavalaCopySCCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same input as GetHavalaCopySCAsync, but calls GetCommodityDeliverySC.
        /// </summary>
        public void GetCommodityDeliverySCAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().GetCommodityDeliverySC(lstBasketBreakUp);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCommodityDeliverySCCompleted != null) {
                        this.GetCommodityDeliverySCCompleted(this, new GetCommodityDeliverySCCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// List-in, clsZipFile-out like the wrappers above, calling ProductStockMovement.
        /// </summary>
        public void ProductStockMovementAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstProductStockMovement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().ProductStockMovement(lstProductStockMovement);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ProductStockMovementCompleted != null) {
                        this.ProductStockMovementCompleted(this, new ProductStockMovementCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Has two out values, a file name string and a second clsZipFile, which the call takes
        /// before its nine inputs. All three outputs go to EffectiveLedgerBalSCCompleted.
        /// </summary>
        public void EffectiveLedgerBalSCAsync(string ClientCode, int lnSegment, string Segment, System.DateTime TransDate, int lnExportclearbalance, int lnForthadddr, string tcOption, string tcMainstring, int tnEntirecompanies, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Both out locals start as null so they still have a defined value if the call
                // throws.
                string tcFileName = default(string);
                Model.clsZipFile vFileDetail = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().EffectiveLedgerBalSC(out tcFileName, out vFileDetail, ClientCode, lnSegment, Segment, TransDate, lnExportclearbalance, lnForthadddr, tcOption, tcMainstring, tnEntirecompanies);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.EffectiveLedgerBalSCCompleted != null) {
                        // The order is result, tcFileName, vFileDetail; on failure all three are
                        // null.
                        this.EffectiveLedgerBalSCCompleted(this, new EffectiveLedgerBalSCCompletedEventArgs(new object[] {
                                mResult, tcFileName, vFileDetail}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends the UnMarkBankReconData list and receives two clsZipFile objects: the return value
        /// and loOutFile through out. The return value comes first in the results.
        /// </summary>
        public void BankResponseFileSCAsync(System.Collections.Generic.List<Model.UnMarkBankReconData> lstBankResponse, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile loOutFile = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().BankResponseFileSC(out loOutFile, lstBankResponse);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.BankResponseFileSCCompleted != null) {
                        this.BankResponseFileSCCompleted(this, new BankResponseFileSCCompletedEventArgs(new object[] {
                                mResult, loOutFile}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes an ExchSpanMarginSC list plus tdTransDate and reports one clsZipFile from the
        /// service client.
        /// </summary>
        public void NoDmtDeliverySCAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstNoDmtDelivery, System.DateTime tdTransDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().NoDmtDeliverySC(lstNoDmtDelivery, tdTransDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.NoDmtDeliverySCCompleted != null) {
                        this.NoDmtDeliverySCCompleted(this, new NoDmtDeliverySCCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes no inputs and returns a clsZipFile and RoleButton, with bllMarketRate as the
        /// two-tier route.
        /// </summary>
        public void RefreshMisMarketRateScAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both routes fill the same RoleButton local through out, so it is null only
                    // if the call threw before setting it.
                    if (TwoTier)
                        mResult = new BLL.bllMarketRate(CurrentUserObj).RefreshMisMarketRateSc(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().RefreshMisMarketRateSc(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.RefreshMisMarketRateScCompleted != null) {
                        this.RefreshMisMarketRateScCompleted(this, new RefreshMisMarketRateScCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Saves an NBFCValData list, going through the same bllMarketRate class when TwoTier is
        /// set.
        /// </summary>
        public void SaveMarketRateAsync(System.Collections.Generic.List<Model.NBFCValData> lstMisMarketRateData, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // A new bllMarketRate is created for each call, so nothing is carried over
                    // from RefreshMisMarketRateScAsync.
                    if (TwoTier)
                        mResult = new BLL.bllMarketRate(CurrentUserObj).SaveMarketRate(lstMisMarketRateData);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().SaveMarketRate(lstMisMarketRateData);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveMarketRateCompleted != null) {
                        this.SaveMarketRateCompleted(this, new SaveMarketRateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Forwards the four arguments, in the same order, to either bllContracts or the service
        /// client depending on TwoTier.
        /// </summary>
        public void GetCALTATRAContractSpecificationAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcScripmasterfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllContracts(CurrentUserObj).GetCALTATRAContractSpecification(tcExchangecode, tcBooktypecode, tnSettlement, tcScripmasterfile);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().GetCALTATRAContractSpecification(tcExchangecode, tcBooktypecode, tnSettlement, tcScripmasterfile);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCALTATRAContractSpecificationCompleted != null) {
                        this.GetCALTATRAContractSpecificationCompleted(this, new GetCALTATRAContractSpecificationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Service only. It passes the date range and OptionName and reports a clsZipFile.
        /// </summary>
        public void GetSolvazaScripAsync(System.DateTime tdFromDate, System.DateTime tdToDate, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().GetSolvazaScrip(tdFromDate, tdToDate, OptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetSolvazaScripCompleted != null) {
                        this.GetSolvazaScripCompleted(this, new GetSolvazaScripCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Service only. It sends tdFromDate and tdToDate and reports a clsZipFile.
        /// </summary>
        public void AuditNotionalMFScAsync(System.DateTime tdFromDate, System.DateTime tdToDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().AuditNotionalMFSc(tdFromDate, tdToDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.AuditNotionalMFScCompleted != null) {
                        this.AuditNotionalMFScCompleted(this, new AuditNotionalMFScCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// A no-argument service call that reports a clsZipFile.
        /// </summary>
        public void GetBranchDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().GetBranchDetails();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetBranchDetailsCompleted != null) {
                        this.GetBranchDetailsCompleted(this, new GetBranchDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes a single OffDeCrExeParm, whereas OffsetdrcrexeprAsync takes a list, and returns a
        /// second clsZipFile through out tcOutputfile. bllOffsetDrCr handles it when TwoTier is
        /// set.
        /// </summary>
        public void SebiMtfOffsetdrcrAsync(Model.OffDeCrExeParm vGetOffDeCrExeParm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Null unless the call completes and sets it.
                Model.clsZipFile tcOutputfile = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The out argument leads in both branches, ahead of the parameter object.
                    if (TwoTier)
                        mResult = new BLL.bllOffsetDrCr(CurrentUserObj).SebiMtfOffsetdrcr(out tcOutputfile, vGetOffDeCrExeParm);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().SebiMtfOffsetdrcr(out tcOutputfile, vGetOffDeCrExeParm);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SebiMtfOffsetdrcrCompleted != null) {
                        this.SebiMtfOffsetdrcrCompleted(this, new SebiMtfOffsetdrcrCompletedEventArgs(new object[] {
                                mResult, tcOutputfile}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// vRecordnumber is a nullable int and is forwarded as is, together with AllRecords. The
        /// call fills vCount and RoleButton through out and returns a clsZipFile.
        /// </summary>
        public void getHRTEntryDetailsAsync(System.Nullable<int> vRecordnumber, bool AllRecords, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts at 0, so a failed call reports a count of 0 alongside a null result and a
                // null RoleButton.
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateAddonServiceClient().getHRTEntryDetails(out vCount, out RoleButton, vRecordnumber, AllRecords);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getHRTEntryDetailsCompleted != null) {
                        // Three results, in order: the clsZipFile, the count as a boxed int, then
                        // RoleButton.
                        this.getHRTEntryDetailsCompleted(this, new getHRTEntryDetailsCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
