/*
 * Runs report requests without blocking the caller and hands each result back on the WPF UI thread
 * through a matching completed event. Every ...Async method takes the same path: it queues a task
 * with Task.Factory.StartNew, and inside it either builds the report service in process for
 * CurrentUserObj when TwoTier is set, or gets a client from ServiceFactory. It then calls the
 * matching operation with its arguments passed straight through. Any exception is caught and kept
 * rather than thrown. The zip file result or the error is then posted with Dispatcher.BeginInvoke
 * to the ...Completed event, together with the caller's userState. Beyond reading TwoTier and
 * CurrentUserObj, only getPledgeeMasterAsync touches shared fields, the RoleButton pair it writes.
 */
namespace FenraTo.ReportDataProxy {
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        

        /// <summary>
        /// Returns once the task is queued, so the caller must subscribe to
        /// getNotesDosFileCompleted to see the zip file or the error. userState is never sent to
        /// the service; it comes back unchanged in the event args so the caller can tell
        /// overlapping requests apart.
        /// </summary>
        public void getNotesDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            // The delegate captures the parameters and userState, so each call's values travel
            // with its own task even when several calls overlap on this client.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Only assigned on the remote path; the TwoTier path neither sets nor reads it.
                MyServiceClient lcSVCClient;
                // The completion holder carries the result or the error to the UI thread; it keeps
                // a reference back to this runner so it can reach the client and the caller's
                // userState.
                // Both slots start empty, so a failed call reports a null result and a successful
                // one reports a null error.
                
