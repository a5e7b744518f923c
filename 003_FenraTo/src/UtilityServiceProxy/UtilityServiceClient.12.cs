namespace FenraTo.UtilityServiceProxy {
    using System.ServiceModel;
    using System;
    
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<FenraTo.UtilityServiceProxy.UtilityService>, FenraTo.UtilityServiceProxy.UtilityService {
        
        /// <summary>
        /// Every Async method here follows the same shape. The work runs on a thread-pool task, any
        /// exception is captured instead of thrown, and the result is raised as a Completed event
        /// on the WPF dispatcher. The returned Task therefore finishes as soon as the event is
        /// posted, before any handler runs, and it never faults because of a service or
        /// business-layer error.
        /// </summary>
        public System.Threading.Tasks.Task getSettleAsync(object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier calls the business layer in-process with the current user object.
                    // Otherwise the call goes through a service client, so both branches must
                    // return the same result shape for the event args to stay valid.
                    if (this.TwoTier) {
                        mResult = new BLL.BLLContractFileGen(this.CurrentUserObj).getSettle();
                    }
                    else {
                        // A fresh client comes from the factory on each call rather than reusing
                        // this instance, so calls running at the same time do not share one
                        // channel.
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.getSettle();
                    }
                }
                catch (System.Exception ex) {
                    // The exception is kept and passed to the event args, so handlers must check
                    // Error before reading the result. On failure mResult stays null.
                    _Exception = ex;
                }
                // BeginInvoke posts the handler to the UI thread without waiting for it. This
                // needs Application.Current to be non-null, so the method can only be used inside
                // a running WPF application.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscriber check runs on the UI thread when the posted delegate
                    // executes, not when the task started. A handler attached after the call began
                    // is still raised.
                    if ((this.getSettleCompleted != null)) {
                        // Cancelled is always false here, because these jobs have no cancellation
                        // path.
                        this.getSettleCompleted(this, new getSettleCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task getBankmasterAsync(object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The two branches fill different fields for the role buttons. The
                        // in-process branch passes RoleButtonArrey by ref, while the remote branch
                        // writes RoleButton as an out value.
                        mResult = new BLL.BLLDeleteBankRecoDet(this.CurrentUserObj).getBankmaster(ref this.RoleButtonArrey);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.getBankmaster(out this.RoleButton);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getBankmasterCompleted != null)) {
                        // The results array order is mResult first, then RoleButton. The event
                        // args read results by index, so changing this order changes what handlers
                        // receive.
                        this.getBankmasterCompleted(this, new getBankmasterCompletedEventArgs(new object[] {
                                    mResult,
                                    this.RoleButton}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// tlCMS and the transaction type, firm and date range pass through unchanged to both
        /// branches. Any range or format check happens in the business layer or the service, not
        /// here.
        /// </summary>
        public System.Threading.Tasks.Task DeleteBankRecoAsync(bool tlCMS, string FirmNumber, string Oowncode, string TransactionType, System.DateTime StartDate, System.DateTime EndDate, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        // The result is a string message rather than a zip file. It is null
                        // whenever the call threw.
                        mResult = new BLL.BLLDeleteBankRecoDet(this.CurrentUserObj).DeleteBankReco(tlCMS, FirmNumber, Oowncode, TransactionType, StartDate, EndDate);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.DeleteBankReco(tlCMS, FirmNumber, Oowncode, TransactionType, StartDate, EndDate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.DeleteBankRecoCompleted != null)) {
                        this.DeleteBankRecoCompleted(this, new DeleteBankRecoCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task ProductwiseledbalAsync(System.DateTime tdstartdate, System.DateTime tdEnddate, string tcClientcode, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The business-layer method name differs from the remote operation name
                        // (Productwiseledbal), but the arguments keep the same order in both
                        // branches.
                        mResult = new BLL.bllProductwiseledgerbalance(this.CurrentUserObj).getprodwiseledgbalance(tdstartdate, tdEnddate, tcClientcode);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.Productwiseledbal(tdstartdate, tdEnddate, tcClientcode);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.ProductwiseledbalCompleted != null)) {
                        this.ProductwiseledbalCompleted(this, new ProductwiseledbalCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task GetcllistAsync(object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllProductwiseledgerbalance(this.CurrentUserObj).getClientlist();
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.Getcllist();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetcllistCompleted != null)) {
                        this.GetcllistCompleted(this, new GetcllistCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task getAgeViolationAsync(int tnAgeAbove, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts empty so the event still carries a non-null string when the call throws
                // before assigning it.
                string tcFileName = string.Empty;
                try {
                    if (this.TwoTier) {
                        // The in-process method takes the age threshold first and the file name by
                        // ref last. The remote operation takes the file name as an out value
                        // first. Keep each order when adding parameters.
                        mResult = new BLL.bllProductwiseledgerbalance(this.CurrentUserObj).getAgeViolation(tnAgeAbove, ref tcFileName);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.getAgeViolation(out tcFileName, tnAgeAbove);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getAgeViolationCompleted != null)) {
                        this.getAgeViolationCompleted(this, new getAgeViolationCompletedEventArgs(new object[] {
                                    mResult,
                                    tcFileName}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task getCCLookupAsync(object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllNSEBooktypetransfer(this.CurrentUserObj).getCCLookup();
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.getCCLookup();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getCCLookupCompleted != null)) {
                        this.getCCLookupCompleted(this, new getCCLookupCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// The clearing code from getCCLookupAsync, the transaction date and the file name pass
        /// through as given. This wrapper does not check the file path.
        /// </summary>
        public System.Threading.Tasks.Task importSegregationalloresponseAsync(string tcCCcode, System.DateTime tdTransactiondate, string tcFilename, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllNSEBooktypetransfer(this.CurrentUserObj).importSegregationalloresponse(tcCCcode, tdTransactiondate, tcFilename);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.importSegregationalloresponse(tcCCcode, tdTransactiondate, tcFilename);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.importSegregationalloresponseCompleted != null)) {
                        this.importSegregationalloresponseCompleted(this, new importSegregationalloresponseCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// This expects the file name produced by getAgeViolationAsync. Nothing here checks that
        /// the two calls were made in that order.
        /// </summary>
        public System.Threading.Tasks.Task getSaveAgeViolationAsync(string tcFileName, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllProductwiseledgerbalance(this.CurrentUserObj).getSaveAgeViolation(tcFileName);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.getSaveAgeViolation(tcFileName);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getSaveAgeViolationCompleted != null)) {
                        this.getSaveAgeViolationCompleted(this, new getSaveAgeViolationCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task GetClientAsync(System.DateTime startDate, System.DateTime endDate, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLContractFileGen(this.CurrentUserObj).GetClient(startDate, endDate);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.GetClient(startDate, endDate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetClientCompleted != null)) {
                        this.GetClientCompleted(this, new GetClientCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// There are twenty-one positional arguments and both branches list them in the same order.
        /// Many int flags are passed as is, and because they are all plain ints or strings, a swap
        /// compiles without error and changes the export silently.
        /// </summary>
        public System.Threading.Tasks.Task getFTDelMastExportAsync(int tnEntireclients, string tcClientcode, int tnIgnoreInternetclients, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFilepath, string tcFilename, System.DateTime tdTodaydate, int tnExportactiveclients, int tnMapclientacrossdealers, string tcExportdatafor, string tcFirmfilter, int tnCntDealermapping, int tnIgnoreprovider, int tnDealerHomapping, string OptionTyp, int tnOnlyFileexport, string tcVersionnumber, int tnOnlymodified, int tncodefilter, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Any new parameter must be added at the same position in the
                        // business-layer method, the service contract and both calls here.
                        mResult = new BLL.bllFTDealerMasterExport(this.CurrentUserObj).getFTDelMastExport(tnEntireclients, tcClientcode, tnIgnoreInternetclients, tnTimeselection, tdStartdate, tdEnddate, tcFilepath, tcFilename, tdTodaydate, tnExportactiveclients, tnMapclientacrossdealers, tcExportdatafor, tcFirmfilter, tnCntDealermapping, tnIgnoreprovider, tnDealerHomapping, OptionTyp, tnOnlyFileexport, tcVersionnumber, tnOnlymodified, tncodefilter);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.getFTDelMastExport(tnEntireclients, tcClientcode, tnIgnoreInternetclients, tnTimeselection, tdStartdate, tdEnddate, tcFilepath, tcFilename, tdTodaydate, tnExportactiveclients, tnMapclientacrossdealers, tcExportdatafor, tcFirmfilter, tnCntDealermapping, tnIgnoreprovider, tnDealerHomapping, OptionTyp, tnOnlyFileexport, tcVersionnumber, tnOnlymodified, tncodefilter);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getFTDelMastExportCompleted != null)) {
                        this.getFTDelMastExportCompleted(this, new getFTDelMastExportCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task getRelFTDelMastExportAsync(System.DateTime tdTransactiondate, string tcFilepath, string tcFilename, string tcFirmfilter, int tnSurvFlag, int tnSurvOnoff, string Optiontyp, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The argument order differs between branches. The business layer takes
                        // file path and file name before the transaction date, while the service
                        // takes the date first.
                        mResult = new BLL.bllRelFTDealMastExp(this.CurrentUserObj).getRelFTDelMastExport(tcFilepath, tcFilename, tdTransactiondate, tcFirmfilter, tnSurvFlag, tnSurvOnoff, Optiontyp);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        // The remote operation takes the transaction date as its first argument,
                        // matching this method's own signature.
                        mResult = client.getRelFTDelMastExport(tdTransactiondate, tcFilepath, tcFilename, tcFirmfilter, tnSurvFlag, tnSurvOnoff, Optiontyp);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getRelFTDelMastExportCompleted != null)) {
                        this.getRelFTDelMastExportCompleted(this, new getRelFTDelMastExportCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task SelectInvestorSegmentAsync(object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllExportToDORLELIO(this.CurrentUserObj).SelectInvestorSegment();
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.SelectInvestorSegment();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.SelectInvestorSegmentCompleted != null)) {
                        this.SelectInvestorSegmentCompleted(this, new SelectInvestorSegmentCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task UpExportToDORLELIOAsync(string InvestorGroup, string Exchange, string Segment, string FromDate, string ToDate, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Both out strings start empty, so the event carries empty strings, not nulls, if
                // the call fails before assigning them.
                string OcResult = string.Empty;
                string OcFilename = string.Empty;
                try {
                    if (this.TwoTier) {
                        // The in-process method takes the two outputs by ref at the end. The
                        // remote operation takes them as out values at the front, so the same data
                        // sits in different positions.
                        mResult = new BLL.bllExportToDORLELIO(this.CurrentUserObj).UpExportToDORLELIO(InvestorGroup, Exchange, Segment, FromDate, ToDate, ref OcResult, ref OcFilename);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        // FromDate and ToDate stay strings all the way through. Their parsing and
                        // format are decided by the business layer or the service.
                        mResult = client.UpExportToDORLELIO(out OcResult, out OcFilename, InvestorGroup, Exchange, Segment, FromDate, ToDate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.UpExportToDORLELIOCompleted != null)) {
                        // The results order is zip result, result text, then file name. The event
                        // args read these by index.
                        this.UpExportToDORLELIOCompleted(this, new UpExportToDORLELIOCompletedEventArgs(new object[] {
                                    mResult,
                                    OcResult,
                                    OcFilename}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task UpExportFinacleAsync(string Exchange, string TranDate, string ExpTranDate, string tcIgnoreOwnClient, string tcIgnoreExpiry, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Three outputs in total: a result text and two file names, all starting empty so
                // a failed call reports empty strings.
                string OcResult = string.Empty;
                string OcFilename1 = string.Empty;
                string OcFilename2 = string.Empty;
                try {
                    if (this.TwoTier) {
                        // Compared with the remote call below, the by-ref outputs come last here.
                        // The service signature puts the three outs first, in the same relative
                        // order.
                        mResult = new BLL.bllExportToDORLELIO(this.CurrentUserObj).UpExportFinacle(Exchange, TranDate, ExpTranDate, tcIgnoreOwnClient, tcIgnoreExpiry, ref OcResult, ref OcFilename1, ref OcFilename2);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.UpExportFinacle(out OcResult, out OcFilename1, out OcFilename2, Exchange, TranDate, ExpTranDate, tcIgnoreOwnClient, tcIgnoreExpiry);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.UpExportFinacleCompleted != null)) {
                        // Four results in fixed order: zip result, OcResult, OcFilename1,
                        // OcFilename2. Swapping the two file names here would reach handlers
                        // without any error.
                        this.UpExportFinacleCompleted(this, new UpExportFinacleCompletedEventArgs(new object[] {
                                    mResult,
                                    OcResult,
                                    OcFilename1,
                                    OcFilename2}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task UpGetFinacleAsync(string Exchange, string TranDate, string ExpTranDate, string tcIgnoreOwnClient, string tcIgnoreExpiry, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string OcResult = string.Empty;
                try {
                    if (this.TwoTier) {
                        // This uses the same inputs as UpExportFinacleAsync but returns only a
                        // result text and no file names.
                        mResult = new BLL.bllExportToDORLELIO(this.CurrentUserObj).UpGetFinacle(Exchange, TranDate, ExpTranDate, tcIgnoreOwnClient, tcIgnoreExpiry, ref OcResult);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.UpGetFinacle(out OcResult, Exchange, TranDate, ExpTranDate, tcIgnoreOwnClient, tcIgnoreExpiry);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.UpGetFinacleCompleted != null)) {
                        this.UpGetFinacleCompleted(this, new UpGetFinacleCompletedEventArgs(new object[] {
                                    mResult,
                                    OcResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task ImportFinacleresponceAsync(string tcDebitfile, string tcCreditfile, string tcRecSeriescode, string tcPayseriescode, string tcExchange, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // The failure output is a zip file object, not a name string, despite its prefix.
                // It stays null when the call fails.
                Model.clsZipFile tcFailurefilename = null;
                try {
                    if (this.TwoTier) {
                        // The debit and credit files and the two series codes are passed in the
                        // order the business layer expects, with the failure file by ref last.
                        mResult = new BLL.bllExportToDORLELIO(this.CurrentUserObj).ImportFinacleresponce(tcDebitfile, tcCreditfile, tcRecSeriescode, tcPayseriescode, tcExchange, ref tcFailurefilename);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        // In the remote call the failure file comes first as an out value, before
                        // the input arguments.
                        mResult = client.ImportFinacleresponce(out tcFailurefilename, tcDebitfile, tcCreditfile, tcRecSeriescode, tcPayseriescode, tcExchange);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.ImportFinacleresponceCompleted != null)) {
                        // The second result is the failure zip. A handler can get a main result
                        // and a failure file from the same call.
                        this.ImportFinacleresponceCompleted(this, new ImportFinacleresponceCompletedEventArgs(new object[] {
                                    mResult,
                                    tcFailurefilename}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task InsertFinacleresimprecordAsync(string tcFilename, bool tlInsert, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        // The business-layer method is named InsertFinrespfilerecord, while the
                        // remote operation is InsertFinacleresimprecord. Both take the file name
                        // and the insert flag in that order.
                        mResult = new BLL.bllExportToDORLELIO(this.CurrentUserObj).InsertFinrespfilerecord(tcFilename, tlInsert);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.InsertFinacleresimprecord(tcFilename, tlInsert);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.InsertFinacleresimprecordCompleted != null)) {
                        this.InsertFinacleresimprecordCompleted(this, new InsertFinacleresimprecordCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        /// <summary>
        /// The borrowed amount is a double and goes to both branches unchanged. This wrapper
        /// applies no rounding or sign check.
        /// </summary>
        public System.Threading.Tasks.Task UpdateBorrowedFundAsync(double tnBorrowFund, System.DateTime tdTranDate, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllExportToDORLELIO(this.CurrentUserObj).UpdateBorrowedFund(tnBorrowFund, tdTranDate);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.UpdateBorrowedFund(tnBorrowFund, tdTranDate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.UpdateBorrowedFundCompleted != null)) {
                        this.UpdateBorrowedFundCompleted(this, new UpdateBorrowedFundCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
        
        public System.Threading.Tasks.Task GetBorrowedFundAsync(System.DateTime tdTranDate, object userState) {
            return System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The in-process and remote calls take only the transaction date, and the
                        // result is a zip file object that is null on failure.
                        mResult = new BLL.bllExportToDORLELIO(this.CurrentUserObj).GetBorrowedFund(tdTranDate);
                    }
                    else {
                        FenraTo.UtilityServiceProxy.UtilityServiceClient client = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.GetBorrowedFund(tdTranDate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetBorrowedFundCompleted != null)) {
                        this.GetBorrowedFundCompleted(this, new GetBorrowedFundCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }), new object[0]);
            });
        }
    }
}
