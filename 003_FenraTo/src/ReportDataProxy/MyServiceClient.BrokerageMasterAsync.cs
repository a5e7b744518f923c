/*
 * Each method here runs one report request on a thread-pool thread and hands the outcome back on
 * the WPF dispatcher through a matching Completed event. On the pool thread, the TwoTier flag
 * picks the path. One path builds the report service in-process with CurrentUserObj. The other
 * asks ServiceFactory.CreateMyReportsClient for a fresh client and calls it. An exception is
 * caught and placed in the event args instead of being thrown, so handlers must check the error
 * before reading results. The result array carries the zip file, plus the output type string for
 * the Dos methods only.
 */
#pragma warning disable 1591

namespace FenraTo.ReportDataProxy {
    using System;
    using System.Threading;
    using System.Windows;
    using System.Xml.Serialization;
    using System.ServiceModel;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        /// <summary>
        /// Returns as soon as the work item is queued, so the caller gets nothing back from this
        /// call itself. The report arrives only through GetDosBrokerageSharingCompleted. userState
        /// is passed unchanged into the event args, which lets a caller with several requests in
        /// flight tell which completion belongs to which request. No argument is checked here; the
        /// values go to the service as they are.
        /// </summary>
        public void GetDosBrokerageSharingAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            // The anonymous delegate captures every parameter and this, so the values used are the
            // ones given at call time. stateInfo is not read. Several queued requests may run at
            // once and finish in any order.
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                // Holds the failure, if any, so it can cross from the pool thread to the
                // dispatcher inside the event args.
                Exception _Exception = null;
                // Stays null when the service call throws, so a handler that skips the error check
                // sees a null zip file rather than stale data.
                Model.clsZipFile mResult = null;
                // Starts as an empty string, so on failure the second array element is empty, not
                // null.
                string p_OutputType = String.Empty;
                try {
                    // TwoTier decides whether the report is produced in this process or by the
                    // remote report service; both paths fill the same two locals.
                    if (this.TwoTier) {
                        // The in-process service takes the out parameter last, after the six
                        // inputs. The proxy call below takes it first, so argument order must
                        // follow each signature separately.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosBrokerageSharing(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, out p_OutputType);
                    } else {
                        // A new client is created for each request rather than reusing this
                        // instance, so the request does not depend on the state of the client the
                        // caller holds.
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // Same inputs in the same relative order as the in-process call, with out
                        // p_OutputType moved to the front as the proxy signature needs.
                        mResult = client.GetDosBrokerageSharing(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                    }
                } catch (Exception exc) {
                    // Catching here keeps the exception from going unhandled on a pool thread,
                    // which would end the process. Any partial value already assigned to mResult
                    // stays as it is.
                    _Exception = exc;
                }
                // BeginInvoke queues the handler call on the UI thread without waiting, so
                // subscribers can touch WPF elements directly. This step needs Application.Current
                // to be set when the work finishes.
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    // With no subscriber, the result and any exception are dropped silently.
                    if ((this.GetDosBrokerageSharingCompleted != null)) {
                        // The event args receive the zip file at index 0 and the output type at
                        // index 1, the error or null, a cancelled flag that is always false, and
                        // the caller's userState.
                        this.GetDosBrokerageSharingCompleted.Invoke(this, new GetDosBrokerageSharingCompletedEventArgs(new object[] { mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Follows the same queue, branch, catch and dispatch steps as the first method, with a
        /// firm name in place of the start and end codes. Completion is raised through
        /// GetDosDealerMasterCompleted.
        /// </summary>
        public void GetDosDealerMasterAsync(string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = String.Empty;
                try {
                    if (this.TwoTier) {
                        // Here too the out parameter is last for the in-process service and first
                        // for the proxy.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosDealerMaster(lcMainString, tcfilename, tncopies, tnFileType, tcFirmname, out p_OutputType);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetDosDealerMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);
                    }
                } catch (Exception exc) {
                    // As above, the error reaches the handler instead of escaping the pool thread.
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    // Skipped when nothing has subscribed, so the request's outcome is lost.
                    if ((this.GetDosDealerMasterCompleted != null)) {
                        this.GetDosDealerMasterCompleted.Invoke(this, new GetDosDealerMasterCompletedEventArgs(new object[] { mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same flow, adding sort order and code and name range bounds. All ten inputs keep one
        /// relative order on both paths, so a new parameter must be added to both calls at the
        /// matching position.
        /// </summary>
        public void GetDosCashCompanyMasterAsync(string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcOrderBy, string lcStartCode, string lcEndCode, string lcStartName, string lcEndName, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = String.Empty;
                try {
                    if (this.TwoTier) {
                        // Out parameter last for the in-process service.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosCashCompanyMaster(lcMainString, tcfilename, tncopies, tnFileType, tcFirmname, tcOrderBy, lcStartCode, lcEndCode, lcStartName, lcEndName, out p_OutputType);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // Out parameter first for the proxy, then the ten inputs in the same order
                        // as above.
                        mResult = client.GetDosCashCompanyMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname, tcOrderBy, lcStartCode, lcEndCode, lcStartName, lcEndName);
                    }
                } catch (Exception exc) {
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    if ((this.GetDosCashCompanyMasterCompleted != null)) {
                        // Same two-element result array of zip file and output type.
                        this.GetDosCashCompanyMasterCompleted.Invoke(this, new GetDosCashCompanyMasterCompletedEventArgs(new object[] { mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same start and end code shape as the first method; only the called operation and the
        /// Completed event differ.
        /// </summary>
        public void GetDosTerminalBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = String.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosTerminalBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, out p_OutputType);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetDosTerminalBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                    }
                } catch (Exception exc) {
                    // A failure leaves mResult null and p_OutputType empty in the args.
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    if ((this.GetDosTerminalBrokerageCompleted != null)) {
                        this.GetDosTerminalBrokerageCompleted.Invoke(this, new GetDosTerminalBrokerageCompletedEventArgs(new object[] { mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same flow and the same argument shape as the terminal brokerage request.
        /// </summary>
        public void GetDosCarryForwardBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = String.Empty;
                try {
                    if (this.TwoTier) {
                        // Out parameter last for the in-process service.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosCarryForwardBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, out p_OutputType);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetDosCarryForwardBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                    }
                } catch (Exception exc) {
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    if ((this.GetDosCarryForwardBrokerageCompleted != null)) {
                        // Raised on the dispatcher, as in the other methods.
                        this.GetDosCarryForwardBrokerageCompleted.Invoke(this, new GetDosCarryForwardBrokerageCompletedEventArgs(new object[] { mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes one more input than its siblings, tcOptionType, which comes right after tcEndCode
        /// and before the out parameter in the in-process call.
        /// </summary>
        public void GetDosTurnOverBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = String.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosTurnOverBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType, out p_OutputType);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // In the proxy call tcOptionType is the last argument, since the out
                        // parameter leads.
                        mResult = client.GetDosTurnOverBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                    }
                } catch (Exception exc) {
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    if ((this.GetDosTurnOverBrokerageCompleted != null)) {
                        this.GetDosTurnOverBrokerageCompleted.Invoke(this, new GetDosTurnOverBrokerageCompletedEventArgs(new object[] { mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same start and end code flow, routed to the client scrip brokerage operation and its
        /// Completed event.
        /// </summary>
        public void GetDosClientScripBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = String.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosClientScripBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, out p_OutputType);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetDosClientScripBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                    }
                } catch (Exception exc) {
                    // The error is stored and forwarded, not rethrown.
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    if ((this.GetDosClientScripBrokerageCompleted != null)) {
                        this.GetDosClientScripBrokerageCompleted.Invoke(this, new GetDosClientScripBrokerageCompletedEventArgs(new object[] { mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same pattern again, for the option writer brokerage operation.
        /// </summary>
        public void GetDosOptionWriterBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = String.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosOptionWriterBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, out p_OutputType);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetDosOptionWriterBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                    }
                } catch (Exception exc) {
                    // Same catch and forward step as the other Dos methods.
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    if ((this.GetDosOptionWriterBrokerageCompleted != null)) {
                        this.GetDosOptionWriterBrokerageCompleted.Invoke(this, new GetDosOptionWriterBrokerageCompletedEventArgs(new object[] { mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same pattern, for the consolidated scrip brokerage operation.
        /// </summary>
        public void GetDosConsolidatedScripBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = String.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosConsolidatedScripBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, out p_OutputType);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetDosConsolidatedScripBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                    }
                } catch (Exception exc) {
                    // Same catch and forward step as the other Dos methods.
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    if ((this.GetDosConsolidatedScripBrokerageCompleted != null)) {
                        this.GetDosConsolidatedScripBrokerageCompleted.Invoke(this, new GetDosConsolidatedScripBrokerageCompletedEventArgs(new object[] { mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Forwards a long filter list of dates, zone, region and branch switches with their
        /// filters, exchange codes, sorting and name filters. Every value goes unchanged to either
        /// path, so parameter order is the main risk when editing.
        /// </summary>
        public void GetDosClientControlAsync(DateTime tdStartdate, DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirstExch, string tcSecondExch, string tcThirdExch, string tcFourthExch, string tnOrderBy, int tnAscending, string tcFilterBy, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, int tnApprovedscrips, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = String.Empty;
                try {
                    if (this.TwoTier) {
                        // In the in-process call, out p_OutputType sits between PreFinancialYear
                        // and tnApprovedscrips, not at the end. Moving it would misalign the
                        // trailing argument.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosClientControl(tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirstExch, tcSecondExch, tcThirdExch, tcFourthExch, tnOrderBy, tnAscending, tcFilterBy, tcfilename, tncopies, tnFileType, tcFirmname, tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter, tdMarketdate, tnUptodate, PreFinancialYear, out p_OutputType, tnApprovedscrips);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The proxy again takes out p_OutputType first, with tnApprovedscrips as
                        // the final argument.
                        mResult = client.GetDosClientControl(out p_OutputType, tdStartdate, tdEnddate, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorefirmnumber, tnIgnoresubbroker, tdSpandate, tnApplycredit, tnIncludebenbalance, tdPoadate, tcFirmfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirstExch, tcSecondExch, tcThirdExch, tcFourthExch, tnOrderBy, tnAscending, tcFilterBy, tcfilename, tncopies, tnFileType, tcFirmname, tcFamilyfilter, tcSubgroupfilter, tcTeamleaderfilter, tcIntroducerfilter, tcRelmanagerfilter, tcDealerfilter, tdMarketdate, tnUptodate, PreFinancialYear, tnApprovedscrips);
                    }
                } catch (Exception exc) {
                    // Failures from either path, including client creation, end up here.
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    if ((this.GetDosClientControlCompleted != null)) {
                        // Result shape matches the other Dos methods: zip file, then output type.
                        this.GetDosClientControlCompleted.Invoke(this, new GetDosClientControlCompletedEventArgs(new object[] { mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Unlike the Dos methods this operation has no output type, so only mResult is captured
        /// and the event args get a one-element array.
        /// </summary>
        public void GetTurnoverAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string tcDbfalias, string tcTransactiontype, string OptType, string tcSorting, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, string tcClientcode, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // In-process and proxy calls take the same arguments in the same order
                        // here, as no out parameter needs moving.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetTurnover(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, tcDbfalias, tcTransactiontype, OptType, tcSorting, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype, tcClientcode);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // Any change to the argument list must be made identically in both calls.
                        mResult = client.GetTurnover(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, tcDbfalias, tcTransactiontype, OptType, tcSorting, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype, tcClientcode);
                    }
                } catch (Exception exc) {
                    // A failure still yields a one-element array holding null.
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    if ((this.GetTurnoverCompleted != null)) {
                        // The array holds only the zip file, so a handler must not expect a second
                        // element here.
                        this.GetTurnoverCompleted.Invoke(this, new GetTurnoverCompletedEventArgs(new object[] { mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same single-result flow as the turnover request, with its own argument list led by
        /// tnEntireDate.
        /// </summary>
        public void getCrossmonthAsync(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string tcSorting, string OptType, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Argument order is identical on both paths, ending with tcSorting and
                        // OptType.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getCrossmonth(tnEntireDate, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tnPreviousyear, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tcProductFilter, tnInclstkprice, tcSorting, OptType);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getCrossmonth(tnEntireDate, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tnPreviousyear, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tcProductFilter, tnInclstkprice, tcSorting, OptType);
                    }
                } catch (Exception exc) {
                    // The error is passed to getCrossmonthCompleted rather than thrown.
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    if ((this.getCrossmonthCompleted != null)) {
                        // One-element result array, as for the turnover request.
                        this.getCrossmonthCompleted.Invoke(this, new getCrossmonthCompletedEventArgs(new object[] { mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same single-result flow, for the extra levies operation; its last two inputs are the
        /// product switch and product code.
        /// </summary>
        public void getExtraLeviesAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, int tnEntireproduct, string tnProductcode, object userState = null) {
            ThreadPool.QueueUserWorkItem(delegate (Object stateInfo) {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try { 
                // Same TwoTier choice as in the other methods.
                if(this.TwoTier) {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getExtraLevies(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tnEntireproduct, tnProductcode);
                    } else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // Arguments match the in-process call one for one.
                        mResult = client.getExtraLevies(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tnEntireproduct, tnProductcode);
                    }
                } catch (Exception exc) {
                    // The error is carried to the handler; mResult stays null.
                    _Exception = exc;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(delegate () {
                    if ((this.getExtraLeviesCompleted != null)) {
                        // Raised on the UI thread with a one-element result array and a cancelled
                        // flag that is always false.
                        this.getExtraLeviesCompleted.Invoke(this, new getExtraLeviesCompletedEventArgs(new object[] { mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
#pragma warning restore 1591
