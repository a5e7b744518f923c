/*
 * Runs each service operation on a background task and reports its result through a matching
 * Completed event raised on the WPF dispatcher thread. Most operations come as a pair: the short
 * overload forwards with a null user state, and the long one starts the task. The task either
 * calls a BLL class in process with CurrentUserObj when TwoTier is set, or calls the same
 * operation on a fresh client from ServiceFactory. Any exception is caught and carried into the
 * event args instead of being thrown. The result, the error, a cancelled flag of false and the
 * user state then go to the event on the UI dispatcher. Most results are a Model.clsZipFile; a few
 * are strings, a list of clsZipFile, or extra cheque values.
 */
namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {

        /// <summary>
        /// Forwards to the overload below with a null user state, so handlers of
        /// getCompanyDetailsCompleted see null as the user state.
        /// </summary>
        public void getCompanyDetailsAsync(string tcMainstring) {
            this.getCompanyDetailsAsync(tcMainstring, null);
        }

        /// <summary>
        /// Returns at once and reports nothing directly. The work and the event both happen later,
        /// so callers must subscribe to getCompanyDetailsCompleted before or soon after calling to
        /// see the result or any error.
        /// </summary>
        public void getCompanyDetailsAsync(string tcMainstring, object userState = null) {
            // The task body runs off the calling thread, so nothing inside it touches UI objects;
            // that is why the event is raised through the dispatcher further down.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                // Captured by the dispatcher lambda below. It stays null on success, which lets
                // handlers tell a failed call from one that simply returned a null result.
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier picks the in-process path. A bllCashEquivalents built with
                    // CurrentUserObj is queried directly and the service is skipped; otherwise the
                    // same operation goes through the service client.
                    if (this.TwoTier) {
                        mResult = new BLL.bllCashEquivalents(this.CurrentUserObj).getCompanyDetails(tcMainstring);
                    }
                    else {
                        // The call uses a new client from ServiceFactory rather than this
                        // instance, so this object's own channel is never used by the background
                        // work.
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getCompanyDetails(tcMainstring);
                    }
                }
                catch (System.Exception ex) {
                    // A failure from either path is stored rather than rethrown. The task
                    // therefore ends normally, and the Completed event still fires with mResult
                    // left null.
                    _Exception = ex;
                }
                // BeginInvoke queues the event onto the UI thread and returns at once. Handlers
                // run later on the dispatcher and may update controls; the task finishes without
                // waiting for them.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Checked on the UI thread when the work ends, not when the call starts. A
                    // handler added after the call but before completion still gets the result;
                    // with no handler attached, the result is dropped.
                    if ((this.getCompanyDetailsCompleted != null)) {
                        // The result travels as a one-item object array. The false is the
                        // cancelled flag, which no path in this code sets, since no cancel is
                        // offered.
                        this.getCompanyDetailsCompleted(this, new getCompanyDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Same flow as getCompanyDetailsAsync. The six filter and date arguments pass through
        /// unchanged, with a null user state.
        /// </summary>
        public void InstXLSGetClientAsync(string tcClientFilter, System.DateTime tdTransactiondate, int tnAnglselection, string tcContractselfilter, string tcCashclientfilter, string tcfoclientfilter) {
            this.InstXLSGetClientAsync(tcClientFilter, tdTransactiondate, tnAnglselection, tcContractselfilter, tcCashclientfilter, tcfoclientfilter, null);
        }

        public void InstXLSGetClientAsync(string tcClientFilter, System.DateTime tdTransactiondate, int tnAnglselection, string tcContractselfilter, string tcCashclientfilter, string tcfoclientfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // In two-tier mode the work goes to a new bllInstutionalXLSConfirmation.
                        // InstexcelreportAsync and getFIIXLSFamilyMasterAsync use the same BLL
                        // class, each building its own instance per call.
                        mResult = new BLL.bllInstutionalXLSConfirmation(this.CurrentUserObj).InstXLSGetClient(tcClientFilter, tdTransactiondate, tnAnglselection, tcContractselfilter, tcCashclientfilter, tcfoclientfilter);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.InstXLSGetClient(tcClientFilter, tdTransactiondate, tnAnglselection, tcContractselfilter, tcCashclientfilter, tcfoclientfilter);
                    }
                }
                catch (System.Exception ex) {
                    // Errors from the BLL or the service end up only in the event args, never as
                    // an unhandled exception on the task.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.InstXLSGetClientCompleted != null)) {
                        // The caller's userState comes back unchanged. This lets a screen with
                        // several InstXLSGetClient calls in flight tell which one finished.
                        this.InstXLSGetClientCompleted(this, new InstXLSGetClientCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards all thirteen arguments in order and adds a null user state.
        /// </summary>
        public void InstexcelreportAsync(System.Collections.Generic.List<Model.getFIIXLSClientDetail> vFIISelected, System.DateTime tdTransactiondate, int tnAnglselection, string tcContractselfilter, string tcFamilyfilter, string tcCashclientfilter, string tcfoclientfilter, string tcFromEmailId, string tcSubject, string tcEmailBody, bool tlSendMail, bool ClubExcel, string tcToEmailId) {
            this.InstexcelreportAsync(vFIISelected, tdTransactiondate, tnAnglselection, tcContractselfilter, tcFamilyfilter, tcCashclientfilter, tcfoclientfilter, tcFromEmailId, tcSubject, tcEmailBody, tlSendMail, ClubExcel, tcToEmailId, null);
        }

        public void InstexcelreportAsync(System.Collections.Generic.List<Model.getFIIXLSClientDetail> vFIISelected, System.DateTime tdTransactiondate, int tnAnglselection, string tcContractselfilter, string tcFamilyfilter, string tcCashclientfilter, string tcfoclientfilter, string tcFromEmailId, string tcSubject, string tcEmailBody, bool tlSendMail, bool ClubExcel, string tcToEmailId, object userState = null) {
            // The task reads vFIISelected only when it runs, since the lambda holds the caller's
            // list itself. Changing that list before InstexcelreportCompleted fires can change
            // what gets sent.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                // Unlike the other operations here, the result is a list of clsZipFile. Handlers
                // of InstexcelreportCompleted receive a list, or null when the call failed.
                System.Collections.Generic.List<Model.clsZipFile> mResult = null;
                try {
                    if (this.TwoTier) {
                        // The mail fields (sender, subject, body, recipient), tlSendMail and
                        // ClubExcel are passed straight through. Nothing in this method reads or
                        // checks them, so their effect lies entirely with the BLL or the service.
                        mResult = new BLL.bllInstutionalXLSConfirmation(this.CurrentUserObj).Instexcelreport(vFIISelected, tdTransactiondate, tnAnglselection, tcContractselfilter, tcFamilyfilter, tcCashclientfilter, tcfoclientfilter, tcFromEmailId, tcSubject, tcEmailBody, tlSendMail, ClubExcel, tcToEmailId);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.Instexcelreport(vFIISelected, tdTransactiondate, tnAnglselection, tcContractselfilter, tcFamilyfilter, tcCashclientfilter, tcfoclientfilter, tcFromEmailId, tcSubject, tcEmailBody, tlSendMail, ClubExcel, tcToEmailId);
                    }
                }
                catch (System.Exception ex) {
                    // Even when mail sending is requested, a failure surfaces only as the error in
                    // the event args.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.InstexcelreportCompleted != null)) {
                        this.InstexcelreportCompleted(this, new InstexcelreportCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards both search strings with a null user state.
        /// </summary>
        public void getFIIXLSFamilyMasterAsync(string lcSearchstring, string lcSubString) {
            this.getFIIXLSFamilyMasterAsync(lcSearchstring, lcSubString, null);
        }

        public void getFIIXLSFamilyMasterAsync(string lcSearchstring, string lcSubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Both strings reach getFIIXLSFamilyMaster as given; no trimming, empty
                        // check or null check happens on this side.
                        mResult = new BLL.bllInstutionalXLSConfirmation(this.CurrentUserObj).getFIIXLSFamilyMaster(lcSearchstring, lcSubString);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getFIIXLSFamilyMaster(lcSearchstring, lcSubString);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getFIIXLSFamilyMasterCompleted != null)) {
                        // The result is a single clsZipFile, or null with the exception set when
                        // the lookup failed.
                        this.getFIIXLSFamilyMasterCompleted(this, new getFIIXLSFamilyMasterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// This operation takes no arguments, so the only input is the user state, which is null
        /// here.
        /// </summary>
        public void getSmsMasterDtlsAsync() {
            this.getSmsMasterDtlsAsync(null);
        }

        public void getSmsMasterDtlsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // In process, the call is getMasterDtls on bllSmsCharges, while the
                        // service operation is named getSmsMasterDtls. Both return a clsZipFile,
                        // so the event sees the same shape either way.
                        mResult = new BLL.bllSmsCharges(this.CurrentUserObj).getMasterDtls();
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getSmsMasterDtls();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getSmsMasterDtlsCompleted != null)) {
                        this.getSmsMasterDtlsCompleted(this, new getSmsMasterDtlsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards tcMainString with a null user state.
        /// </summary>
        public void getSmsClientDtlsAsync(string tcMainString) {
            this.getSmsClientDtlsAsync(tcMainString, null);
        }

        public void getSmsClientDtlsAsync(string tcMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // bllSmsCharges serves this operation and the other two SMS ones, as a new
                        // instance on each call.
                        mResult = new BLL.bllSmsCharges(this.CurrentUserObj).getSmsClientDtls(tcMainString);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getSmsClientDtls(tcMainString);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getSmsClientDtlsCompleted != null)) {
                        this.getSmsClientDtlsCompleted(this, new getSmsClientDtlsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards the twelve journal arguments with a null user state.
        /// </summary>
        public void GenerateSmsChargesAsync(System.DateTime tdJournaldate, string tcSpecialjv, string tcSeriescode, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcCreditAccount, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, int tnFilegeneration) {
            this.GenerateSmsChargesAsync(tdJournaldate, tcSpecialjv, tcSeriescode, tcExchangecode, tcBooktypecode, tnSettlement, tcCreditAccount, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tnFilegeneration, null);
        }

        public void GenerateSmsChargesAsync(System.DateTime tdJournaldate, string tcSpecialjv, string tcSeriescode, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcCreditAccount, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, int tnFilegeneration, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The journal date, codes, settlement, credit account, four narration
                        // lines and file-generation flag go positionally, in the same order, to
                        // both paths. Adding or reordering a parameter means changing the BLL
                        // call, the service call and both overloads together.
                        mResult = new BLL.bllSmsCharges(this.CurrentUserObj).GenerateSmsCharges(tdJournaldate, tcSpecialjv, tcSeriescode, tcExchangecode, tcBooktypecode, tnSettlement, tcCreditAccount, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tnFilegeneration);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.GenerateSmsCharges(tdJournaldate, tcSpecialjv, tcSeriescode, tcExchangecode, tcBooktypecode, tnSettlement, tcCreditAccount, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tnFilegeneration);
                    }
                }
                catch (System.Exception ex) {
                    // A failed journal generation is reported only through
                    // GenerateSmsChargesCompleted. No retry or rollback happens in this layer.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GenerateSmsChargesCompleted != null)) {
                        this.GenerateSmsChargesCompleted(this, new GenerateSmsChargesCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards with a null user state; the operation itself takes no input.
        /// </summary>
        public void GetFirmNUmberAsync() {
            this.GetFirmNUmberAsync(null);
        }

        public void GetFirmNUmberAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The BLL method is spelled GetFirmNumber, while the service operation,
                        // event and args keep the GetFirmNUmber spelling. Each call must use the
                        // spelling of the side it targets.
                        mResult = new BLL.bllNbfcLetters(this.CurrentUserObj).GetFirmNumber();
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.GetFirmNUmber();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetFirmNUmberCompleted != null)) {
                        this.GetFirmNUmberCompleted(this, new GetFirmNUmberCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards with a null user state; no filter is applied in this variant.
        /// </summary>
        public void getNBFCtoSecuritiesDetailsAsync() {
            this.getNBFCtoSecuritiesDetailsAsync(null);
        }

        public void getNBFCtoSecuritiesDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // A new bllNBFCtoSecurities is used here and by the next four operations
                        // in this file, one instance per call.
                        mResult = new BLL.bllNBFCtoSecurities(this.CurrentUserObj).getNBFCtoSecuritiesDetails();
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getNBFCtoSecuritiesDetails();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getNBFCtoSecuritiesDetailsCompleted != null)) {
                        this.getNBFCtoSecuritiesDetailsCompleted(this, new getNBFCtoSecuritiesDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Same as getNBFCtoSecuritiesDetailsAsync, but narrows the result by the firm string,
        /// which is passed through unchecked.
        /// </summary>
        public void getNBFCtoSecuritiesDetailsFilterAsync(string firm) {
            this.getNBFCtoSecuritiesDetailsFilterAsync(firm, null);
        }

        public void getNBFCtoSecuritiesDetailsFilterAsync(string firm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The firm value reaches getNBFCtoSecuritiesDetailsFilter unchanged on
                        // either path.
                        mResult = new BLL.bllNBFCtoSecurities(this.CurrentUserObj).getNBFCtoSecuritiesDetailsFilter(firm);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getNBFCtoSecuritiesDetailsFilter(firm);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getNBFCtoSecuritiesDetailsFilterCompleted != null)) {
                        this.getNBFCtoSecuritiesDetailsFilterCompleted(this, new getNBFCtoSecuritiesDetailsFilterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards the model object with a null user state.
        /// </summary>
        public void GetNBFCtoSecurityAsync(Model.ModNBFCtoSecurities nbfc) {
            this.GetNBFCtoSecurityAsync(nbfc, null);
        }

        /// <summary>
        /// The nbfc object is captured and read when the task runs, so the caller should leave it
        /// untouched until GetNBFCtoSecurityCompleted fires.
        /// </summary>
        public void GetNBFCtoSecurityAsync(Model.ModNBFCtoSecurities nbfc, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // In process the method is GetNBFCtoSecuritybll. The service path instead
                        // sends nbfc to GetNBFCtoSecurity through WCF serialization.
                        mResult = new BLL.bllNBFCtoSecurities(this.CurrentUserObj).GetNBFCtoSecuritybll(nbfc);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.GetNBFCtoSecurity(nbfc);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetNBFCtoSecurityCompleted != null)) {
                        this.GetNBFCtoSecurityCompleted(this, new GetNBFCtoSecurityCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards all thirty-five arguments in order and adds a null user state. Many
        /// neighbouring parameters share a type, so a positional slip here would still compile.
        /// </summary>
        public void insertNBFCtoSecurityAsync(string icimportfile, string icnbfcfile, string icsecuritiesfile, string icfiledirectory, string icnbfcvoucherseries, string icnbfcexchange, double innbfcvoucherno, System.DateTime idnbfcvoucherdate, string icnbfccashbank, string icnbfcchequenumber, string icnbfcnarrationline1, string icnbfcnarrationline2, string icnbfcnarrationline3, string icnbfcnarrationline4, string icsecuritiesfirmnumber, string icsecuritiesvoucherseries, string icsecuritiesexchange, double insecuritiesvoucherno, System.DateTime idsecuritiesvoucherdate, string icsecuritiescashbank, string icsecuritiesnarrationline1, string icsecuritiesnarrationline2, string icsecuritiesnarrationline3, string icsecuritiesnarrationline4, string icexportbankformat, string icnbfcshortcode, string icnbfcbankaccountnumber, string icnbfcbankbranch, string icsecuritiesbankaccountnumber, string icnbfctransfer, long NNbfcBreakupValue, long NNbfcMinimumBalance, string tcOption, int tnPurpose, int tnautomarkbankreco) {
            this.insertNBFCtoSecurityAsync(icimportfile, icnbfcfile, icsecuritiesfile, icfiledirectory, icnbfcvoucherseries, icnbfcexchange, innbfcvoucherno, idnbfcvoucherdate, icnbfccashbank, icnbfcchequenumber, icnbfcnarrationline1, icnbfcnarrationline2, icnbfcnarrationline3, icnbfcnarrationline4, icsecuritiesfirmnumber, icsecuritiesvoucherseries, icsecuritiesexchange, insecuritiesvoucherno, idsecuritiesvoucherdate, icsecuritiescashbank, icsecuritiesnarrationline1, icsecuritiesnarrationline2, icsecuritiesnarrationline3, icsecuritiesnarrationline4, icexportbankformat, icnbfcshortcode, icnbfcbankaccountnumber, icnbfcbankbranch, icsecuritiesbankaccountnumber, icnbfctransfer, NNbfcBreakupValue, NNbfcMinimumBalance, tcOption, tnPurpose, tnautomarkbankreco, null);
        }

        public void insertNBFCtoSecurityAsync(string icimportfile, string icnbfcfile, string icsecuritiesfile, string icfiledirectory, string icnbfcvoucherseries, string icnbfcexchange, double innbfcvoucherno, System.DateTime idnbfcvoucherdate, string icnbfccashbank, string icnbfcchequenumber, string icnbfcnarrationline1, string icnbfcnarrationline2, string icnbfcnarrationline3, string icnbfcnarrationline4, string icsecuritiesfirmnumber, string icsecuritiesvoucherseries, string icsecuritiesexchange, double insecuritiesvoucherno, System.DateTime idsecuritiesvoucherdate, string icsecuritiescashbank, string icsecuritiesnarrationline1, string icsecuritiesnarrationline2, string icsecuritiesnarrationline3, string icsecuritiesnarrationline4, string icexportbankformat, string icnbfcshortcode, string icnbfcbankaccountnumber, string icnbfcbankbranch, string icsecuritiesbankaccountnumber, string icnbfctransfer, long NNbfcBreakupValue, long NNbfcMinimumBalance, string tcOption, int tnPurpose, int tnautomarkbankreco, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                // This operation returns a string rather than a clsZipFile. Handlers read a string
                // result, which is null when the call failed.
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        // The two voucher numbers are doubles, and the breakup and minimum-balance
                        // values are longs. They travel unchanged, in the same order, to whichever
                        // path TwoTier selects.
                        mResult = new BLL.bllNBFCtoSecurities(this.CurrentUserObj).InsertNBFCtoSecuritybll(icimportfile, icnbfcfile, icsecuritiesfile, icfiledirectory, icnbfcvoucherseries, icnbfcexchange, innbfcvoucherno, idnbfcvoucherdate, icnbfccashbank, icnbfcchequenumber, icnbfcnarrationline1, icnbfcnarrationline2, icnbfcnarrationline3, icnbfcnarrationline4, icsecuritiesfirmnumber, icsecuritiesvoucherseries, icsecuritiesexchange, insecuritiesvoucherno, idsecuritiesvoucherdate, icsecuritiescashbank, icsecuritiesnarrationline1, icsecuritiesnarrationline2, icsecuritiesnarrationline3, icsecuritiesnarrationline4, icexportbankformat, icnbfcshortcode, icnbfcbankaccountnumber, icnbfcbankbranch, icsecuritiesbankaccountnumber, icnbfctransfer, NNbfcBreakupValue, NNbfcMinimumBalance, tcOption, tnPurpose, tnautomarkbankreco);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // Both paths share one argument order, so a parameter added on one side
                        // must be added at the same position on the other.
                        mResult = client.insertNBFCtoSecurity(icimportfile, icnbfcfile, icsecuritiesfile, icfiledirectory, icnbfcvoucherseries, icnbfcexchange, innbfcvoucherno, idnbfcvoucherdate, icnbfccashbank, icnbfcchequenumber, icnbfcnarrationline1, icnbfcnarrationline2, icnbfcnarrationline3, icnbfcnarrationline4, icsecuritiesfirmnumber, icsecuritiesvoucherseries, icsecuritiesexchange, insecuritiesvoucherno, idsecuritiesvoucherdate, icsecuritiescashbank, icsecuritiesnarrationline1, icsecuritiesnarrationline2, icsecuritiesnarrationline3, icsecuritiesnarrationline4, icexportbankformat, icnbfcshortcode, icnbfcbankaccountnumber, icnbfcbankbranch, icsecuritiesbankaccountnumber, icnbfctransfer, NNbfcBreakupValue, NNbfcMinimumBalance, tcOption, tnPurpose, tnautomarkbankreco);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.insertNBFCtoSecurityCompleted != null)) {
                        this.insertNBFCtoSecurityCompleted(this, new insertNBFCtoSecurityCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards the account type, cash-bank code, series code and voucher number with a null
        /// user state.
        /// </summary>
        public void GetChequeDDAsync(string tcAccounttype, string tcCashbankcode, string tcSeriescode, int tnVoucherno) {
            this.GetChequeDDAsync(tcAccounttype, tcCashbankcode, tcSeriescode, tnVoucherno, null);
        }

        public void GetChequeDDAsync(string tcAccounttype, string tcCashbankcode, string tcSeriescode, int tnVoucherno, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                // These starting values reach the event unless a call assigns them first. For
                // example, a failure before either path sets them reports an empty cheque number
                // and an amount of 0.
                string chequeno = string.Empty;
                double cashamount = 0d;
                try {
                    if (this.TwoTier) {
                        // In process, showDD returns the main string and writes chequeno and
                        // cashamount through ref parameters. Because they are ref, showDD also
                        // sees the starting values above.
                        mResult = new BLL.bllNBFCtoSecurities(this.CurrentUserObj).showDD(tcAccounttype, tcCashbankcode, tcSeriescode, tnVoucherno, ref chequeno, ref cashamount);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // The service client takes the same two values as out parameters placed
                        // before the four inputs. The argument order differs from the BLL call,
                        // but the three outputs are the same.
                        mResult = client.GetChequeDD(out chequeno, out cashamount, tcAccounttype, tcCashbankcode, tcSeriescode, tnVoucherno);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetChequeDDCompleted != null)) {
                        // Three results go into the array in a fixed order: main string, cheque
                        // number, then amount. Changing this order changes which value each
                        // position holds for GetChequeDDCompleted handlers.
                        this.GetChequeDDCompleted(this, new GetChequeDDCompletedEventArgs(new object[] {
                                    mResult,
                                    chequeno,
                                    cashamount}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards the date range and operator settings with a null user state.
        /// </summary>
        public void AuditReceiptRequestAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, int tnEntireOperator) {
            this.AuditReceiptRequestAsync(tdStartdate, tdEnddate, tcOperator, tnEntireOperator, null);
        }

        public void AuditReceiptRequestAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, int tnEntireOperator, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // In process, the method is getAuditReceiptRequest on
                        // bllAuditBranchMaster. The dates pass unchanged, with no check here that
                        // the start date comes before the end date.
                        mResult = new BLL.bllAuditBranchMaster(this.CurrentUserObj).getAuditReceiptRequest(tdStartdate, tdEnddate, tcOperator, tnEntireOperator);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.AuditReceiptRequest(tdStartdate, tdEnddate, tcOperator, tnEntireOperator);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.AuditReceiptRequestCompleted != null)) {
                        // The clsZipFile result, or null with the exception, goes to
                        // AuditReceiptRequestCompleted on the UI thread.
                        this.AuditReceiptRequestCompleted(this, new AuditReceiptRequestCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards FileName with a null user state.
        /// </summary>
        public void ChangeDeliveryStatusAsync(string FileName) {
            this.ChangeDeliveryStatusAsync(FileName, null);
        }

        public void ChangeDeliveryStatusAsync(string FileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // FileName reaches ChangeDeliveryStatus on bllReceiptRequest, or on the
                        // service, as given; nothing on this side checks that it is non-empty.
                        mResult = new BLL.bllReceiptRequest(this.CurrentUserObj).ChangeDeliveryStatus(FileName);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.ChangeDeliveryStatus(FileName);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.ChangeDeliveryStatusCompleted != null)) {
                        this.ChangeDeliveryStatusCompleted(this, new ChangeDeliveryStatusCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Unlike the other short overloads, this one repeats the whole task body instead of
        /// forwarding, and it always reports a null user state. Any change to the overload below
        /// has to be copied here by hand.
        /// </summary>
        public void getclientdefaulterAsync(System.DateTime dtTrDate) {
            // A parameterless anonymous delegate serves as the task action here, doing the same
            // job as the lambdas elsewhere.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both paths call getClientdefaulter, either on a new BLLDefaulterTag built
                    // with CurrentUserObj or on a fresh service client created and used in one
                    // expression.
                    if (TwoTier)
                        mResult = new BLL.BLLDefaulterTag(CurrentUserObj).getClientdefaulter(dtTrDate);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getClientdefaulter(dtTrDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getclientdefaulterCompleted != null) {
                        // The event is getclientdefaulterCompleted, but its args class is
                        // getClientdefaulterCompletedEventArgs with a capital C. The user state
                        // passed here is fixed at null.
                        this.getclientdefaulterCompleted(this, new getClientdefaulterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, null));
                    }
                }));
            });
        }

        /// <summary>
        /// userState has no default here, so this overload is picked whenever a second argument is
        /// given.
        /// </summary>
        public void getclientdefaulterAsync(System.DateTime dtTrDate, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLDefaulterTag(CurrentUserObj).getClientdefaulter(dtTrDate);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getClientdefaulter(dtTrDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getclientdefaulterCompleted != null) {
                        // The caller's userState comes back with the result; otherwise this
                        // matches the one-argument overload above.
                        this.getclientdefaulterCompleted(this, new getClientdefaulterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards the defaulter list with a null user state.
        /// </summary>
        public void updateDefTagAsync(System.Collections.Generic.List<string> lstDefaulter) {
            this.updateDefTagAsync(lstDefaulter, null);
        }

        /// <summary>
        /// The list is read when the task runs, not when the call is made, so it should stay
        /// unchanged until updateDefTagCompleted fires.
        /// </summary>
        public void updateDefTagAsync(System.Collections.Generic.List<string> lstDefaulter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                // updateDefTag returns a string on both paths, so the event carries a string
                // result, or null on failure.
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLDefaulterTag(this.CurrentUserObj).updateDefTag(lstDefaulter);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.updateDefTag(lstDefaulter);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.updateDefTagCompleted != null)) {
                        this.updateDefTagCompleted(this, new updateDefTagCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards the start and end dates with a null user state.
        /// </summary>
        public void getShortMarginCliAsync(System.DateTime ldStartDate, System.DateTime ldEndDate) {
            this.getShortMarginCliAsync(ldStartDate, ldEndDate, null);
        }

        public void getShortMarginCliAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Both dates go unchanged to getShortMarginCli on a new
                        // BLLShortMarginClient, or to the service operation of the same name.
                        mResult = new BLL.BLLShortMarginClient(this.CurrentUserObj).getShortMarginCli(ldStartDate, ldEndDate);
                    }
                    else {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getShortMarginCli(ldStartDate, ldEndDate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getShortMarginCliCompleted != null)) {
                        // As with every operation here, handlers check the error before using the
                        // result. When the call failed, the result is null.
                        this.getShortMarginCliCompleted(this, new getShortMarginCliCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
