namespace FenraTo.ReportDataProxy {
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        private sealed partial class getNotesDosFileOperationCompletedSURogBMb : object {
            
            /// <summary>
            /// Runs the notes print-file request and always posts exactly one completion to the
            /// dispatcher, whether the call returned a result or threw.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                // The completion holder carries the result or the error to the UI thread; it keeps
                // a reference back to this runner so it can reach the client and the caller's
                // userState.
                getNotesDosFileOperationCompletedSURogBMb.onBeginInvokegetNotesDosFileOperationCompletedSURogBMb startActions = new getNotesDosFileOperationCompletedSURogBMb.onBeginInvokegetNotesDosFileOperationCompletedSURogBMb();
                startActions.parent = this;
                // Both slots start empty, so a failed call reports a null result and a successful
                // one reports a null error.
                startActions._Exception = null;
                startActions.mResult = null;
                
                try {
                    // TwoTier selects in-process execution: the report service is built directly
                    // with the current user object and no remote call is made.
                    if (this.auwa.TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            // Otherwise a client for the remote service is created for this
                            // request only, and the call runs through it.
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            startActions.mResult = lcSVCClient.getNotesDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                        }
                } catch (System.Exception e) {
                    // Every exception is caught here rather than left to escape, so the caller
                    // learns of the failure through the completion event's error instead of losing
                    // the notification.
                    startActions._Exception = e;
                }
                // The completion is queued on the WPF application's dispatcher so handlers run on
                // the user-interface thread and can touch controls; this needs Application.Current
                // to be set.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            /// <summary>
            /// Holds one request's outcome until the dispatcher runs it on the UI thread.
            /// </summary>
            private sealed class onBeginInvokegetNotesDosFileOperationCompletedSURogBMb {
                
                public MyServiceClient.getNotesDosFileOperationCompletedSURogBMb parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// If nothing is subscribed to the completion event when this runs, the result or
                /// error is dropped without notice.
                /// </summary>
                public void onBeginInvoke() {
                    if ((this.parent.auwa.getNotesDosFileOperationCompleted != null)) {
                        // The results array holds only the zip file, which the event args read
                        // back by position; the cancelled flag is always false because these
                        // runners have no way to cancel.
                        this.parent.auwa.getNotesDosFileOperationCompleted(this.parent.auwa, new getNotesDosFileCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Pledgee print-file runner: the same flow as the notes runner, with the arguments copied
        /// into fields before Run is called.
        /// </summary>
        private sealed class getPledgeeDosFileOperationCompletedoTXVBkgC : object {
            
            /// <summary>
            /// The owning proxy; it supplies the TwoTier switch, the current user for in-process
            /// calls and the completion event.
            /// </summary>
            public MyServiceClient client;
            
            public string tcOutputFileName;
            
            public int tnNoOfCopies;
            
            public string tcCompnayName;
            
            public string tcAction;
            
            /// <summary>
            /// Opaque caller token passed unchanged into the event args so the handler can match
            /// this completion to its request.
            /// </summary>
            public object userState;
            
            /// <summary>
            /// Calls the pledgee print-file operation in process or remotely, then always queues
            /// one completion on the UI thread.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                getPledgeeDosFileOperationCompletedoTXVBkgC.onBeginInvokegetPledgeeDosFileOperationCompletedoTXVBkgC startActions = new getPledgeeDosFileOperationCompletedoTXVBkgC.onBeginInvokegetPledgeeDosFileOperationCompletedoTXVBkgC();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                
                try {
                    // Same choice as the other runners: in process with the current user when
                    // TwoTier is set, otherwise through a fresh remote client.
                    if (this.client.TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            startActions.mResult = lcSVCClient.getPledgeeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                        }
                } catch (System.Exception e) {
                    // The exception becomes the event's error rather than propagating from Run.
                    startActions._Exception = e;
                }
                // Marshals the outcome to the UI thread; handlers must not assume they run on the
                // thread that called Run.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            private sealed class onBeginInvokegetPledgeeDosFileOperationCompletedoTXVBkgC {
                
                public MyServiceClient.getPledgeeDosFileOperationCompletedoTXVBkgC parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                /// <summary>
                /// Skipped without error if no handler is attached.
                /// </summary>
                public void onBeginInvoke() {
                    if ((this.parent.client.getPledgeeDosFileOperationCompleted != null)) {
                        this.parent.client.getPledgeeDosFileOperationCompleted(this.parent.client, new getPledgeeDosFileCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Pledgee master runner. Unlike the print-file runners it returns three values: the zip
        /// file, a record count and the list of role buttons.
        /// </summary>
        private sealed class getPledgeeMasterOperationCompletedelCJTFjF : object {
            
            public MyServiceClient client;
            
            /// <summary>
            /// Passed through unchanged to both paths; a null value is forwarded as null.
            /// </summary>
            public System.Nullable<int> RecordNum;
            
            public bool AllRecords;
            
            public string tcCalledFor;
            
            public object userState;
            
            /// <summary>
            /// Fetches pledgee master data and refreshes the client's role-button list as a side
            /// effect, then posts one completion to the UI thread.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                getPledgeeMasterOperationCompletedelCJTFjF.onBeginInvokegetPledgeeMasterOperationCompletedelCJTFjF startActions = new getPledgeeMasterOperationCompletedelCJTFjF.onBeginInvokegetPledgeeMasterOperationCompletedelCJTFjF();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                // Count starts at zero, so a failed call reports zero records alongside the error.
                startActions.count = 0;
                
                try {
                    if (this.client.TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            // The remote path writes RoleButton directly through the out
                            // parameter, and RoleButtonArrey is not touched.
                            startActions.mResult = lcSVCClient.getPledgeeMaster(out startActions.count, out this.client.RoleButton, RecordNum, AllRecords, tcCalledFor);
                        }
                } catch (System.Exception e) {
                    // An exception from either path lands here; count and mResult keep whatever
                    // was assigned before the failure.
                    startActions._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            /// <summary>
            /// Completion holder that also carries the record count.
            /// </summary>
            private sealed class onBeginInvokegetPledgeeMasterOperationCompletedelCJTFjF {
                
                public MyServiceClient.getPledgeeMasterOperationCompletedelCJTFjF parent;
                
                public System.Exception _Exception;

                public Model.clsZipFile mResult;

                public int count;
                
                public void onBeginInvoke() {
                    if ((this.parent.client.getPledgeeMasterOperationCompleted != null)) {
                        // The results array order is zip file, count, role buttons, and the event
                        // args read by that position. RoleButton is read from the shared client
                        // when this runs on the UI thread, not when the call finished, so a later
                        // call that writes it in between changes what this handler sees.
                        this.parent.client.getPledgeeMasterOperationCompleted(this.parent.client, new getPledgeeMasterCompletedEventArgs(new object[] {
                                    this.mResult,count,parent.client.RoleButton}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Risk-profile print-file runner with the same four arguments as the notes and pledgee
        /// print files.
        /// </summary>
        private sealed class getRiskProfileDosFileOperationCompletedRunner : object
        {
            
            public MyServiceClient client;
            
            public string tcOutputFileName;
            
            public int tnNoOfCopies;
            
            public string tcCompnayName;
            
            public string tcAction;
            
            public object userState;
            
            /// <summary>
            /// Same pattern: call in process or remotely, capture any exception, queue one
            /// completion on the UI thread.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                getRiskProfileDosFileOperationCompletedRunner.onBeginInvokegetRiskProfileDosFileOperationCompleted startActions = new getRiskProfileDosFileOperationCompletedRunner.onBeginInvokegetRiskProfileDosFileOperationCompleted();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                
                try {
                    // TwoTier keeps the work in this process under the current user; otherwise a
                    // remote client is created for this call.
                    if (this.client.TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            startActions.mResult = lcSVCClient.getRiskProfileDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                        }
                }catch (System.Exception e) {
                    // Turned into the completion's error rather than rethrown.
                    startActions._Exception = e;
                }
                // Queued on the dispatcher so subscribers always run on the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            private sealed class onBeginInvokegetRiskProfileDosFileOperationCompleted
            {
                
                public MyServiceClient.getRiskProfileDosFileOperationCompletedRunner parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void onBeginInvoke()
                {
                    // No subscriber means the outcome is discarded.
                    if ((this.parent.client.getRiskProfileDosFileOperationCompleted != null))
                    {
                        this.parent.client.getRiskProfileDosFileOperationCompleted(this.parent.client, new getRiskProfileDosFileCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }

        }
        
        /// <summary>
        /// Opening-letter runner; the twelve filter fields are forwarded unchanged and in the same
        /// order on both paths.
        /// </summary>
        private sealed class OpeningLetterOperationCompletedplYJvxcE : object {
            
            public MyServiceClient client;
            
            public System.DateTime StartDate;
            
            public System.DateTime EndDate;
            
            public string JobExchange;
            
            public string JobBookTypeCode;
            
            public string DelExchange;
            
            public string DelBookTypeCode;
            
            public string FutJobExchange;
            
            public string tcFutjobbooktypecode;
            
            public string ClientFilter;
            
            public string ClientNameStartFilter;
            
            public string ClientNameEndFilter;
            
            public string tcOptionSelected;
            
            public object userState;
            
            /// <summary>
            /// Builds the opening letter data in process or remotely and always posts one
            /// completion.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                OpeningLetterOperationCompletedplYJvxcE.onBeginInvokeOpeningLetterOperationCompletedplYJvxcE startActions = new OpeningLetterOperationCompletedplYJvxcE.onBeginInvokeOpeningLetterOperationCompletedplYJvxcE();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                
                try {
                    if (this.client.TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            startActions.mResult = lcSVCClient.OpeningLetter(StartDate, EndDate, JobExchange, JobBookTypeCode, DelExchange, DelBookTypeCode, FutJobExchange, tcFutjobbooktypecode, ClientFilter, ClientNameStartFilter, ClientNameEndFilter, tcOptionSelected);
                        }
                }catch (System.Exception e) {
                    // Captured so the caller is notified of the failure through the event.
                    startActions._Exception = e;
                }
                // Hands the outcome to the UI thread; Run itself returns before the handler runs.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            private sealed class onBeginInvokeOpeningLetterOperationCompletedplYJvxcE {
                
                public MyServiceClient.OpeningLetterOperationCompletedplYJvxcE parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void onBeginInvoke() {
                    // Dropped if no handler is attached.
                    if ((this.parent.client.OpeningLetterOperationCompleted != null)) {
                        this.parent.client.OpeningLetterOperationCompleted(this.parent.client, new OpeningLetterCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Opening-letter print-file runner; RunDate and RunTime are passed as strings exactly as
        /// the caller formatted them.
        /// </summary>
        private sealed class OpeningLetterDosFileOperationCompletedSUzkuidj : object {
            
            public MyServiceClient client;
            
            public string FileName;

            public string tcOutputFileName;
            
            public int tnNoOfCopies;
            
            public string tcCompnayName;
            
            public string tcAction;

            public string RunDate;

            public string RunTime;
            
            public object userState;
            
            /// <summary>
            /// Same shape as the other runners: one service call, any exception captured, one
            /// dispatcher post.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                OpeningLetterDosFileOperationCompletedSUzkuidj.onBeginInvokeOpeningLetterDosFileOperationCompletedSUzkuidj startActions = new OpeningLetterDosFileOperationCompletedSUzkuidj.onBeginInvokeOpeningLetterDosFileOperationCompletedSUzkuidj();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                
                try {
                    if (this.client.TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            startActions.mResult = lcSVCClient.OpeningLetterDosFile(FileName,tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, RunDate, RunTime);
                        }
                } catch (System.Exception e) {
                    // Reported as the event's error.
                    startActions._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            private sealed class onBeginInvokeOpeningLetterDosFileOperationCompletedSUzkuidj {
                
                public MyServiceClient.OpeningLetterDosFileOperationCompletedSUzkuidj parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void onBeginInvoke() {
                    if ((this.parent.client.OpeningLetterDosFileOperationCompleted != null)) {
                        // The cancelled flag is always false; a null result with a null error
                        // means the service itself returned null.
                        this.parent.client.OpeningLetterDosFileOperationCompleted(this.parent.client, new OpeningLetterDosFileCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Segment closure list runner. The ln-prefixed ints and lbAcclosure are forwarded
        /// unchanged, and the service decides what their values mean.
        /// </summary>
        private sealed class GetSegmentClosureListOperationCompletedzdWKCforh : object {
            
            public MyServiceClient client;
            
            public int lnEntireclient;
            
            public string tcClientFilter;
            
            public string lcStartClient;
            
            public string lcEndClient;
            
            public int lnEntiredate;
            
            public System.DateTime ldStartClosedt;
            
            public System.DateTime ldEndClosedt;
            
            public string lcExchfilter;
            
            public string lcSegmentfilter;
            
            public bool lbAcclosure;
            
            public string OptionName;

            public string tcOptionType;
            
            public object userState;
            
            /// <summary>
            /// Queries the closure list in process or remotely and always posts one completion.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                GetSegmentClosureListOperationCompletedzdWKCforh.onBeginInvokeGetSegmentClosureListOperationCompletedzdWKCforh startActions = new GetSegmentClosureListOperationCompletedzdWKCforh.onBeginInvokeGetSegmentClosureListOperationCompletedzdWKCforh();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                
                try {
                    if (this.client.TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            startActions.mResult = lcSVCClient.GetSegmentClosureList(lnEntireclient, tcClientFilter, lcStartClient, lcEndClient, lnEntiredate, ldStartClosedt, ldEndClosedt, lcExchfilter, lcSegmentfilter, lbAcclosure, OptionName, tcOptionType);
                        }
                } catch (System.Exception e) {
                    // Captured for the completion event.
                    startActions._Exception = e;
                }
                // Marshalled to the UI thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            private sealed class onBeginInvokeGetSegmentClosureListOperationCompletedzdWKCforh {
                
                public MyServiceClient.GetSegmentClosureListOperationCompletedzdWKCforh parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void onBeginInvoke() {
                    if ((this.parent.client.GetSegmentClosureListOperationCompleted != null)) {
                        this.parent.client.GetSegmentClosureListOperationCompleted(this.parent.client, new GetSegmentClosureListCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Segment closure print-file runner. Its argument order differs from the opening-letter
        /// print file: tcOutput sits between the copy count and the company name, and the special
        /// message comes last.
        /// </summary>
        private sealed class SegmentClosureDosFileOperationCompletedvXzdgsgP : object {
            
            public MyServiceClient client;
            
            public string FileName;
            
            public string tcOutputFileName;
            
            public int tnNoOfCopies;
            
            public string tcOutput;
            
            public string tcCompnayName;
            
            public string RunDate;
            
            public string RunTime;
            
            public string lcSpecialmsg;
            
            public object userState;
            
            /// <summary>
            /// Produces the closure print file and always posts one completion.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                SegmentClosureDosFileOperationCompletedvXzdgsgP.onBeginInvokeSegmentClosureDosFileOperationCompletedvXzdgsgP startActions = new SegmentClosureDosFileOperationCompletedvXzdgsgP.onBeginInvokeSegmentClosureDosFileOperationCompletedvXzdgsgP();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                
                try {
                    if (this.client.TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            startActions.mResult = lcSVCClient.SegmentClosureDosFile(FileName, tcOutputFileName, tnNoOfCopies, tcOutput, tcCompnayName, RunDate, RunTime, lcSpecialmsg);
                        }
                } catch (System.Exception e) {
                    // Any exception becomes the event's error.
                    startActions._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            private sealed class onBeginInvokeSegmentClosureDosFileOperationCompletedvXzdgsgP {
                
                public MyServiceClient.SegmentClosureDosFileOperationCompletedvXzdgsgP parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void onBeginInvoke() {
                    if ((this.parent.client.SegmentClosureDosFileOperationCompleted != null)) {
                        this.parent.client.SegmentClosureDosFileOperationCompleted(this.parent.client, new SegmentClosureDosFileCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Financial summary runner; all 27 fields are forwarded positionally to the service.
        /// </summary>
        private sealed class getFinancialsummaryOperationCompletedOKMCYoby : object
        {
            
            public MyServiceClient client;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public int tnIgnorefirmnumber;
            
            public int tnAngleselection;
            
            public int tnDatasessionid;
            
            public string tcBackend;
            
            public string tcDbfalias;
            
            public string tcMainstring;
            
            public string tcSubstring;
            
            public int tnIgnorestartdate;
            
            public int tnIgnoreExchange;
            
            public string tcExchangecode;
            
            public int tnEntirebranch;
            
            public string tcBranchcode;
            
            public string tcFirmFilter;
            
            public int tnEntireZone;
            
            public string tcZoneFilter;
            
            public int tnEntireRegion;
            
            public string tcRegionFilter;
            
            public string gcTelnoFen;
            
            public string lcReportSelect;
            
            public string lcBalCheck;
            
            public string OptType;
            
            public int tnClubotheraccounts;
            
            public int tnClubmarginaccounts;
            
            public string PreFinancialYear;
            
            public int tnIgnoreSubBroker;

            public object userState;
            
            /// <summary>
            /// Runs the financial summary in process or remotely, then queues one completion on the
            /// UI thread.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                getFinancialsummaryOperationCompletedOKMCYoby.onBeginInvokegetFinancialsummaryOperationCompletedOKMCYoby startActions = new getFinancialsummaryOperationCompletedOKMCYoby.onBeginInvokegetFinancialsummaryOperationCompletedOKMCYoby();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                
                try
                {
                    if (this.client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        lcSVCClient = ServiceFactory.CreateMyReportsClient();
                        startActions.mResult = lcSVCClient.getFinancialsummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, gcTelnoFen, lcReportSelect, lcBalCheck, OptType, tnClubotheraccounts, tnClubmarginaccounts, PreFinancialYear, tnIgnoreSubBroker);
                    }
                }
                catch (System.Exception e)
                {
                    // Reported through the completion event rather than thrown.
                    startActions._Exception = e;
                }
                // The UI-thread hop lets handlers bind the result directly to controls.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            private sealed class onBeginInvokegetFinancialsummaryOperationCompletedOKMCYoby
            {
                
                public MyServiceClient.getFinancialsummaryOperationCompletedOKMCYoby parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void onBeginInvoke()
                {
                    if ((this.parent.client.getFinancialsummaryOperationCompleted != null))
                    {
                        this.parent.client.getFinancialsummaryOperationCompleted(this.parent.client, new getFinancialsummaryCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Current and future debit/credit runner. Unlike the financial summary, it takes a last
        /// date and a holiday flag, and its exchange and branch arguments sit in different
        /// positions.
        /// </summary>
        private sealed class getcurrentandfuturedrcrOperationCompletedgIjTyGEI : object
        {
            
            public MyServiceClient client;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public int tnIgnorefirmnumber;
            
            public int tnAngleselection;
            
            public int tnDatasessionid;
            
            public string tcBackend;
            
            public string tcDbfalias;
            
            public string tcMainstring;
            
            public string tcSubstring;
            
            public System.DateTime tdLastdate;
            
            public int tnIgnoreExchange;
            
            public string tcSegmentselection;
            
            public string tcFirmFilter;
            
            public string tcProductfilter;
            
            public int tnEntireZone;
            
            public string tcZoneFilter;
            
            public int tnEntireRegion;
            
            public string tcRegionFilter;
            
            public int tnEntirebranch;
            
            public string tcBranchfilter;
            
            public int tnEntireexchange;
            
            public string tcExchangecode;
            
            public string lcReportSelect;
            
            public string lcBalCheck;
            
            public int tnIncludeholidays;
            
            public string PreFinancialYear;

            public object userState;
            
            /// <summary>
            /// Same pattern: one call on the path TwoTier selects, any exception captured, one
            /// dispatcher post.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                getcurrentandfuturedrcrOperationCompletedgIjTyGEI.onBeginInvokegetcurrentandfuturedrcrOperationCompletedgIjTyGEI startActions = new getcurrentandfuturedrcrOperationCompletedgIjTyGEI.onBeginInvokegetcurrentandfuturedrcrOperationCompletedgIjTyGEI();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                
                try
                {
                    if (this.client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        lcSVCClient = ServiceFactory.CreateMyReportsClient();
                        startActions.mResult = lcSVCClient.getcurrentandfuturedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, lcReportSelect, lcBalCheck, tnIncludeholidays, PreFinancialYear);
                    }
                }
                catch (System.Exception e)
                {
                    // Captured for the event.
                    startActions._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            private sealed class onBeginInvokegetcurrentandfuturedrcrOperationCompletedgIjTyGEI
            {
                
                public MyServiceClient.getcurrentandfuturedrcrOperationCompletedgIjTyGEI parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void onBeginInvoke()
                {
                    if ((this.parent.client.getcurrentandfuturedrcrOperationCompleted != null))
                    {
                        this.parent.client.getcurrentandfuturedrcrOperationCompleted(this.parent.client, new getcurrentandfuturedrcrCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Exchange-wise debit/credit runner that takes up to six exchange codes as separate
        /// positional strings.
        /// </summary>
        private sealed class getExchangewisedrcrOperationCompletedvlxUFHZn : object {
            
            public MyServiceClient client;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public int tnIgnorefirmnumber;
            
            public int tnAngleselection;
            
            public int tnDatasessionid;
            
            public string tcBackend;
            
            public string tcClientfilter;
            
            public string tcFirmFilter;
            
            public string tcProductfilter;
            
            public string tcFirstexchange;
            
            public string tcSecondexchange;
            
            public string tcThirdexchange;
            
            public string tcFourthexchange;
            
            public string tcFifthexchange;
            
            public string tcSixthexchange;
            
            public int tnEntireZone;
            
            public string tcZoneFilter;
            
            public int tnEntireRegion;
            
            public string tcRegionFilter;
            
            public int tnEntirebranch;
            
            public string tcBranchFilter;
            
            public int tnIgnoreSubBrok;
            
            /// <summary>
            /// Declared as a string despite the tn prefix; it is forwarded as is.
            /// </summary>
            public string tnReportOutput;
            
            public string PreFinancialYear;

            public object userState;
            
            /// <summary>
            /// Runs the exchange-wise report and always posts one completion.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                getExchangewisedrcrOperationCompletedvlxUFHZn.onBeginInvokegetExchangewisedrcrOperationCompletedvlxUFHZn startActions = new getExchangewisedrcrOperationCompletedvlxUFHZn.onBeginInvokegetExchangewisedrcrOperationCompletedvlxUFHZn();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                
                try
                {
                    if (this.client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        lcSVCClient = ServiceFactory.CreateMyReportsClient();
                        startActions.mResult = lcSVCClient.getExchangewisedrcr(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcFirmFilter, tcProductfilter, tcFirstexchange, tcSecondexchange, tcThirdexchange, tcFourthexchange, tcFifthexchange, tcSixthexchange, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnIgnoreSubBrok, tnReportOutput, PreFinancialYear);
                    }
                }
                catch (System.Exception e)
                {
                    // Captured for the completion event.
                    startActions._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            private sealed class onBeginInvokegetExchangewisedrcrOperationCompletedvlxUFHZn {
                
                public MyServiceClient.getExchangewisedrcrOperationCompletedvlxUFHZn parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void onBeginInvoke() {
                    if ((this.parent.client.getExchangewisedrcrOperationCompleted != null)) {
                        this.parent.client.getExchangewisedrcrOperationCompleted(this.parent.client, new getExchangewisedrcrCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Multi-firm trial runner; its argument list starts with the data-session id rather than
        /// the dates.
        /// </summary>
        private sealed class getMultiFirmTrialOperationCompletedpsYnDnSj : object {
            
            public MyServiceClient client;
            
            public int tnDatasessionid;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public int tnAngleselection;
            
            public string tcDbfalias;
            
            public string tcBackend;
            
            public string tcHavingfilter;
            
            public int tnGreaterthanzero;

            public object userState;
            
            public string tcMainstring;
            
            public string tcSubstring;
            
            public string tcProductfilter;
            
            public string tcFirmFilter;
            
            public int tnEntireZone;
            
            public string tcZoneFilter;
            
            public int tnEntireRegion;
            
            public string tcRegionFilter;
            
            public int tnEntirebranch;
            
            public string tcBranchFilter;
            
            public string tnReportOutput;
            
            public string lcBalCheck;
            
            public string PreFinancialYear;
            
            /// <summary>
            /// Runs the multi-firm trial and always posts one completion.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                getMultiFirmTrialOperationCompletedpsYnDnSj.onBeginInvokegetMultiFirmTrialOperationCompletedpsYnDnSj startActions = new getMultiFirmTrialOperationCompletedpsYnDnSj.onBeginInvokegetMultiFirmTrialOperationCompletedpsYnDnSj();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                
                try {
                    if (this.client.TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            startActions.mResult = lcSVCClient.getMultiFirmTrial(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, tnReportOutput, lcBalCheck, PreFinancialYear);
                        }
                }catch (System.Exception e) {
                    // Reported through the event.
                    startActions._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            private sealed class onBeginInvokegetMultiFirmTrialOperationCompletedpsYnDnSj {
                
                public MyServiceClient.getMultiFirmTrialOperationCompletedpsYnDnSj parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void onBeginInvoke() {
                    if ((this.parent.client.getMultiFirmTrialOperationCompleted != null)) {
                        this.parent.client.getMultiFirmTrialOperationCompleted(this.parent.client, new getMultiFirmTrialCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }
        
        /// <summary>
        /// Finance summary runner, which also takes separate cash and F&amp;O bill dates.
        /// </summary>
        private sealed class getFinforSummaryOperationCompletedyZVLGFtv : object {
            
            public MyServiceClient client;
            
            public System.DateTime tdStartdate;
            
            public System.DateTime tdEnddate;
            
            public int tnIgnorefirmnumber;
            
            public int tnAngleselection;
            
            public int tnDatasessionid;
            
            public string tcBackend;
            
            public string tcDbfalias;
            
            public string tcMainstring;
            
            public string tcSubstring;
            
            public int tnEntireexchange;
            
            public string tcExchangecode;
            
            public int tnEntirebranch;
            
            public string tcBranchcode;
            
            public string tcFirmFilter;
            
            public int tnEntireZone;
            
            public string tcZoneFilter;
            
            public int tnEntireRegion;
            
            public string tcRegionFilter;
            
            public System.DateTime tdCashBillDate;
            
            public System.DateTime tdFoBillDate;
            
            public string gcTelnoFen;
            
            public string lcReportSelect;
            
            public string lcBalCheck;
            
            public string OptType;
            
            public object userState;
            /// <summary>
            /// Runs the summary and always queues one completion on the UI thread.
            /// </summary>
            public void Run() {
                MyServiceClient lcSVCClient;
                getFinforSummaryOperationCompletedyZVLGFtv.onBeginInvokegetFinforSummaryOperationCompletedyZVLGFtv startActions = new getFinforSummaryOperationCompletedyZVLGFtv.onBeginInvokegetFinforSummaryOperationCompletedyZVLGFtv();
                startActions.parent = this;
                startActions._Exception = null;
                startActions.mResult = null;
                
                try {
                    if (this.client.TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            lcSVCClient = ServiceFactory.CreateMyReportsClient();
                            startActions.mResult = lcSVCClient.getFinforSummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tdCashBillDate, tdFoBillDate, gcTelnoFen, lcReportSelect, lcBalCheck, OptType);
                        }
                }catch (System.Exception e) {
                    // Captured for the completion event.
                    startActions._Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(startActions.onBeginInvoke));
            }
            
            private sealed class onBeginInvokegetFinforSummaryOperationCompletedyZVLGFtv {
                
                public MyServiceClient.getFinforSummaryOperationCompletedyZVLGFtv parent;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public void onBeginInvoke() {
                    if ((this.parent.client.getFinforSummaryOperationCompleted != null)) {
                        this.parent.client.getFinforSummaryOperationCompleted(this.parent.client, new getFinforSummaryCompletedEventArgs(new object[] {
                                    this.mResult}, this._Exception, false, this.parent.userState));
                    }
                }
            }
        }
        
        private sealed partial class getOrderDealAsondatedataOperationCompletedjXaqYQTO : object {
            
            public MyServiceClient auya;
            
            public int tnDatasessionid;
            
            public string tcExchangecode;
            
            public string tcBooktypecode;
            
            public int tnVallan;
            
            public System.DateTime tdTransactiondate;
            
            public string tcDbfalias;
            
            public int tnAngleselection;
            
            public string tcBackend;
            
            public int tnOnlyfofa;
            
            public System.DateTime tdFinancedate;
            
            public int tnExcludebillspan;
            
            public bool tlFamily;
            
            public int tnOnlyviolation;
            
            public double tnViolationamount;
            
            public string tcOrderdataby;
            
            public int tnIgnoresubbroker;
            
            public int tnClienttrades;
            
            public int tnFoStocks;
            
            public int tnMarginstock;
            
            public string tcSettlementfilter;
            
            public int tnIlliquidpickup;
            
            public System.DateTime tdIlliquiddate;
            
            public int tnCorporateCollateralfactor;
            
            public int tnPickupltp;
            
            public System.DateTime tdMarketdate;

            public object userState;
        }
    }
}
