/*
 * Provides event-based asynchronous wrappers for report operations covering beneficiary-to-pool
 * transfers, delivery positions, liquidation letters, contract printing and cash equivalents. Each
 * wrapper returns at once and reports later through its matching Completed event. The work runs on
 * a thread-pool task, and TwoTier chooses the route: either an in-process
 * SolvoRa.Report.ReportService.MyService built with CurrentUserObj, or a client made by
 * ServiceFactory.CreateMyReportsClient. Exceptions are caught and passed to the event rather than
 * thrown, so callers learn of failure only through the event args. The completion is posted to the
 * WPF application's Dispatcher, so handlers run on the UI thread with the results in a fixed-order
 * object array.
 */
namespace FenraTo.ReportDataProxy {
    using System.ServiceModel;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        

        /// <summary>
        /// Starts a beneficiary-to-client run and returns before it finishes.
        /// GetBeneficiaryToClientCompleted later delivers the zip result plus the instruction and
        /// NSE XML file names, which the service hands back through out parameters. Two calls queue
        /// two independent tasks whose events can arrive in either order, and userState, passed
        /// through unchanged, is how a handler tells them apart.
        /// </summary>
        public void GetBeneficiaryToClientAsync(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory, int tnIgnoreSpanclient, int tnOfferforbuy, string tcScripcode, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnIgnorePledgeqty, System.DateTime tdPledgedate, int tnCusaaccount, int tnUccInstruction, object userState = null) {
            // The delegate runs on a pool thread. The locals declared inside it are captured by
            // the dispatcher lambda below, which is queued only after this body has assigned them,
            // so it sees their final values.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null on success. When it is set, the event still fires and carries this
                // exception as its error.
                System.Exception _Exception = null;
                // Keeps its null starting value when the call throws, so handlers must check the
                // error before using the result.
                Model.clsZipFile mResult = null;
                // Starts as string.Empty rather than null, so the results array never holds an
                // unassigned out value. A failed channel call leaves it empty.
                string tcNseXmlfile = string.Empty;
                string tblInstruction = string.Empty;
                try {
                    // TwoTier selects the in-process path: the report service class is built with
                    // the current user object and called directly, with no network channel
                    // involved.
                    if (this.TwoTier) {
                        // In this in-process signature, out tblInstruction follows
                        // tnIgnoreSpanclient and out tcNseXmlfile follows tnCusaaccount. The
                        // channel overload below orders its arguments differently, so each call
                        // must keep its own order.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetBeneficiaryToClient(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory, tnIgnoreSpanclient, out tblInstruction, tnOfferforbuy, tcScripcode, tcExchangecode, tcBooktypecode, tnSettlement, tnIgnorePledgeqty, tdPledgedate, tnCusaaccount, out tcNseXmlfile, tnUccInstruction);
                    }
                    else {
                        MyServiceClient Channel;
                        // Each call creates a new client from the factory and uses it for this
                        // single request.
                        Channel = ServiceFactory.CreateMyReportsClient();
                        // The channel overload of the same operation takes out tblInstruction as
                        // its first argument, while out tcNseXmlfile stays near the end.
                        mResult = Channel.GetBeneficiaryToClient(out tblInstruction, tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory, tnIgnoreSpanclient, tnOfferforbuy, tcScripcode, tcExchangecode, tcBooktypecode, tnSettlement, tnIgnorePledgeqty, tdPledgedate, tnCusaaccount, out tcNseXmlfile, tnUccInstruction);
                    }

                }
                catch (System.Exception e) {
                    // Catching every exception keeps the task from faulting and sends the failure
                    // to the event's error argument instead. The results that were not assigned
                    // keep their starting values.
                    _Exception = e;
                }
                // BeginInvoke queues the callback on the UI Dispatcher without waiting, so the
                // pool thread ends right after. It needs Application.Current to be set, as in a
                // running WPF application.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The check runs on the UI thread when the callback executes. A handler added
                    // after the call but before completion still receives the result; with no
                    // subscriber, the result is dropped.
                    if ((this.GetBeneficiaryToClientCompleted != null)) {
                        // The array holds mResult, tblInstruction and tcNseXmlfile in that order,
                        // which is the order the event args receive. The cancelled flag is always
                        // false because these wrappers offer no way to cancel.
                        this.GetBeneficiaryToClientCompleted(this, new GetBeneficiaryToClientCompletedEventArgs(new object[] {
                                    mResult,
                                    tblInstruction,
                                    tcNseXmlfile}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Builds beneficiary-to-pool DOS files, and unlike the other wrappers its result is a list
        /// of zip-file models. vuserState is an ordinary argument sent to the service; userState
        /// only travels back to the event.
        /// </summary>
        public void getBenToPoolDosFileAsync(string cOutputFileName, string BenToPoolFile, int tnNoOfCopies, string tcCompnayName, string tcAction, string vuserState, string ListFileName, int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Remains null if the call throws, so an empty list and a failure are
                // distinguishable only through the event's error.
                System.Collections.Generic.List<Model.clsZipFile> mResult = null;
                try {
                    if (this.TwoTier) {
                        // There are no out parameters here, so the in-process call and the channel
                        // call take the same argument order.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getBenToPoolDosFile(cOutputFileName, BenToPoolFile, tnNoOfCopies, tcCompnayName, tcAction, vuserState, ListFileName, tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        mResult = Channel.getBenToPoolDosFile(cOutputFileName, BenToPoolFile, tnNoOfCopies, tcCompnayName, tcAction, vuserState, ListFileName, tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdHoldingupto, tcDpid, tnProductpickup, tnNotionalentries, tcDepository, tcFilepath, tdTransactiondate, tcTransfercritieria, tcBackend, tdExecutiondate, ClientCategory);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getBenToPoolDosFileCompleted != null)) {
                        // The list is the only entry in the results array.
                        this.getBenToPoolDosFileCompleted(this, new getBenToPoolDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Runs the beneficiary-to-pool export. Besides the zip result, the service returns a
        /// warning message that the event delivers alongside it, whether or not the export produced
        /// a file.
        /// </summary>
        public void GetBenToPoolExportAsync(string ListFileName, string BentopoolFile, string SerialMaxEntries, string tcCertificatesubject, string tcDpcode, int tnDirectexport, int tndatasessionid, System.DateTime tdExecutiondate, string tcOperation, string tcTransfercriteria, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tctransfer, int tnPhysicaltransfer, int tnOfferforbuy, int tnCusaaccount, string tcNseXmlfile, int tnEasiformat, int tnUccFormat, int tnBlockwithearlypayin, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Defaults to empty, so an empty string with no error means the service reported
                // no warning, or left it empty.
                string WarningMsg = string.Empty;
                try {
                    if (this.TwoTier) {
                        // The in-process signature places out WarningMsg after tnCusaaccount and
                        // before tcNseXmlfile.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetBenToPoolExport(ListFileName, BentopoolFile, SerialMaxEntries, tcCertificatesubject, tcDpcode, tnDirectexport, tndatasessionid, tdExecutiondate, tcOperation, tcTransfercriteria, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tctransfer, tnPhysicaltransfer, tnOfferforbuy, tnCusaaccount, out WarningMsg, tcNseXmlfile, tnEasiformat, tnUccFormat, tnBlockwithearlypayin);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        // The channel overload takes out WarningMsg first and keeps the remaining
                        // arguments in the same relative order.
                        mResult = Channel.GetBenToPoolExport(out WarningMsg, ListFileName, BentopoolFile, SerialMaxEntries, tcCertificatesubject, tcDpcode, tnDirectexport, tndatasessionid, tdExecutiondate, tcOperation, tcTransfercriteria, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tctransfer, tnPhysicaltransfer, tnOfferforbuy, tnCusaaccount, tcNseXmlfile, tnEasiformat, tnUccFormat, tnBlockwithearlypayin);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetBenToPoolExportCompleted != null)) {
                        // WarningMsg follows mResult in the results array.
                        this.GetBenToPoolExportCompleted(this, new GetBenToPoolExportCompletedEventArgs(new object[] {
                                    mResult,
                                    WarningMsg}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Sends beneficiary-to-pool instruction models with file and filter settings, and returns
        /// a string result. The same list instance the caller passes is handed to the service on
        /// the pool thread, so changes the caller makes before the event fires can overlap the
        /// call.
        /// </summary>
        public void bentopoolnotionalAsync(string tcFilename, int tnNotionalentries, string tcBentopoolxmlfile, System.Collections.Generic.List<Model.GetBeneficiaryToPool> tcInstruction, System.DateTime tdTransactiondate, string tcBackend, System.DateTime tdExecutiondate, string tcDepository, string tcTransfercritieria, string tcBentopoolsettlementfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // A string result that stays null if the call throws.
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        // Both routes take the same argument order, since this operation has no
                        // out parameters.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).bentopoolnotional(tcFilename, tnNotionalentries, tcBentopoolxmlfile, tcInstruction, tdTransactiondate, tcBackend, tdExecutiondate, tcDepository, tcTransfercritieria, tcBentopoolsettlementfilter);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        mResult = Channel.bentopoolnotional(tcFilename, tnNotionalentries, tcBentopoolxmlfile, tcInstruction, tdTransactiondate, tcBackend, tdExecutiondate, tcDepository, tcTransfercritieria, tcBentopoolsettlementfilter);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.bentopoolnotionalCompleted != null)) {
                        // The string result is the only entry in the results array.
                        this.bentopoolnotionalCompleted(this, new bentopoolnotionalCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Fetches delivery position details for the given depository, date and settlement filters,
        /// and reports a single zip result.
        /// </summary>
        public void GetDeliveryPositinDetAsync(string tcSlipbookxmlfile, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcCashsettlementfilter, string tcExcashsettlementfilter, string tcOrderby, string tcInstructiontype, int tnProductBreakup, System.DateTime tdTransDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The in-process and channel calls take identical arguments in the same
                        // order.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetDeliveryPositinDet(tcSlipbookxmlfile, tcDpid, tcDepository, tdExecutiondate, tcCashsettlementfilter, tcExcashsettlementfilter, tcOrderby, tcInstructiontype, tnProductBreakup, tdTransDate);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        mResult = Channel.GetDeliveryPositinDet(tcSlipbookxmlfile, tcDpid, tcDepository, tdExecutiondate, tcCashsettlementfilter, tcExcashsettlementfilter, tcOrderby, tcInstructiontype, tnProductBreakup, tdTransDate);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetDeliveryPositinDetCompleted != null)) {
                        // mResult alone is passed to GetDeliveryPositinDetCompletedEventArgs.
                        this.GetDeliveryPositinDetCompleted(this, new GetDeliveryPositinDetCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Produces a delivery-position DOS file from the layout and header values passed in, such
        /// as copies, DP details and the extra blank line count. It reports one zip result.
        /// </summary>
        public void getDelPosDosFileAsync(string cOutputFileName, int tnNoOfCopies, string ListFileName, string tcAction, string vuserState, string DpName, System.DateTime tdExecutiondate, System.DateTime tdTransactiondate, string DpID, string Depository, string Address, int lnExtraBlankLine, string tcInstructionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Every argument passes straight through. vuserState goes to the service,
                        // not to the event.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDelPosDosFile(cOutputFileName, tnNoOfCopies, ListFileName, tcAction, vuserState, DpName, tdExecutiondate, tdTransactiondate, DpID, Depository, Address, lnExtraBlankLine, tcInstructionType);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        mResult = Channel.getDelPosDosFile(cOutputFileName, tnNoOfCopies, ListFileName, tcAction, vuserState, DpName, tdExecutiondate, tdTransactiondate, DpID, Depository, Address, lnExtraBlankLine, tcInstructionType);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDelPosDosFileCompleted != null)) {
                        // The zip result is the only entry in the results array.
                        this.getDelPosDosFileCompleted(this, new getDelPosDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Requests DOS delivery-brokerage-check file creation and reports a single zip result. The
        /// transaction date travels as a DateTime to both routes.
        /// </summary>
        public void DosDelBrokChkFileCreationAsync(string cZipFileName, string calledFor, int tnCopies, string CompName, string tcOutputFilename, System.DateTime tcTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The same six arguments, in the same order, are used for both the
                        // in-process route and the channel route.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).DosDelBrokChkFileCreation(cZipFileName, calledFor, tnCopies, CompName, tcOutputFilename, tcTransactionDate);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        mResult = Channel.DosDelBrokChkFileCreation(cZipFileName, calledFor, tnCopies, CompName, tcOutputFilename, tcTransactionDate);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.DosDelBrokChkFileCreationCompleted != null)) {
                        this.DosDelBrokChkFileCreationCompleted(this, new DosDelBrokChkFileCreationCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// The smallest wrapper: one settlement filter string goes in and one zip result comes back
        /// through getDeliverybrokeragecheckCompleted.
        /// </summary>
        public void getDeliverybrokeragecheckAsync(string tcSettlementfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The filter string is passed as given, with no checks for null or empty
                        // here.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDeliverybrokeragecheck(tcSettlementfilter);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        mResult = Channel.getDeliverybrokeragecheck(tcSettlementfilter);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDeliverybrokeragecheckCompleted != null)) {
                        this.getDeliverybrokeragecheckCompleted(this, new getDeliverybrokeragecheckCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Builds a liquidation letter. p_Error is a plain value parameter captured by the task, so
        /// the service's out or ref write changes only that captured copy, and the event then
        /// returns it. The caller's own variable is never updated.
        /// </summary>
        public void LiquidationletterAsync(int tnAngleselection, int tnTampleteField, string tcMainstring, string tcSubstring, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The in-process signature declares the error text as out, so the value
                        // the caller passed in is not sent and gets overwritten.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).Liquidationletter(tnAngleselection, tnTampleteField, tcMainstring, tcSubstring, out p_Error);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        // The channel overload declares it as ref, so the caller's p_Error is sent
                        // to the service and the returned value replaces it in the captured copy.
                        mResult = Channel.Liquidationletter(tnAngleselection, tnTampleteField, tcMainstring, tcSubstring, ref p_Error);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.LiquidationletterCompleted != null)) {
                        // The error text follows mResult in the results array.
                        this.LiquidationletterCompleted(this, new LiquidationletterCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// A variant of the liquidation letter that takes no error string. It gets back an XML file
        /// name through an out parameter and delivers it next to the zip result.
        /// </summary>
        public void Liquidationletter_WPFAsync(int tnAngleselection, int tnTampleteField, string tcMainstring, string tcSubstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts empty so the event carries string.Empty for the file name when the
                // channel call throws.
                string tcXMLFileName = string.Empty;
                try {
                    if (this.TwoTier) {
                        // The in-process signature takes out tcXMLFileName last.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).Liquidationletter_WPF(tnAngleselection, tnTampleteField, tcMainstring, tcSubstring, out tcXMLFileName);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        // The channel overload takes out tcXMLFileName first, ahead of the four
                        // inputs.
                        mResult = Channel.Liquidationletter_WPF(out tcXMLFileName, tnAngleselection, tnTampleteField, tcMainstring, tcSubstring);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.Liquidationletter_WPFCompleted != null)) {
                        this.Liquidationletter_WPFCompleted(this, new Liquidationletter_WPFCompletedEventArgs(new object[] {
                                    mResult,
                                    tcXMLFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Reads the liquidation layout detail as a string. It takes no inputs besides userState.
        /// </summary>
        public void GetLiqLayoutDetailAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        // Both routes take no arguments, and a failure leaves mResult null.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetLiqLayoutDetail();
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        mResult = Channel.GetLiqLayoutDetail();
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetLiqLayoutDetailCompleted != null)) {
                        this.GetLiqLayoutDetailCompleted(this, new GetLiqLayoutDetailCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// A variant of the layout detail read that also returns a file name through an out
        /// parameter, which the event delivers after the string result.
        /// </summary>
        public void GetLiqLayoutDetail_WPFAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                string tcFileName = string.Empty;
                try {
                    if (this.TwoTier) {
                        // Unlike the other wrappers with outputs, both routes take out tcFileName
                        // in the same position.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetLiqLayoutDetail_WPF(out tcFileName);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        mResult = Channel.GetLiqLayoutDetail_WPF(out tcFileName);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetLiqLayoutDetail_WPFCompleted != null)) {
                        this.GetLiqLayoutDetail_WPFCompleted(this, new GetLiqLayoutDetail_WPFCompletedEventArgs(new object[] {
                                    mResult,
                                    tcFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Sends the liquidation letter mail for the given report type. pResult is out for the
        /// in-process call and ref over the channel, as p_Error is above. Only mResult goes into
        /// the event, so the updated pResult does not reach handlers.
        /// </summary>
        public void SendLiquidationLetterMailAsync(string reportTypeName, string pResult, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        // Through out, the caller's pResult value is discarded before the service
                        // writes it.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).SendLiquidationLetterMail(reportTypeName, out pResult);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        // Through ref, the caller's pResult is sent to the service, and the reply
                        // overwrites the captured copy.
                        mResult = Channel.SendLiquidationLetterMail(reportTypeName, ref pResult);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.SendLiquidationLetterMailCompleted != null)) {
                        this.SendLiquidationLetterMailCompleted(this, new SendLiquidationLetterMailCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Prints exchange contracts from a list of institutional summary models plus many filter
        /// and format flags. It returns a zip result and an XML file name. The list instance is
        /// used on the pool thread as it stands when the service reads it.
        /// </summary>
        public void GetExContractprintAsync(System.Collections.Generic.List<Model.Institutionalsumm> _ListContract, System.DateTime tdTrandate, int tnInstrateupdate, string tcOutput, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcScripfilter, int tnPrintbouncedcontract, string tcClientfilter, int tnOnlyfailures, int tnSortorder, int tnNewFormat, int tnUseStrikeprice, string tcOptionname, bool tblasttradedt, string GetExContract, int tnNoofCopies, int tnGSTContract, string tcBuysellindicator, int tnEnableclearcorp, int tnentireproduct, int tnproductcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts empty, so the event carries string.Empty for the XML file name when the
                // channel call throws.
                string lcXmlFile = string.Empty;
                try {
                    if (this.TwoTier) {
                        // The in-process signature places out lcXmlFile right after tcOptionname,
                        // in the middle of the inputs.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetExContractprint(_ListContract, tdTrandate, tnInstrateupdate, tcOutput, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcScripfilter, tnPrintbouncedcontract, tcClientfilter, tnOnlyfailures, tnSortorder, tnNewFormat, tnUseStrikeprice, tcOptionname, out lcXmlFile, tblasttradedt, GetExContract, tnNoofCopies, tnGSTContract, tcBuysellindicator, tnEnableclearcorp, tnentireproduct, tnproductcode);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        // The channel overload takes out lcXmlFile first and keeps the other
                        // arguments in their original order.
                        mResult = Channel.GetExContractprint(out lcXmlFile, _ListContract, tdTrandate, tnInstrateupdate, tcOutput, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcScripfilter, tnPrintbouncedcontract, tcClientfilter, tnOnlyfailures, tnSortorder, tnNewFormat, tnUseStrikeprice, tcOptionname, tblasttradedt, GetExContract, tnNoofCopies, tnGSTContract, tcBuysellindicator, tnEnableclearcorp, tnentireproduct, tnproductcode);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetExContractprintCompleted != null)) {
                        // lcXmlFile follows mResult in the results array.
                        this.GetExContractprintCompleted(this, new GetExContractprintCompletedEventArgs(new object[] {
                                    mResult,
                                    lcXmlFile}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Retrieves cash equivalents for a collateral status over a date range given by StartDate
        /// and EndDate, along with the EntireDates flag. It reports a single zip result.
        /// </summary>
        public void GetCashEquivalentsAsync(int tdAngleSelection, string tcCollateralstatus, int EntireDates, System.DateTime StartDate, System.DateTime EndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The five arguments are passed unchanged, in the same order, to the
                        // in-process route and the channel route.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetCashEquivalents(tdAngleSelection, tcCollateralstatus, EntireDates, StartDate, EndDate);
                    }
                    else {
                        MyServiceClient Channel;
                        Channel = ServiceFactory.CreateMyReportsClient();
                        mResult = Channel.GetCashEquivalents(tdAngleSelection, tcCollateralstatus, EntireDates, StartDate, EndDate);
                    }

                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetCashEquivalentsCompleted != null)) {
                        // The zip result is the only entry in the results array, next to the
                        // captured error and userState.
                        this.GetCashEquivalentsCompleted(this, new GetCashEquivalentsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
    }
}
