/*
 * Event-based asynchronous wrappers on MyServiceClient for a group of report and file-export
 * operations. Each method starts a task that calls the matching synchronous operation, either in
 * this process through SolvoRa.Report.ReportService.MyService built with CurrentUserObj when
 * TwoTier is set, or through the client returned by ServiceFactory.CreateMyReportsClient
 * otherwise. Any exception is caught and kept rather than thrown. The results and the exception
 * are then posted to the WPF application dispatcher, which raises the matching Completed event on
 * this instance with an object array in a fixed order, plus the caller's userState. Out parameters
 * can sit at different positions on the two paths, so each call site must follow its own target's
 * signature.
 */
namespace FenraTo.ReportDataProxy {
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// Same background and dispatcher pattern as GroupAuditWinReportAsync, for the user-login
        /// report. On failure the handler gets a null file and an empty output type.
        /// </summary>
        public void WinRepUserLoginAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            // StartNew queues the whole body as a task, so the method returns to the caller at
            // once; the outcome reaches the caller only through WinRepUserLoginCompleted, never as
            // a return value or a thrown exception.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // Declared outside the try so the dispatcher lambda below can read it. It stays
                // null if the call throws, because the assignment never completes.
                Model.clsZipFile mResult = null;
                // Starts as an empty string rather than null, so on failure index 1 of the results
                // holds an empty string.
                string p_OutputType = string.Empty;

                // Holds the caught exception, or stays null on success. It is passed into the
                // event args so a handler can tell a failed run from a successful one.
                System.Exception _Exception = null;

                try
                {
                    // TwoTier picks the path. True runs the report code in this process under
                    // CurrentUserObj, and false goes through a remote client. Both paths fill the
                    // same locals, so handlers need not know which one ran.
                    if (TwoTier)
                    {
                        // A new service object is built on each call and carries CurrentUserObj as
                        // it stands when the task runs, not when the wrapper was called.
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        mResult = ss.WinRepUserLogin(ChkDate, DtFrom, DtTo, out p_OutputType);
                    }
                    else
                    {
                        // The remote call goes through the client returned by the factory, not
                        // through this instance; this instance only raises the completion event.
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // Remote signature: the out argument comes first. In-process: it comes
                        // last.
                        mResult = ss.WinRepUserLogin(out p_OutputType, ChkDate, DtFrom, DtTo);
                    }
                }
                catch (System.Exception ex) {
                    // Catching every exception keeps the task from ending faulted with nobody
                    // observing it. The error is delivered to the handler instead.
                    _Exception = ex;
                }

