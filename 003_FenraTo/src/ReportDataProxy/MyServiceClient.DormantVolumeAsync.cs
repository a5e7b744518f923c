/*
 * Starts report requests on a background task and hands their outcome back to the WPF UI thread
 * through one Completed event per operation. Every method has the same shape: inside
 * Task.Factory.StartNew it either builds SolvoRa.Report.ReportService.MyService with
 * CurrentUserObj and calls it in the same process when TwoTier is set, or gets a client from
 * ServiceFactory.CreateMyReportsClient and makes the call through it. Any exception from either
 * path is caught and kept. Application.Current.Dispatcher.BeginInvoke then posts a callback that
 * builds the matching EventArgs from a results array, the exception, a cancelled flag of false and
 * the caller's userState. Each method returns void at once, so callers get results only by
 * subscribing to the Completed event.
 */
namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        

        /// <summary>
        /// Returns before any work is done; the outcome arrives only through
        /// UnPledgeInstructionCompleted on the UI thread, and userState is passed back to the
        /// handler unchanged.
        /// </summary>
        public void UnPledgeInstructionAsync(int tnEntireserial, int tnStartserialno, int tnEndserialno, System.DateTime tdExecutiondate, object userState = null) {
            // The delegate reads TwoTier and CurrentUserObj when the task runs, not when this
            // method is called, so changing them in between affects a request already started.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null on success; it is the only way a failure reaches the subscriber,
                // because nothing is rethrown out of the task.
                System.Exception _Exception = null;
                // Assigned only after the call returns, so when the call throws this stays null
                // and the handler sees a null result paired with a non-null error.
                Model.clsZipFile mResult = null;
                MyServiceClient client;
                try {
                    // True selects an in-process call on a new service object built with
                    // CurrentUserObj; false sends the same request through a client from
                    // ServiceFactory.
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).UnPledgeInstruction(tnEntireserial, tnStartserialno, tnEndserialno, tdExecutiondate);
                    }
                    else {
                        // A new client is made for each request; the local variable is assigned
                        // only on this branch.
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.UnPledgeInstruction(tnEntireserial, tnStartserialno, tnEndserialno, tdExecutiondate);
                    }
                }
                catch (System.Exception ex) {
                    // Catching every exception keeps the task from ending in a fault and lets the
                    // dispatcher callback below run whether or not the call succeeded.
                    _Exception = ex;
                }
                // BeginInvoke queues the callback on the UI dispatcher without waiting for it, so
                // the task ends right after posting and handlers run on the UI thread, where they
                // may touch UI objects.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event is raised only when a handler is attached; with none, the result
                    // and any error are dropped.
                    if ((this.UnPledgeInstructionCompleted != null)) {
                        // The results array holds one element, the zip file; false marks the
                        // operation as not cancelled, since these methods offer no way to cancel.
                        this.UnPledgeInstructionCompleted(this, new UnPledgeInstructionCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same pattern as UnPledgeInstructionAsync; the eight request values are passed unchanged
        /// and in the same order to both the in-process service and the remote client.
        /// </summary>
        public void getUnPledgeeInstructionDosFileAsync(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getUnPledgeeInstructionDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                    else {
                        // A fresh client per call, as in every method here.
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getUnPledgeeInstructionDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // Posted whether or not the call threw, so a subscribed handler runs once per call
                // in either case.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getUnPledgeeInstructionDosFileCompleted != null)) {
                        this.getUnPledgeeInstructionDosFileCompleted(this, new getUnPledgeeInstructionDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Takes one Model.PoolDetailsparam object and passes the same reference to whichever path
        /// TwoTier selects; nothing in it is checked here.
        /// </summary>
        public void getPoolDetailsRptAsync(Model.PoolDetailsparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getPoolDetailsRpt(param);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        // A failure on this remote call is caught below and reported like an
                        // in-process failure; subscribers cannot tell the two paths apart.
                        mResult = client.getPoolDetailsRpt(param);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The null check runs on the UI thread when the callback runs, so a handler
                    // attached after the request started still receives the result.
                    if ((this.getPoolDetailsRptCompleted != null)) {
                        this.getPoolDetailsRptCompleted(this, new getPoolDetailsRptCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Nine request values go straight through: TransactionDate and NoOfDays arrive as strings
        /// and RunDate and RunTime as flags, with no parsing or validation before the call.
        /// </summary>
        public void getDormantDosFileAsync(string TransactionDate, string NoOfDays, string FileName, string cOutputFileName, bool RunDate, bool RunTime, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDormantDosFile(TransactionDate, NoOfDays, FileName, cOutputFileName, RunDate, RunTime, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getDormantDosFile(TransactionDate, NoOfDays, FileName, cOutputFileName, RunDate, RunTime, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The callback captures mResult and _Exception only after the try block has
                // finished, so it sees their final values.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDormantDosFileCompleted != null)) {
                        this.getDormantDosFileCompleted(this, new getDormantDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Unlike the single-result methods, this one delivers two values: the zip file and a
        /// string that the service fills in.
        /// </summary>
        public void getDormantaccountdetailsAsync(System.DateTime ldTranDate, int tnTotaldays, int tnIncludepreviousyear, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts as string.Empty, so the event carries an empty string rather than null
                // when neither call sets it.
                string tcDormantAccfile = string.Empty;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The in-process service takes the string by ref while the remote client
                        // declares it out; both write into the same local, so the code after the
                        // try block works the same whichever path ran.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDormantaccountdetails(ldTranDate, tnTotaldays, tnIncludepreviousyear, OptionType, ref tcDormantAccfile);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getDormantaccountdetails(ldTranDate, tnTotaldays, tnIncludepreviousyear, OptionType, out tcDormantAccfile);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDormantaccountdetailsCompleted != null)) {
                        // Order is fixed: index 0 is the zip file and index 1 is the string, and
                        // the EventArgs receive the array in that order.
                        this.getDormantaccountdetailsCompleted(this, new getDormantaccountdetailsCompletedEventArgs(new object[] {
                                    mResult,
                                    tcDormantAccfile}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Ten filter values, including a date range and exchange and book type selections, pass
        /// straight through; no range or null check is made before the call.
        /// </summary>
        public void getBillsummaryInformationAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getBillsummaryInformation(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getBillsummaryInformation(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getBillsummaryInformationCompleted != null)) {
                        // One-element array holding the zip file, as in the other single-result
                        // methods.
                        this.getBillsummaryInformationCompleted(this, new getBillsummaryInformationCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Mail variant of getBillsummaryInformationAsync with the same arguments, but the result
        /// is a string rather than a Model.clsZipFile.
        /// </summary>
        public void getBillsummaryInformationMailAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Typed string here, so the handler gets a string at index 0 instead of a zip
                // file.
                string mResult = null;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        // The in-process call takes one extra trailing argument, fixed at 1 here;
                        // the remote client method has no such parameter, so the two paths are not
                        // called with identical arguments.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getBillsummaryInformationMail(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType, 1);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getBillsummaryInformationMail(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getBillsummaryInformationMailCompleted != null)) {
                        // Raised the same way whichever branch ran.
                        this.getBillsummaryInformationMailCompleted(this, new getBillsummaryInformationMailCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Sends a Model.NotionalPrfLossFilterCriteria object and reports back a string result
        /// instead of a zip file.
        /// </summary>
        public void GetShareIOReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetShareIOReportName(objNotionalProfitLoss);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetShareIOReportName(objNotionalProfitLoss);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetShareIOReportNameCompleted != null)) {
                        this.GetShareIOReportNameCompleted(this, new GetShareIOReportNameCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same input and string result as GetShareIOReportNameAsync, but calls
        /// ExportShareIOReportName on either path and raises its own event.
        /// </summary>
        public void ExportShareIOReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).ExportShareIOReportName(objNotionalProfitLoss);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.ExportShareIOReportName(objNotionalProfitLoss);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.ExportShareIOReportNameCompleted != null)) {
                        this.ExportShareIOReportNameCompleted(this, new ExportShareIOReportNameCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Delivers the zip file plus a string; the remote client declares that out parameter
        /// first, before the request values, while the in-process method takes it last, by ref.
        /// </summary>
        public void getRptStockValuationAsync(int tnAngleselection, System.DateTime tdHoldingupto, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // string.Empty is what the event reports if neither call sets it.
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getRptStockValuation(tnAngleselection, tdHoldingupto, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput, ref p_OutputType);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        // Because the out argument leads here but trails in the in-process call,
                        // adding or moving a parameter means editing the two calls differently.
                        mResult = client.getRptStockValuation(out p_OutputType, tnAngleselection, tdHoldingupto, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getRptStockValuationCompleted != null)) {
                        // p_OutputType goes at index 1, after the zip file.
                        this.getRptStockValuationCompleted(this, new getRptStockValuationCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same two-value shape as getRptStockValuationAsync, with thirteen request values
        /// forwarded in order.
        /// </summary>
        public void DosBusinessVolumeAsync(int tnEntireexchange, int tnEntireProduct, string tcProductCode, string tcProdDesc, string tcExchangecode, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).DosBusinessVolume(tnEntireexchange, tnEntireProduct, tcProductCode, tcProdDesc, tcExchangecode, tnEntrireDate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput, ref p_OutputType);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        // As above, the out string comes first on the remote call and last, by
                        // ref, on the in-process call.
                        mResult = client.DosBusinessVolume(out p_OutputType, tnEntireexchange, tnEntireProduct, tcProductCode, tcProdDesc, tcExchangecode, tnEntrireDate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.DosBusinessVolumeCompleted != null)) {
                        this.DosBusinessVolumeCompleted(this, new DosBusinessVolumeCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same two-value shape; the parameter OptionTyp is forwarded as the fifth request value on
        /// both paths.
        /// </summary>
        public void getDosInitialmarginAsync(Model.InitialMarginParam tcInitialMarginParam, string tcfilename, int tncopies, int tnFileType, string OptionTyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDosInitialmargin(tcInitialMarginParam, tcfilename, tncopies, tnFileType, OptionTyp, ref p_OutputType);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        // The remote call again puts the out string before the request values.
                        mResult = client.getDosInitialmargin(out p_OutputType, tcInitialMarginParam, tcfilename, tncopies, tnFileType, OptionTyp);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDosInitialmarginCompleted != null)) {
                        this.getDosInitialmarginCompleted(this, new getDosInitialmarginCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Single-result method that takes the same InitialMarginParam type as
        /// getDosInitialmarginAsync plus a location string and a date, with no string coming back.
        /// </summary>
        public void GetMarginStatDatFilesAsync(Model.InitialMarginParam tcInitialMarginParam, string tcFileLocation, System.DateTime trasdt, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetMarginStatDatFiles(tcInitialMarginParam, tcFileLocation, trasdt);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetMarginStatDatFiles(tcInitialMarginParam, tcFileLocation, trasdt);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The handler gets only the zip file, or null with an error.
                    if ((this.GetMarginStatDatFilesCompleted != null)) {
                        this.GetMarginStatDatFilesCompleted(this, new GetMarginStatDatFilesCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Two-value method: eight request values are forwarded, and the string written by the
        /// service is reported at index 1.
        /// </summary>
        public void getDosInternetTradingvolumeAsync(int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnFileType, int tncopies, string tcfilename, int tnStrikepriceplusprem, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDosInternetTradingvolume(tnEntiredates, tdStartdate, tdEnddate, tcExchangefilter, tnFileType, tncopies, tcfilename, tnStrikepriceplusprem, ref p_OutputType);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getDosInternetTradingvolume(out p_OutputType, tnEntiredates, tdStartdate, tdEnddate, tcExchangefilter, tnFileType, tncopies, tcfilename, tnStrikepriceplusprem);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDosInternetTradingvolumeCompleted != null)) {
                        this.getDosInternetTradingvolumeCompleted(this, new getDosInternetTradingvolumeCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Twenty-three request values are forwarded in the same order to both paths; many are ints
        /// or strings next to each other, so reordering one without updating both calls would swap
        /// values silently rather than fail to compile.
        /// </summary>
        public void getCashBankSummarySCAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcOption, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntireexchange, string TelnoFen, string tcCashbankName, int tnEntFirm, string Firmname, string p_XmlFileName, int tnCopies, string tcproductDisp, int tncopgReportoutpu, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Reported as string.Empty when neither call sets it.
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getCashBankSummarySC(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcOption, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntireexchange, TelnoFen, tcCashbankName, tnEntFirm, Firmname, p_XmlFileName, tnCopies, tcproductDisp, tncopgReportoutpu, PreFinancialYear, ref p_OutputType);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getCashBankSummarySC(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcOption, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntireexchange, TelnoFen, tcCashbankName, tnEntFirm, Firmname, p_XmlFileName, tnCopies, tcproductDisp, tncopgReportoutpu, PreFinancialYear);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getCashBankSummarySCCompleted != null)) {
                        // Two-element array: zip file first, then p_OutputType.
                        this.getCashBankSummarySCCompleted(this, new getCashBankSummarySCCompletedEventArgs(new object[] {
                                    mResult,
                                    p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Single-result method with four request values: a date flag, a date range and an exchange
        /// filter.
        /// </summary>
        public void GetMonthlyTradingVolumeAsync(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string tcExchangefilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetMonthlyTradingVolume(lnEntiredate, ldStartdate, ldEnddate, tcExchangefilter);
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetMonthlyTradingVolume(lnEntiredate, ldStartdate, ldEnddate, tcExchangefilter);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Raised only when a handler is attached.
                    if ((this.GetMonthlyTradingVolumeCompleted != null)) {
                        this.GetMonthlyTradingVolumeCompleted(this, new GetMonthlyTradingVolumeCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// paramuserState is a request value sent to the remote service; it is distinct from
        /// userState, which never leaves the client and is only echoed back in
        /// GetMonthVolDosFileCompletedEventArgs.
        /// </summary>
        public void GetMonthVolDosFileAsync(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string tcExchangeFilter, string RunDateTime, int tnNoofCopies, string Telnofen, string FileName, string paramuserState, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient client;
                try {
                    if (this.TwoTier) {
                    }
                    else {
                        client = ServiceFactory.CreateMyReportsClient();
                        // paramuserState is passed as the last argument of the remote call.
                        mResult = client.GetMonthVolDosFile(lnEntiredate, ldStartdate, ldEnddate, tcExchangeFilter, RunDateTime, tnNoofCopies, Telnofen, FileName, paramuserState);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetMonthVolDosFileCompleted != null)) {
                        // One-element array with the zip file.
                        this.GetMonthVolDosFileCompleted(this, new GetMonthVolDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
    }
}
