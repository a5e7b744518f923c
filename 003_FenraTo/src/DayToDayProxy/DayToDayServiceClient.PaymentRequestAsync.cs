/*
 * Wraps blocking calls as event-based asynchronous operations on the DayToDayServiceClient partial
 * class. Each method starts a task. In most methods the task checks TwoTier: when it is true it
 * builds a business-layer object with CurrentUserObj and calls it directly; otherwise it gets a
 * fresh client from ServiceFactory.CreateDayToDayClient and calls the matching service operation.
 * getAutoDematTransModificationAsync skips that choice and always uses a service client.
 * Exceptions are caught and kept, and result and error are posted to the application dispatcher.
 * There the matching Completed event receives the results in an object array, a cancelled flag of
 * false and the caller's userState unchanged.
 */
namespace FenraTo.DayToDayProxy
{
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <summary>
        /// Returns to the caller at once and reports through getDirectClientCompleted on the
        /// dispatcher thread. The two-tier route calls DirectClientDetails, while the service
        /// operation is getDirectClient. Two calls made before the first completes run concurrently
        /// and raise the event once each, in whichever order they finish.
        /// </summary>
        public void getDirectClientAsync(string tcClientCode, string tcDircCode, object userState = null) {
            // StartNew queues the work so the calling thread, typically the UI thread, is not
            // blocked; the lambda captures the parameters and userState for use when the work
            // ends.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // Stays null if the call throws, so a handler must check the error before reading
                // the result.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Holds the caught exception; it travels in the event arguments instead of being
                // rethrown, so a failed call surfaces through the event rather than on the task.
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    // TwoTier is read when the task runs, not when the method is called; true
                    // calls a new business-layer object directly on this background thread, false
                    // goes through a service client.
                    if (this.TwoTier)
                        mResult = new BLL.bllAutoDematModification(CurrentUserObj).DirectClientDetails(tcClientCode, tcDircCode);
                    else {
                        // A client is requested from ServiceFactory on every call instead of
                        // calling the operation on this instance.
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.getDirectClient(tcClientCode, tcDircCode);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                // BeginInvoke posts the completion to the dispatcher without waiting, so the
                // handler runs on the UI thread and may touch bound controls; an exception thrown
                // by a handler surfaces there, outside the catch above.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    // The null check runs at completion time on the dispatcher, so a handler
                    // attached after the call started but before it finished is still invoked;
                    // with no subscriber the result is dropped.
                    if ((this.getDirectClientCompleted != null)) {
                        // The result goes in slot 0 of the results array the event arguments
                        // expose; false marks the call as not cancelled, and userState comes back
                        // exactly as passed.
                        this.getDirectClientCompleted(this, new getDirectClientCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same shape as getDirectClientAsync: vAngle and vClientCode pass unchanged to
        /// getParticularClientDetails on either route, and the outcome arrives through
        /// getParticularClientDetailsCompleted.
        /// </summary>
        public void getParticularClientDetailsAsync(int vAngle, string vClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    // Both routes use the same operation name, so only the target object differs
                    // between them.
                    if (this.TwoTier)
                        mResult = new BLL.bllAutoDematModification(CurrentUserObj).getParticularClientDetails(vAngle, vClientCode);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.getParticularClientDetails(vAngle, vClientCode);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.getParticularClientDetailsCompleted != null)) {
                        this.getParticularClientDetailsCompleted(this, new getParticularClientDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Has no TwoTier branch, so it always creates a service client, even when TwoTier is true.
        /// userState has no default and must be passed. The ten filter and date arguments go to
        /// GetAutoDematTransModification in the same order.
        /// </summary>
        public void getAutoDematTransModificationAsync(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Creation and use of the client share one expression, so a failure to create
                    // the client is caught and reported the same way as a failure of the operation
                    // itself.
                    mResult = ServiceFactory.CreateDayToDayClient().GetAutoDematTransModification(tcDematsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcMethod, tcTrantype, tcDepository, tcExcashsettlementfilter, tchecklockstatus);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getAutoDematTransModificationCompleted != null) {
                        // Handlers subscribe to getAutoDematTransModificationCompleted, with a
                        // lower-case g, although the arguments type is
                        // GetAutoDematTransModificationCompletedEventArgs.
                        this.getAutoDematTransModificationCompleted(this, new GetAutoDematTransModificationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The two-tier route calls GetIntraDayPayRelease on the intra-day payout business class,
        /// the service route getIntraDayPayout; both take the client code, then the form status.
        /// </summary>
        public void getIntraDayPayoutAsync(string tcClientcode, string tcFormStatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllIntraDayPayout(CurrentUserObj).GetIntraDayPayRelease(tcClientcode, tcFormStatus);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.getIntraDayPayout(tcClientcode, tcFormStatus);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.getIntraDayPayoutCompleted != null)) {
                        this.getIntraDayPayoutCompleted(this, new getIntraDayPayoutCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Returns a string rather than a zip-file model, so mResult defaults to null and handlers
        /// read a string from slot 0. The two-tier method is spelled setClienttradesforModi, while
        /// the service operation and event use setClientradesforModi.
        /// </summary>
        public void setClientradesforModiAsync(string lcFileName, string lcDematOptionType, string lcDematTransactionType, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                string mResult = default(string);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllAutoDematModification(CurrentUserObj).setClienttradesforModi(lcFileName, lcDematOptionType, lcDematTransactionType, tdTransactionDate, tcClientCode, tcScripCode);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.setClientradesforModi(lcFileName, lcDematOptionType, lcDematTransactionType, tdTransactionDate, tcClientCode, tcScripCode);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.setClientradesforModiCompleted != null)) {
                        this.setClientradesforModiCompleted(this, new setClientradesforModiCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The method name differs from the event it raises. Completion is reported through
        /// GetCustmrkupsumCompleted.
        /// </summary>
        public void getCustmrkupAsync(string tcClientfilter, System.DateTime tdTransactiondate, string tcCashclientfilter, string tcTrantype, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    // The two-tier call is Getcustmrkup on the institutional summary business
                    // class; only the service route calls GetCustmrkupsum, the name the raised
                    // event follows.
                    if (this.TwoTier)
                        mResult = new BLL.bllInstitutionalsumm(CurrentUserObj).Getcustmrkup(tcClientfilter, tdTransactiondate, tcCashclientfilter, tcTrantype);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.GetCustmrkupsum(tcClientfilter, tdTransactiondate, tcCashclientfilter, tcTrantype);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.GetCustmrkupsumCompleted != null)) {
                        this.GetCustmrkupsumCompleted(this, new GetCustmrkupsumCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Both routes return a string, from UpdtCustMrksum on the two-tier route or
        /// UpdateCustmrkup on the service route, with file name, type and date in the same order.
        /// </summary>
        public void UpdateCustmrkupAsync(string tcFilename, string tcSaudaType, System.DateTime TdTrandate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                string mResult = default(string);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllInstitutionalsumm(CurrentUserObj).UpdtCustMrksum(tcFilename, tcSaudaType, TdTrandate);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.UpdateCustmrkup(tcFilename, tcSaudaType, TdTrandate);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.UpdateCustmrkupCompleted != null)) {
                        this.UpdateCustmrkupCompleted(this, new UpdateCustmrkupCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The result is an int, so a handler cannot tell a failed call from a zero result without
        /// checking the error first. On the two-tier route the business layer receives the same
        /// list instance the caller passed.
        /// </summary>
        public void GetContractCancelledAsync(System.Collections.Generic.List<Model.Institutionalsumm> mcontractCancelled, int tnZoomMenuUniqueID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // Defaults to 0, which is also what the event carries when the call throws.
                int mResult = default(int);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllInstitutionalsumm(CurrentUserObj).GetContractCancel(mcontractCancelled, tnZoomMenuUniqueID);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.GetContractCancelled(mcontractCancelled, tnZoomMenuUniqueID);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.GetContractCancelledCompleted != null)) {
                        // The int result is boxed into slot 0 of the object array, so a handler
                        // unboxes it as int.
                        this.GetContractCancelledCompleted(this, new GetContractCancelledCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Method, business call, service operation and event use different names: GetFilepath on
        /// the two-tier route, Getfilepathname on the service route, and completion through
        /// GetfilepathnameCompleted. userState has no default here.
        /// </summary>
        public void GetFilepathAsync(string tcfinancialyear, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllInstitutionalsumm(CurrentUserObj).GetFilepath(tcfinancialyear);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.Getfilepathname(tcfinancialyear);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.GetfilepathnameCompleted != null)) {
                        this.GetfilepathnameCompleted(this, new GetfilepathnameCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The two-tier route calls DpCodedpIDDepository and the service route getDpCodeIDDep; both
        /// receive the client code, then the DP code.
        /// </summary>
        public void getDpCodeIDDepAsync(string tcClientCode, string tcDpCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllAutoDematModification(CurrentUserObj).DpCodedpIDDepository(tcClientCode, tcDpCode);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.getDpCodeIDDep(tcClientCode, tcDpCode);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.getDpCodeIDDepCompleted != null)) {
                        this.getDpCodeIDDepCompleted(this, new getDpCodeIDDepCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends only a file name. The two-tier route passes it to UpdateChangePay on the payment
        /// detail business class, and the service route to LDImport_PaymentRequest. The zip-file
        /// model reaches LDImport_PaymentRequestCompleted in slot 0.
        /// </summary>
        public void LDImport_PaymentRequestAsync(string cFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllPaymentDetail(CurrentUserObj).UpdateChangePay(cFileName);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.LDImport_PaymentRequest(cFileName);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.LDImport_PaymentRequestCompleted != null)) {
                        this.LDImport_PaymentRequestCompleted(this, new LDImport_PaymentRequestCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Client code, tcPannumber and form status are forwarded in that order; the two-tier route
        /// calls GetPaymentrelease, the service route getPaymentRequest.
        /// </summary>
        public void getPaymentRequestAsync(string tcClientcode, string tcPannumber, string tcFormStatus, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllPaymentDetail(CurrentUserObj).GetPaymentrelease(tcClientcode, tcPannumber, tcFormStatus);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.getPaymentRequest(tcClientcode, tcPannumber, tcFormStatus);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.getPaymentRequestCompleted != null)) {
                        this.getPaymentRequestCompleted(this, new getPaymentRequestCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The XML arrives as a plain string and is not parsed here, so any validation happens in
        /// the callee and a throw there comes back as the event's error. The string result arrives
        /// through SetPaymentRequest_SaveCompleted.
        /// </summary>
        public void SetPaymentRequest_SaveAsync(string _XmlDocument , string tcEntryDoneAt, string tcRequestedBy, string UserAction, string OptionCalled, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                string mResult = default(string);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllPaymentDetail(CurrentUserObj).PaymentReq_Save(_XmlDocument,tcEntryDoneAt, tcRequestedBy, UserAction, OptionCalled);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.SetPaymentRequest_Save(_XmlDocument, tcEntryDoneAt, tcRequestedBy, UserAction,OptionCalled);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.SetPaymentRequest_SaveCompleted != null)) {
                        this.SetPaymentRequest_SaveCompleted(this, new SetPaymentRequest_SaveCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Produces two values, a zip-file model and a flag. The two-tier call takes the flag by
        /// ref as its last argument, while the service operation takes it as an out parameter
        /// placed first, so the argument orders differ between routes.
        /// </summary>
        public void LDClientDebarredAsync(string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Starts false; if the call throws, the event still carries this flag, holding
                // false or whatever the callee assigned before throwing.
                bool ReplyMessage = default(bool);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllPaymentDetail(CurrentUserObj).GetClientDebarred(tcClientcode, ref ReplyMessage);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.LDClientDebarred(out ReplyMessage, tcClientcode);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.LDClientDebarredCompleted != null)) {
                        // The flag follows the model in slot 1 of the results array, so handlers
                        // read it from index 1.
                        this.LDClientDebarredCompleted(this, new LDClientDebarredCompletedEventArgs(new object[] {
                                        mResult,
                                        ReplyMessage}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Eight dates, filters and names are forwarded unchanged and in the same order to
        /// getGridData or LDGridData; nothing is checked here, so a ToDate earlier than FrmDate
        /// reaches the callee as given.
        /// </summary>
        public void LDGridDataAsync(System.DateTime FrmDate, System.DateTime ToDate, string PendingStatus, string tcMainString, string ExcelName, int tnEntirerefno, string tcReferencenumber, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllPaymentDetail(CurrentUserObj).getGridData(FrmDate, ToDate, PendingStatus, tcMainString, ExcelName, tnEntirerefno, tcReferencenumber, tcClientcode);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.LDGridData(FrmDate, ToDate, PendingStatus, tcMainString, ExcelName, tnEntirerefno, tcReferencenumber, tcClientcode);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.LDGridDataCompleted != null)) {
                        this.LDGridDataCompleted(this, new LDGridDataCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends only the client code; the two-tier route calls UpdateQuery, the service route
        /// LDUpdateQuery.
        /// </summary>
        public void LDUpdateQueryAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllPaymentDetail(CurrentUserObj).UpdateQuery(tcClientCode);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.LDUpdateQuery(tcClientCode);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.LDUpdateQueryCompleted != null)) {
                        this.LDUpdateQueryCompleted(this, new LDUpdateQueryCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes nothing but userState; both routes return a string, from SavePendingtoInProcess or
        /// LDSave_PaymentPenToInProc.
        /// </summary>
        public void LDSave_PaymentPenToInProcAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                string mResult = default(string);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllPaymentDetail(CurrentUserObj).SavePendingtoInProcess();
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.LDSave_PaymentPenToInProc();
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.LDSave_PaymentPenToInProcCompleted != null)) {
                        this.LDSave_PaymentPenToInProcCompleted(this, new LDSave_PaymentPenToInProcCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The two-tier route calls GetBankChqDetails, but the service operation and the raised
        /// event use the GetCalloutDetails name, so subscribers must listen on
        /// GetCalloutDetailsCompleted. userState has no default.
        /// </summary>
        public void GetBankChqDetailsAsync(object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllIntraDayPayout(CurrentUserObj).GetBankChqDetails();
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.GetCalloutDetails();
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.GetCalloutDetailsCompleted != null)) {
                        this.GetCalloutDetailsCompleted(this, new GetCalloutDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes nothing but userState and calls GetIntraDayVerification or
        /// getIntraDayVerification, returning a zip-file model in slot 0.
        /// </summary>
        public void getIntraDayVerificationAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllIntraDayPayout(CurrentUserObj).GetIntraDayVerification();
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.getIntraDayVerification();
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.getIntraDayVerificationCompleted != null)) {
                        this.getIntraDayVerificationCompleted(this, new getIntraDayVerificationCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Produces a string plus a batch number. The two-tier call receives the number by ref
        /// after the XML, while the service operation takes it as an out parameter before it.
        /// </summary>
        public void getIntraDaySaveAsync(string _XmlDocument, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                string mResult = default(string);
                // Starts at 0 and is boxed into slot 1 of the results array, so a handler unboxes
                // it as int and sees 0 when nothing assigned it.
                int tnBatchNo = default(int);
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllIntraDayPayout(CurrentUserObj).IntraDaySave(_XmlDocument, ref tnBatchNo);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.getIntraDaySave(out tnBatchNo, _XmlDocument);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.getIntraDaySaveCompleted != null)) {
                        this.getIntraDaySaveCompleted(this, new getIntraDaySaveCompletedEventArgs(new object[] {
                                        mResult,
                                        tnBatchNo}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Produces the zip-file model plus a directory path. The path goes by ref to
        /// ProcessFilePayImport on the two-tier route and as the leading out parameter of
        /// getIntraDayFilePayOut on the service route.
        /// </summary>
        public void getIntraDayFilePayOutAsync(string FileName, System.DateTime tdVoucherDate, string tcExchangeCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Starts empty rather than null, so if nothing assigns it the handler receives an
                // empty string in slot 1.
                string Directrypath = string.Empty;
                System.Exception _Exception = default(System.Exception);
                try {
                    DayToDayServiceClient service;
                    if (this.TwoTier)
                        mResult = new BLL.bllIntraDayPayout(CurrentUserObj).ProcessFilePayImport(FileName, tdVoucherDate, tcExchangeCode, ref Directrypath);
                    else {
                        service = ServiceFactory.CreateDayToDayClient();
                        mResult = service.getIntraDayFilePayOut(out Directrypath, FileName, tdVoucherDate, tcExchangeCode);
                    }
                }
                catch (System.Exception e) { _Exception = e; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(()=> {
                    if ((this.getIntraDayFilePayOutCompleted != null)) {
                        this.getIntraDayFilePayOutCompleted(this, new getIntraDayFilePayOutCompletedEventArgs(new object[] {
                                        mResult,
                                        Directrypath}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