                try {
                    // TwoTier is read when the task runs, not when the method was called, so a
                    // change in between switches the path this request takes.
                    if (this.TwoTier)
                        {
                            // A new report service object is built for each call from
                            // CurrentUserObj, so it acts for whichever user that property holds
                            // when the task runs.
                            mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getNotesDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                        }
                        else
                        {
                            // The request goes through the client that ServiceFactory returns, not
                            // through this client instance itself.
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            mResult = lcSVCClient.getNotesDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                        }
                } catch (System.Exception e) {
                    // Catching every exception stops a service failure from being lost inside the
                    // task. The error goes to the completed event instead, so callers learn of
                    // failures only by checking the event args' error.
                    _Exception = e;
                }
                // BeginInvoke posts the callback to the application's dispatcher and returns at
                // once, so the handler runs later on the UI thread, where it may touch controls.
                // The task ends without waiting for it.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The handler list is checked on the UI thread when the post runs. A handler
                    // added after the call started still receives the result, and with no handler
                    // attached the result and error are dropped.
                    if ((this.getNotesDosFileCompleted != null)) {
                        // Cancelled is passed as false because this runner offers no way to
                        // cancel. The result goes into a one-element array that the event args are
                        // built from.
                        this.getNotesDosFileCompleted(this, new getNotesDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same flow as getNotesDosFileAsync, using the pledgee DOS file operation. Results arrive
        /// only through getPledgeeDosFileCompleted; the method itself returns nothing.
        /// </summary>
        public void getPledgeeDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient lcSVCClient;
                
                try {
                    // Same choice as the other runners: in process with the current user when
                    // TwoTier is set, otherwise through a fresh remote this.
                    if (this.TwoTier)
                        {
                            // Three of the four arguments are strings, so a reordering here would
                            // compile and send the wrong values to the service without any error.
                            mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getPledgeeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                        }
                        else
                        {
                            // As in the other runners, the remote call uses whatever client
                            // ServiceFactory hands back for this request.
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            mResult = lcSVCClient.getPledgeeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                        }
                } catch (System.Exception e) {
                    _Exception = e;
                }
                // Posted whether the call worked or failed, so each call leads to exactly one post
                // to the dispatcher.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getPledgeeDosFileCompleted != null)) {
                        this.getPledgeeDosFileCompleted(this, new getPledgeeDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// RecordNum may be null and is passed through unchanged. Besides the zip file, this call
        /// yields a record count and a list of role buttons, and all three are reported through
        /// getPledgeeMasterCompleted.
        /// </summary>
        public void getPledgeeMasterAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts at zero, so a failed call reports a count of 0. Both service paths fill
                // it through an out parameter.
                int count = 0;
                MyServiceClient lcSVCClient;
                
                try {
                    if (this.TwoTier)
                        {
                            // The in-process service takes its out parameters last and writes the
                            // role names into the shared RoleButtonArrey field. The remote client
                            // puts its out parameters first, so the two calls are ordered
                            // differently and must be kept in step separately.
                            mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getPledgeeMaster(RecordNum, AllRecords, tcCalledFor, out count,out this.RoleButtonArrey);
                            // Copies the array into a new list, so later writes to RoleButtonArrey
                            // do not show through RoleButton. If the array came back null, the
                            // List constructor throws ArgumentNullException, which is reported
                            // like any service failure.
                            this.RoleButton = new System.Collections.Generic.List<string>(this.RoleButtonArrey);
                        }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            // The remote path writes the list straight into RoleButton and never
                            // touches RoleButtonArrey, which keeps whatever an earlier in-process
                            // call left there.
                            mResult = lcSVCClient.getPledgeeMaster(out count, out this.RoleButton, RecordNum, AllRecords, tcCalledFor);
                        }
                } catch (System.Exception e) {
                    // RoleButton is not reset on failure, so the event reports whatever list the
                    // field held alongside the null result.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getPledgeeMasterCompleted != null)) {
                        // The results array order is zip file, count, role buttons, and the event
                        // args read by that position. RoleButton is read from the shared this
                        // when this runs on the UI thread, not when the call finished, so a later
                        // call that writes it in between changes what this handler sees.
                        this.getPledgeeMasterCompleted(this, new getPledgeeMasterCompletedEventArgs(new object[] {
                                    mResult,count,this.RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same flow as the other DOS file runners, here for the risk profile report, answered
        /// through getRiskProfileDosFileCompleted.
        /// </summary>
        public void getRiskProfileDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient lcSVCClient;
                
                try {
                    // TwoTier keeps the work in this process under the current user; otherwise a
                    // remote this is created for this call.
                    if (this.TwoTier)
                        {
                            mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getRiskProfileDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                        }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            mResult = lcSVCClient.getRiskProfileDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                        }
                }catch (System.Exception e) {
                    // The caught exception is passed on as is, so handlers see the original
                    // exception type from either the in-process service or the remote client.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getRiskProfileDosFileCompleted != null))
                    {
                        this.getRiskProfileDosFileCompleted(this, new getRiskProfileDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Takes a date range plus exchange, book type and client filters, none of which is checked
        /// here. A StartDate after EndDate, or empty filter strings, reach the service exactly as
        /// given.
        /// </summary>
        public void OpeningLetterAsync(System.DateTime StartDate, System.DateTime EndDate, string JobExchange, string JobBookTypeCode, string DelExchange, string DelBookTypeCode, string FutJobExchange, string tcFutjobbooktypecode, string ClientFilter, string ClientNameStartFilter, string ClientNameEndFilter, string tcOptionSelected, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient lcSVCClient;
                
                try {
                    if (this.TwoTier)
                        {
                            // Most of these arguments are strings, so keeping this call and the
                            // remote one in the same positional order is what makes each filter
                            // reach the right parameter.
                            mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).OpeningLetter(StartDate, EndDate, JobExchange, JobBookTypeCode, DelExchange, DelBookTypeCode, FutJobExchange, tcFutjobbooktypecode, ClientFilter, ClientNameStartFilter, ClientNameEndFilter, tcOptionSelected);
                        }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            mResult = lcSVCClient.OpeningLetter(StartDate, EndDate, JobExchange, JobBookTypeCode, DelExchange, DelBookTypeCode, FutJobExchange, tcFutjobbooktypecode, ClientFilter, ClientNameStartFilter, ClientNameEndFilter, tcOptionSelected);
                        }
                }catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.OpeningLetterCompleted != null)) {
                        this.OpeningLetterCompleted(this, new OpeningLetterCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// RunDate and RunTime are strings, so their format is whatever the caller supplies;
        /// nothing here parses or validates them.
        /// </summary>
        public void OpeningLetterDosFileAsync(string FileName, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string RunDate, string RunTime, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient lcSVCClient;
                
                try {
                    if (this.TwoTier)
                        {
                            // FileName comes first here, ahead of the output file name that the
                            // other DOS file runners take first.
                            mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).OpeningLetterDosFile(FileName,tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, RunDate, RunTime);
                        }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            mResult = lcSVCClient.OpeningLetterDosFile(FileName,tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, RunDate, RunTime);
                        }
                } catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.OpeningLetterDosFileCompleted != null)) {
                        this.OpeningLetterDosFileCompleted(this, new OpeningLetterDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// The int and bool switches and the client, close date, exchange and segment filters are
        /// forwarded untouched. The result comes back as a zip file through
        /// GetSegmentClosureListCompleted, as with the other runners.
        /// </summary>
        public void GetSegmentClosureListAsync(int lnEntireclient, string tcClientFilter, string lcStartClient, string lcEndClient, int lnEntiredate, System.DateTime ldStartClosedt, System.DateTime ldEndClosedt, string lcExchfilter, string lcSegmentfilter, bool lbAcclosure, string OptionName, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient lcSVCClient;
                
                try {
                    if (this.TwoTier)
                        {
                            // Both paths pass the same arguments in the same order, ending with
                            // OptionName and tcOptionType.
                            mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetSegmentClosureList(lnEntireclient, tcClientFilter, lcStartClient, lcEndClient, lnEntiredate, ldStartClosedt, ldEndClosedt, lcExchfilter, lcSegmentfilter, lbAcclosure, OptionName,tcOptionType);
                        }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            mResult = lcSVCClient.GetSegmentClosureList(lnEntireclient, tcClientFilter, lcStartClient, lcEndClient, lnEntiredate, ldStartClosedt, ldEndClosedt, lcExchfilter, lcSegmentfilter, lbAcclosure, OptionName, tcOptionType);
                        }
                } catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetSegmentClosureListCompleted != null)) {
                        this.GetSegmentClosureListCompleted(this, new GetSegmentClosureListCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Unlike the other DOS file runners, tcOutput sits between the copy count and the company
        /// name, and lcSpecialmsg comes last. Calls copied from the other runners need that order
        /// adjusted.
        /// </summary>
        public void SegmentClosureDosFileAsync(string FileName, string tcOutputFileName, int tnNoOfCopies, string tcOutput, string tcCompnayName, string RunDate, string RunTime, string lcSpecialmsg, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient lcSVCClient;
                
                try {
                    if (this.TwoTier)
                        {
                            // The service receives lcSpecialmsg as its final argument on both
                            // paths.
                            mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).SegmentClosureDosFile(FileName, tcOutputFileName, tnNoOfCopies, tcOutput, tcCompnayName, RunDate, RunTime,lcSpecialmsg);
                        }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            mResult = lcSVCClient.SegmentClosureDosFile(FileName, tcOutputFileName, tnNoOfCopies, tcOutput, tcCompnayName, RunDate, RunTime, lcSpecialmsg);
                        }
                } catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.SegmentClosureDosFileCompleted != null)) {
                        this.SegmentClosureDosFileCompleted(this, new SegmentClosureDosFileCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// The widest runner here. Dates, int switches and string filters for firm, zone, region,
        /// branch and exchange are forwarded to getFinancialsummary unchanged, and the zip file is
        /// reported through getFinancialsummaryCompleted.
        /// </summary>
        public void getFinancialsummaryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, int tnClubotheraccounts, int tnClubmarginaccounts, string PreFinancialYear, int tnIgnoreSubBroker, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient lcSVCClient;
                
                try
                {
                    if (this.TwoTier)
                    {
                        // Both calls pass their arguments by position, and many neighbouring
                        // parameters share a type. Inserting or moving a parameter in the service
                        // signature therefore needs the same change in both lines, or values land
                        // in the wrong slot with no compile error.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getFinancialsummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, gcTelnoFen, lcReportSelect, lcBalCheck, OptType, tnClubotheraccounts, tnClubmarginaccounts, PreFinancialYear, tnIgnoreSubBroker);
                    }
                    else
                    {
                        lcSVCClient = ServiceFactory.CreateMyReportsClient();
                        mResult = lcSVCClient.getFinancialsummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, gcTelnoFen, lcReportSelect, lcBalCheck, OptType, tnClubotheraccounts, tnClubmarginaccounts, PreFinancialYear, tnIgnoreSubBroker);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getFinancialsummaryCompleted != null))
                    {
                        this.getFinancialsummaryCompleted(this, new getFinancialsummaryCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Like getFinancialsummaryAsync, but with a third date, tdLastdate, and separate segment
        /// and product filters. Everything is passed through untouched to getcurrentandfuturedrcr.
        /// </summary>
        public void getcurrentandfuturedrcrAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, System.DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string lcReportSelect, string lcBalCheck, int tnIncludeholidays, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient lcSVCClient;
                
                try
                {
                    if (this.TwoTier)
                    {
                        // The DateTime values tdStartdate, tdEnddate and tdLastdate reach the
                        // service as given; the code here never compares or orders them.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getcurrentandfuturedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, lcReportSelect, lcBalCheck, tnIncludeholidays, PreFinancialYear);
                    }
                    else
                    {
                        lcSVCClient = ServiceFactory.CreateMyReportsClient();
                        mResult = lcSVCClient.getcurrentandfuturedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, lcReportSelect, lcBalCheck, tnIncludeholidays, PreFinancialYear);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getcurrentandfuturedrcrCompleted != null))
                    {
                        this.getcurrentandfuturedrcrCompleted(this, new getcurrentandfuturedrcrCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Takes up to six exchange codes as separate string parameters plus the usual firm, zone,
        /// region and branch filters. tnReportOutput is typed as a string and is forwarded as one.
        /// </summary>
        public void getExchangewisedrcrAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, int tnIgnoreSubBrok, string tnReportOutput, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient lcSVCClient;
                
                try
                {
                    if (this.TwoTier)
                    {
                        // The six exchange strings are passed in first-to-sixth order on both
                        // paths, so their positions decide which slot each code fills at the
                        // service.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getExchangewisedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcFirmFilter, tcProductfilter, tcFirstexchange, tcSecondexchange, tcThirdexchange, tcFourthexchange, tcFifthexchange, tcSixthexchange, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnIgnoreSubBrok, tnReportOutput, PreFinancialYear);
                    }
                    else
                    {
                        lcSVCClient = ServiceFactory.CreateMyReportsClient();
                        mResult = lcSVCClient.getExchangewisedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcFirmFilter, tcProductfilter, tcFirstexchange, tcSecondexchange, tcThirdexchange, tcFourthexchange, tcFifthexchange, tcSixthexchange, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnIgnoreSubBrok, tnReportOutput, PreFinancialYear);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getExchangewisedrcrCompleted != null)) {
                        this.getExchangewisedrcrCompleted(this, new getExchangewisedrcrCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// The parameter list starts with tnDatasessionid rather than the dates, unlike the
        /// neighbouring financial runners, so calls copied from those runners need reordering.
        /// </summary>
        public void getMultiFirmTrialAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string tnReportOutput, string lcBalCheck, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient lcSVCClient;
                
                try {
                    if (this.TwoTier)
                        {
                            // tcHavingfilter and tnGreaterthanzero are forwarded as given, and the
                            // in-process and remote calls list them in the same position.
                            mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getMultiFirmTrial(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnReportOutput, lcBalCheck, PreFinancialYear);
                        }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            mResult = lcSVCClient.getMultiFirmTrial(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnReportOutput, lcBalCheck, PreFinancialYear);
                        }
                }catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getMultiFirmTrialCompleted != null)) {
                        this.getMultiFirmTrialCompleted(this, new getMultiFirmTrialCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Adds two bill dates, tdCashBillDate and tdFoBillDate, to the usual date, firm, zone,
        /// region, branch and exchange filters. All of them are forwarded unchanged to
        /// getFinforSummary.
        /// </summary>
        public void getFinforSummaryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, System.DateTime tdCashBillDate, System.DateTime tdFoBillDate, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                MyServiceClient lcSVCClient;
                
                try {
                    if (this.TwoTier)
                        {
                            mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getFinforSummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tdCashBillDate, tdFoBillDate, gcTelnoFen, lcReportSelect, lcBalCheck, OptType);
                        }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            mResult = lcSVCClient.getFinforSummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tdCashBillDate, tdFoBillDate, gcTelnoFen, lcReportSelect, lcBalCheck, OptType);
                        }
                }catch (System.Exception e) {
                    _Exception = e;
                }
                // As in every runner here, the post follows both paths. The handler therefore sees
                // either the zip file with a null error, or a null file with the caught exception.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getFinforSummaryCompleted != null)) {
                        this.getFinforSummaryCompleted(this, new getFinforSummaryCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
    }
}