                // The event is posted to the application dispatcher so handlers run on the UI
                // thread and can touch controls. BeginInvoke does not wait, so the task ends
                // without waiting for the handler.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The event is read when the dispatcher runs this code, not when the task
                    // started. A handler attached in between still gets the result, and with no
                    // handler the result is dropped.
                    if ((this.WinRepUserLoginCompleted != null)) {
                        // Index 0 is the file and index 1 is the output type. This order must
                        // match WinRepUserLoginCompletedEventArgs.
                        this.WinRepUserLoginCompleted(this, new WinRepUserLoginCompletedEventArgs(new object[] {
                                        mResult,
                                p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Runs billplusfinance for the given date range in the background. The event carries a
        /// single result: the file, or null if the call failed.
        /// </summary>
        public void billplusfinanceAsync(System.DateTime dtStartDate, System.DateTime dtEndDate, object userState = null) {
            // Same task and dispatcher flow as WinRepUserLoginAsync. This operation has no out
            // parameters, so the argument list is identical on both paths.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // The only result. The handler gets it as index 0, or null when the error is set.
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    // Both branches pass the start date first and the end date second. Both are
                    // System.DateTime, so swapping them would still compile and must be checked by
                    // eye.
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        mResult = ss.billplusfinance(dtStartDate, dtEndDate);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // The remote call blocks the task's thread until the service answers;
                        // running it inside StartNew keeps that wait off the UI thread that called
                        // the wrapper.
                        mResult = ss.billplusfinance(dtStartDate, dtEndDate);
                    }
                }
                catch (System.Exception ex) {
                    // On this path mResult keeps its null start value, because the throwing call
                    // never returned a value to assign.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // One-element results array, matching the single file this operation returns.
                    if ((this.billplusfinanceCompleted != null)) {
                        this.billplusfinanceCompleted(this, new billplusfinanceCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Produces the bill financial file. The string parameter named DateTime hides the
        /// System.DateTime type inside this method, which is why other methods here spell the type
        /// out in full. Any DateTime value used here must be written as System.DateTime.
        /// </summary>
        public void getBillFinancialFileAsync(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, int SummaryReport, string FileName, object userState = null) {
            // All seven inputs are passed through as given. The wrapper does no checks, so null or
            // empty strings and zero counts reach the service unchanged.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // The only result: the produced file, or null on failure.
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // In process the string DateTime is the second argument, the same position
                        // as on the remote path below.
                        mResult = ss.getBillFinancialFile(cOutputFileName, DateTime, tnNoOfCopies, Telnofen, tcAction, SummaryReport, FileName);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // This call has no out parameters, so the argument order is the same on
                        // both paths.
                        mResult = ss.getBillFinancialFile(
                                                cOutputFileName,
                                                DateTime,
                                                tnNoOfCopies,
                                                Telnofen,
                                                tcAction,
                                                SummaryReport,
                                                FileName);
                    }
                }
                catch (System.Exception ex) {
                    // Only the exception is kept, and the inputs are not echoed back. A handler
                    // that needs to know which file was requested must carry that in userState,
                    // which is passed through untouched.
                    _Exception = ex;
                }

                // Posted to the UI thread like the other wrappers, so the handler may update bound
                // controls directly.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getBillFinancialFileCompleted != null)) {
                        // The array has one element, so the args class must read nothing past
                        // index 0.
                        this.getBillFinancialFileCompleted(this, new getBillFinancialFileCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Stamp charges report. Besides the file, it returns the report file name through an out
        /// parameter, which is delivered as the second result.
        /// </summary>
        public void StampChargesAsync(int tnEntireExchange, string tcExchange, string tcStateselection, System.DateTime StartDate, System.DateTime EndDate, string OptionName, int tnBondstampcharges, int tnIncludeauction, object userState = null) {
            // All eight inputs pass through unchanged. The int flags tnEntireExchange,
            // tnBondstampcharges and tnIncludeauction are not checked here; their meaning is left
            // to the service.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // Index 0 of the results. It is null on failure, alongside the empty
                // tcRepFileName.
                Model.clsZipFile mResult = null;
                // Stays empty if the call throws, so a handler that reads index 1 without checking
                // the error gets an empty string, not null.
                string tcRepFileName = string.Empty;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // In process, out tcRepFileName is the ninth and last argument, after
                        // tnIncludeauction. On the remote path below it moves to the front.
                        mResult = ss.StampCharges(tnEntireExchange, tcExchange, tcStateselection, StartDate, EndDate, OptionName, tnBondstampcharges, tnIncludeauction, out tcRepFileName);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // Remote proxy: the out file name comes first. The in-process call takes
                        // it last.
                        mResult = ss.StampCharges(out tcRepFileName, tnEntireExchange, tcExchange, tcStateselection, StartDate, EndDate, OptionName, tnBondstampcharges, tnIncludeauction);
                    }
                }
                catch (System.Exception ex) {
                    // Once caught, no code later in the task looks at the error; only the handler
                    // sees it, through the event args.
                    _Exception = ex;
                }

                // Runs after the try block has finished, so the captured mResult and tcRepFileName
                // hold their final values when they are read.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.StampChargesCompleted != null)) {
                        // Index 0 is the file and index 1 is tcRepFileName.
                        this.StampChargesCompleted(this, new StampChargesCompletedEventArgs(new object[] {
                                    mResult,
                            tcRepFileName}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// State stamp charges journal. It has three outputs: the returned file plus two out files.
        /// All three are passed to the handler in a fixed order.
        /// </summary>
        public void statestampchargesjvAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, int tnEntireexchange, string tcExchcode, string tcExchangeoperation, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, System.DateTime tdJournaldate, int tnAngleselection, int tnBondstampcharges, int tnIncludeauction, string OptionName, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion, int tnFinancePosting, object userState = null)
        {
            // Same task and dispatcher flow as the other wrappers. This one has the longest
            // argument list and delivers three files.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // The returned file, index 0. The two out files beside it are separate results,
                // not parts of this one.
                Model.clsZipFile mResult = null;
                // Both out files start as null and stay null on failure. Handlers must check the
                // error before using indexes 1 and 2.
                Model.clsZipFile loOutputfile = null;
                // C# needs a variable to bind each out argument to. This one is also captured by
                // the dispatcher lambda that builds the results.
                Model.clsZipFile loGCSTdet = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // Here the out arguments sit in the middle and at the end of the list, and
                        // the remote proxy keeps the same positions. Inserting a parameter must
                        // keep loOutputfile after tdJournaldate and loGCSTdet last on both paths.
                        mResult = ss.statestampchargesjv(tdStartdate, tdEnddate, tnDatasessionid, tcSeriescode, tcSeriestag, tnEntireexchange, tcExchcode, tcExchangeoperation, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tdJournaldate, out loOutputfile, tnAngleselection, tnBondstampcharges, tnIncludeauction, OptionName, lnEntireZone, lcZone, lnEntireBranch, lcBranch, lnEntireRegion, lcRegion, tnFinancePosting, out loGCSTdet);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // 24 inputs and two outs, 26 arguments in all. Counting positions,
                        // loOutputfile is the 14th argument and loGCSTdet the 26th, the same as in
                        // the in-process call above.
                        mResult = ss.statestampchargesjv(tdStartdate,
                                                        tdEnddate,
                                                        tnDatasessionid,
                                                        tcSeriescode,
                                                        tcSeriestag,
                                                        tnEntireexchange,
                                                        tcExchcode,
                                                        tcExchangeoperation,
                                                        tcNarrationline1,
                                                        tcNarrationline2,
                                                        tcNarrationline3,
                                                        tcNarrationline4,
                                                        tdJournaldate,
                                                        out loOutputfile,
                                                        tnAngleselection,
                                                        tnBondstampcharges,
                                                        tnIncludeauction,
                                                        OptionName,
                                                        lnEntireZone,
                                                        lcZone,
                                                        lnEntireBranch,
                                                        lcBranch,
                                                        lnEntireRegion,
                                                        lcRegion,
                                                        tnFinancePosting,
                                                        out loGCSTdet);
                    }
                }
                catch (System.Exception ex) {
                    // A failure anywhere in the call leaves all three results at their start
                    // values and sets only this variable.
                    _Exception = ex;
                }

                // Everything the handler needs is captured in the closure, so the task's locals
                // stay alive until the dispatcher has run this action.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Three elements are always sent, even when the error is set. Handlers that
                    // index 1 or 2 directly must expect nulls then.
                    if ((this.statestampchargesjvCompleted != null)) {
                        // Index 0 is the returned file, index 1 is loOutputfile and index 2 is
                        // loGCSTdet. This order must match statestampchargesjvCompletedEventArgs.
                        this.statestampchargesjvCompleted(this, new statestampchargesjvCompletedEventArgs(new object[] {
                                    mResult,
                            loOutputfile,
                            loGCSTdet}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Cash segment file. The string parameter named DateTime hides System.DateTime here, so
        /// the date range parameters are written with the full type name.
        /// </summary>
        public void getCashSegmentFileAsync(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, string FileName, System.DateTime StartDate, System.DateTime EndDate, string OptionName, string COState, object userState = null) {
            // Ten inputs pass through in the same order on both paths. The string named DateTime
            // and the two System.DateTime values are separate arguments.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // The only result, at index 0. It stays null when the call throws.
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // The string DateTime goes second and the range goes seventh and eighth.
                        // StartDate and EndDate share a type, so swapping them would compile and
                        // would not be caught.
                        mResult = ss.getCashSegmentFile(cOutputFileName, DateTime, tnNoOfCopies, Telnofen, tcAction, FileName, StartDate, EndDate, OptionName, COState);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // Same ten arguments as the in-process call, with COState last on both
                        // paths.
                        mResult = ss.getCashSegmentFile(cOutputFileName,
                                                    DateTime,
                                                    tnNoOfCopies,
                                                    Telnofen,
                                                    tcAction,
                                                    FileName,
                                                    StartDate,
                                                    EndDate,
                                                    OptionName,
                                                    COState);
                    }
                }
                catch (System.Exception ex) {
                    // The error is delivered through the event only; nothing is logged or rethrown
                    // here.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // One-element array, matching the single file result.
                    if ((this.getCashSegmentFileCompleted != null)) {
                        this.getCashSegmentFileCompleted(this, new getCashSegmentFileCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Excise tax payable report. The Entire flags are passed through as ints next to their
        /// matching filter strings, in the same order on both paths.
        /// </summary>
        public void getExciseTaxPayableAsync(int tnAngleSelection, System.DateTime ldStartDate, System.DateTime ldEndDate, int lnEntireExchange, string lcExchange, string lcMainstring, string lcSubstring, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion, object userState = null) {
            // Thirteen inputs pass through unchanged and in the same order on both paths. There
            // are no out parameters.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // Index 0 of the results. It is null when the call throws.
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // Filters come in pairs, an int Entire flag followed by its string:
                        // exchange, zone, branch and region. lcMainstring and lcSubstring sit
                        // between the exchange pair and the zone pair.
                        mResult = ss.getExciseTaxPayable(tnAngleSelection, ldStartDate, ldEndDate, lnEntireExchange, lcExchange, lcMainstring, lcSubstring, lnEntireZone, lcZone, lnEntireBranch, lcBranch, lnEntireRegion, lcRegion);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // Same thirteen arguments as above. Adding a filter means changing the
                        // public signature and both calls together, or the two paths stop
                        // matching.
                        mResult = ss.getExciseTaxPayable(tnAngleSelection,
                                                                    ldStartDate,
                                                                    ldEndDate,
                                                                    lnEntireExchange,
                                                                    lcExchange,
                                                                    lcMainstring,
                                                                    lcSubstring,
                                                                    lnEntireZone,
                                                                    lcZone,
                                                                    lnEntireBranch,
                                                                    lcBranch,
                                                                    lnEntireRegion,
                                                                    lcRegion);
                    }
                }
                catch (System.Exception ex) {
                    // The parameters are captured by the lambda when the wrapper is called and
                    // nothing writes to them later, so they cannot change before the task reads
                    // them.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Single-file result, index 0 only.
                    if ((this.getExciseTaxPayableCompleted != null)) {
                        this.getExciseTaxPayableCompleted(this, new getExciseTaxPayableCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Excise file export. The string DateTime parameter hides the type, as in
        /// getBillFinancialFileAsync.
        /// </summary>
        public void getExciseFileAsync(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, string FileName, System.DateTime StartDate, System.DateTime EndDate, object userState = null) {
            // Eight inputs pass through unchanged and in the same order on both paths.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // The only result; null on failure.
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // The argument order is the same as in getBillFinancialFileAsync up to
                        // tcAction, followed by FileName and the date range.
                        mResult = ss.getExciseFile(cOutputFileName, DateTime, tnNoOfCopies, Telnofen, tcAction, FileName, StartDate, EndDate);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // The remote call takes the same eight arguments in the same order, since
                        // there is no out parameter to move.
                        mResult = ss.getExciseFile(cOutputFileName,
                                                            DateTime,
                                                            tnNoOfCopies,
                                                            Telnofen,
                                                            tcAction,
                                                            FileName,
                                                            StartDate,
                                                            EndDate);
                    }
                }
                catch (System.Exception ex) {
                    // Caught here so the dispatcher step below still runs and the handler always
                    // hears back, with either a file or an error.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // One-element array, read as index 0 by the args class.
                    if ((this.getExciseFileCompleted != null)) {
                        this.getExciseFileCompleted(this, new getExciseFileCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// GST tax payable. It returns a file plus three XML strings through out parameters. Their
        /// defaults differ: lcClientDtlXML starts as null, while the other two start as empty
        /// strings. On failure the handler sees null at index 1 and empty strings at indexes 2 and
        /// 3.
        /// </summary>
        public void getGSTTaxPayableAsync(int tnAngleSelection, System.DateTime ldStartDate, System.DateTime ldEndDate, int lnEntireExchange, string lcExchange, string lcMainstring, string lcSubstring, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion, int tnFinancePosting, string CsvFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // Index 0 of the results. It is null on failure.
                Model.clsZipFile mResult = null;
                // Captured by both lambdas. The dispatcher lambda reads it only after the try
                // block has finished, so it never sees a value from a call still in progress.
                string lcClientDtlXML = null;
                // Index 2 of the results.
                string lcJvIncomeXML = string.Empty;
                // Index 3 of the results.
                string lcB2cXml = string.Empty;
                
                // Set only by the catch below, and passed along with the four results.
                System.Exception _Exception = null;
                try
                {
                    // Both branches fill the same four locals, so the results array below does not
                    // depend on which path ran.
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss=new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // In-process order: fifteen inputs, tnAngleSelection through CsvFileName,
                        // then lcClientDtlXML, lcJvIncomeXML and lcB2cXml as the 16th to 18th
                        // arguments.
                        mResult = ss.getGSTTaxPayable(tnAngleSelection, ldStartDate, ldEndDate, lnEntireExchange, lcExchange, lcMainstring, lcSubstring, lnEntireZone, lcZone, lnEntireBranch, lcBranch, lnEntireRegion, lcRegion, tnFinancePosting, CsvFileName, out lcClientDtlXML, out lcJvIncomeXML, out lcB2cXml);
                    }
                    else
                    {
                        MyServiceClient ss=ServiceFactory.CreateMyReportsClient();
                        // Remote proxy order: lcClientDtlXML comes first, before every input, and
                        // lcJvIncomeXML and lcB2cXml come last. In-process, all three come after
                        // CsvFileName. The result array below uses its own fixed order,
                        // independent of both.
                        mResult = ss.getGSTTaxPayable(out lcClientDtlXML, 
                                                    tnAngleSelection,
                                                    ldStartDate,
                                                    ldEndDate,
                                                    lnEntireExchange,
                                                    lcExchange,
                                                    lcMainstring,
                                                    lcSubstring,
                                                    lnEntireZone,
                                                    lcZone,
                                                    lnEntireBranch,
                                                    lcBranch,
                                                    lnEntireRegion,
                                                    lcRegion,
                                                    tnFinancePosting,
                                                    CsvFileName,
                                                    out lcJvIncomeXML, out lcB2cXml);
                    }

                }
                catch (System.Exception ex) {
                    // If the remote call throws, the out locals are not written on that path, so
                    // the handler sees the start values described in the summary.
                    _Exception = ex;
                }

                // The results are posted to the UI thread together, so a handler sees all four
                // from the same run.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getGSTTaxPayableCompleted != null)) {
                        // Index 0 is the file, then client detail XML, then JV income XML, then
                        // B2C XML.
                        this.getGSTTaxPayableCompleted(this, new getGSTTaxPayableCompletedEventArgs(new object[] {
                                        mResult,
                                    lcClientDtlXML,
                                    lcJvIncomeXML,
                                    lcB2cXml}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// GST tax export, which takes the three XML file names. The output file name comes back
        /// through an out parameter and starts as null, so it is null on failure.
        /// </summary>
        public void getGSTTaxExportAsync(int tnAngleSelection, string tcXMLFileName, string tcJvXmlfile, string tcB2cxmlfile, object userState = null) {
            // Four inputs and one out file name. The out argument's position differs between the
            // two paths.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // Index 0 of the results.
                Model.clsZipFile mResult = null;
                // Index 1 of the results. It stays null on failure.
                string lcOutFileName = null;
                
                // Null on success, and the caught exception otherwise.
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss=new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // In-process, the out parameter is the third argument. The remote proxy
                        // takes it first.
                        mResult = ss.getGSTTaxExport(tnAngleSelection, tcXMLFileName, out lcOutFileName, tcJvXmlfile, tcB2cxmlfile);
                    }
                    else
                    {
                        // The remote call goes through the factory client; this instance only
                        // raises getGSTTaxExportCompleted.
                        MyServiceClient ss=ServiceFactory.CreateMyReportsClient();
                        // Remote order: out lcOutFileName first, then the four inputs. Passing out
                        // at a position that is not an out parameter would not compile, so the
                        // compiler catches a mix-up between the two signatures.
                        mResult = ss.getGSTTaxExport(out lcOutFileName, tnAngleSelection,
                                                    tcXMLFileName,
                                                    tcJvXmlfile,
                                                    tcB2cxmlfile

                            );
                    }

                }
                catch (System.Exception ex) {
                    // The handler gets this error together with a null file and a null
                    // lcOutFileName.
                    _Exception = ex;
                }

                // Raised on the UI thread like the other wrappers; the task does not wait for the
                // handler.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getGSTTaxExportCompleted != null)) {
                        // Index 0 is the file and index 1 is lcOutFileName.
                        this.getGSTTaxExportCompleted(this, new getGSTTaxExportCompletedEventArgs(new object[] {
                                        mResult,
                                    lcOutFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Percentage of exchange turnover for the date range. It has a single file result.
        /// </summary>
        public void getPercOfExchTurnAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, object userState = null) {
            // Three inputs pass through unchanged on both paths, and there is a single file
            // result.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // The only result; it stays null if the call throws.
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // Dates first, then OptionName, matching the remote order below.
                        mResult = ss.getPercOfExchTurn(ldStartDate, ldEndDate, OptionName);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // The same three arguments as the in-process call; ldStartDate and
                        // ldEndDate share a type, so their order must be checked by eye.
                        mResult = ss.getPercOfExchTurn(ldStartDate,
                                                                   ldEndDate,
                                                                   OptionName);
                    }
                }
                catch (System.Exception ex) {
                    // The error reaches the handler only through getPercOfExchTurnCompleted.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // The results array has one element.
                    if ((this.getPercOfExchTurnCompleted != null)) {
                        this.getPercOfExchTurnCompleted(this, new getPercOfExchTurnCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// DOS-format version of the exchange turnover percentage report. The arguments are passed
        /// in the same order on both paths.
        /// </summary>
        public void getDOSPercOfExchAsync(string tcOutputFileName, int noOfCopies, string tcAction, string lcFileName, System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, object userState = null) {
            // Seven inputs pass through in the same order on both paths, with no out parameters.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // The only result; null on failure.
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // Output file name, copy count, action and file name come first, then the
                        // date range and OptionName.
                        mResult = ss.getDOSPercOfExch(tcOutputFileName, noOfCopies, tcAction, lcFileName, ldStartDate, ldEndDate, OptionName);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // Same seven arguments as the in-process call, in the same positions.
                        mResult = ss.getDOSPercOfExch(tcOutputFileName,
                                                               noOfCopies,
                                                               tcAction,
                                                               lcFileName,
                                                               ldStartDate,
                                                               ldEndDate,
                                                               OptionName);
                    }
                }
                catch (System.Exception ex) {
                    // Caught so the completion event is still raised with the error.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // One-element array, index 0 only.
                    if ((this.getDOSPercOfExchCompleted != null)) {
                        this.getDOSPercOfExchCompleted(this, new getDOSPercOfExchCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// DOS-format lien fund file. The int flags lnEntireDate, MissingPAN and tnAcrosssegment
        /// are passed through unchanged. The date range is used together with lnEntireDate as the
        /// service decides.
        /// </summary>
        public void getDOSLienFundAsync(string tcOutputFileName, int noOfCopies, string tcAction, string FileName, int lnEntireDate, System.DateTime ldStartDate, System.DateTime ldEndDate, string tcOrderBy, string OptionName, int MissingPAN, int tnAcrosssegment, object userState = null) {
            // Eleven inputs pass through unchanged on both paths, and there is a single file
            // result.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // The only result; null on failure.
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // lnEntireDate sits just before the date range, and tcOrderBy and
                        // OptionName follow it. MissingPAN and tnAcrosssegment come last.
                        mResult = ss.getDOSLienFund(tcOutputFileName, noOfCopies, tcAction, FileName, lnEntireDate, ldStartDate, ldEndDate, tcOrderBy, OptionName, MissingPAN, tnAcrosssegment);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // Same eleven arguments as the in-process call, in the same order.
                        mResult = ss.getDOSLienFund(tcOutputFileName,
                                                              noOfCopies,
                                                              tcAction,
                                                              FileName,
                                                              lnEntireDate,
                                                              ldStartDate,
                                                              ldEndDate,
                                                              tcOrderBy,
                                                              OptionName,
                                                              MissingPAN,
                                                              tnAcrosssegment);
                    }
                }
                catch (System.Exception ex) {
                    // Kept for the handler; nothing else in the task reacts to it.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // One-element array matching the single file result.
                    if ((this.getDOSLienFundCompleted != null)) {
                        this.getDOSLienFundCompleted(this, new getDOSLienFundCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Lien fund report with the same filters as getDOSLienFundAsync but without the output
        /// file arguments.
        /// </summary>
        public void getLienFundTrAsync(int lnEntireDate, System.DateTime ldStartDate, System.DateTime ldEndDate, string tcOrderBy, string OptionName, int MissingPAN, int tnAcrosssegment, object userState = null) {
            // Seven inputs, the same ones getDOSLienFundAsync takes after its output-file
            // arguments, passed in the same order on both paths.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // The only result; null on failure.
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // The argument order matches the tail of the getDOSLienFund call, from
                        // lnEntireDate to tnAcrosssegment.
                        mResult = ss.getLienFundTr(lnEntireDate, ldStartDate, ldEndDate, tcOrderBy, OptionName, MissingPAN, tnAcrosssegment);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // Same seven arguments as the in-process call.
                        mResult = ss.getLienFundTr(lnEntireDate,
                                                           ldStartDate,
                                                           ldEndDate,
                                                           tcOrderBy,
                                                           OptionName,
                                                           MissingPAN,
                                                           tnAcrosssegment);
                    }
                }
                catch (System.Exception ex) {
                    // The error reaches the handler through getLienFundTrCompleted.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // One-element results array.
                    if ((this.getLienFundTrCompleted != null)) {
                        this.getLienFundTrCompleted(this, new getLienFundTrCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Bank DOS file. It has a single file result and the same argument order on both paths.
        /// </summary>
        public void getBankDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string lcSubString, object userState = null) {
            // Five inputs pass through in the same order on both paths, with no out parameters and
            // no dates.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // The only result; null on failure.
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // tcCompnayName is the third argument on both paths; it is passed through
                        // as given.
                        mResult = ss.getBankDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, lcSubString);
                    }
                    else
                    {
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // Same five arguments as the in-process call.
                        mResult = ss.getBankDosFile(tcOutputFileName,
                                                                tnNoOfCopies,
                                                                tcCompnayName,
                                                                tcAction,
                                                                lcSubString);
                    }
                }
                catch (System.Exception ex) {
                    // Caught so the handler is still called with the error.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // One-element array, index 0 only.
                    if ((this.getBankDosFileCompleted != null)) {
                        this.getBankDosFileCompleted(this, new getBankDosFileCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Beneficiary holding report filtered by exchange, branch, region and zone, each with its
        /// own Entire flag.
        /// </summary>
        public void getBeneficiaryholdingAsync(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, object userState = null)
        {
            // Eleven inputs go to the remote call. The in-process call gets one more argument,
            // described below.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // The only result; null on failure.
                Model.clsZipFile mResult = null;

                System.Exception _Exception = null;

                try
                {
                    if (TwoTier)
                    {
                        SolvoRa.Report.ReportService.MyService ss = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                        // The in-process method takes one more trailing string argument than the
                        // remote operation. It is passed as a literal here, so callers of this
                        // wrapper cannot set it.
                        mResult = ss.getBeneficiaryholding(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate,"");
                    }
                    else
                    {
                        // The remote client is used only when TwoTier is false.
                        MyServiceClient ss = ServiceFactory.CreateMyReportsClient();
                        // Eleven arguments, the same order as the first eleven of the in-process
                        // call. tdTransactiondate and tdMarketdate are both System.DateTime, so
                        // their positions must be checked by eye.
                        mResult = ss.getBeneficiaryholding(tnEntireexchange,
                                                                tcExchange,
                                                                tdTransactiondate,
                                                                tcBeneficiaryfilter,
                                                                tnEntirebranch,
                                                                tcBranchfilter,
                                                                tnEntireregion,
                                                                tcRegionfilter,
                                                                tnEntirezone,
                                                                tcZonefilter,
                                                                tdMarketdate);
                    }
                }
                catch (System.Exception ex) {
                    // The error is passed to the handler, and mResult stays null.
                    _Exception = ex;
                }

                // Raised on the UI thread like the other wrappers; the task does not wait for the
                // handler.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // One-element array matching the single file result.
                    if ((this.getBeneficiaryholdingCompleted != null)) {
                        this.getBeneficiaryholdingCompleted(this, new getBeneficiaryholdingCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        
    }
}
