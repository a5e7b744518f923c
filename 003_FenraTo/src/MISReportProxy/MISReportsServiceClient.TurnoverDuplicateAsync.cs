/*
 * Adds event-style asynchronous wrappers for the MIS report operations of MISReportsServiceClient.
 * Each wrapper starts a task through Task.Factory.StartNew. When TwoTier is true, the task calls a
 * business-layer object built with CurrentUserObj; when it is false, the task asks ServiceFactory
 * for a report client. Any exception is stored rather than allowed to escape. The task then posts
 * to the WPF application dispatcher, which raises the matching Completed event, if it has
 * subscribers, with the results packed into an object array, the captured exception, a cancelled
 * flag of false and the caller's userState. DosDelBrokChkFileCreationAsync, getDupIDMasterAsync,
 * DownloadPDFAsync and SoftwareTypeLoadAsync skip the TwoTier check and always use the service
 * client.
 */
#pragma warning disable 1591

namespace FenraTo.MISReportProxy {
    using System;

    /// <remarks/>
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        private System.Threading.SendOrPostCallback getAdvanceSelectionOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetTurnoverOperationCompleted;
        
        private System.Threading.SendOrPostCallback getTurnOverDosFileOperationCompleted;
        
        private System.Threading.SendOrPostCallback DosDelBrokChkFileCreationOperationCompleted;
        
        private System.Threading.SendOrPostCallback getDeliverybrokeragecheckOperationCompleted;
        
        private System.Threading.SendOrPostCallback getDupIDMasterOperationCompleted;
        
        private System.Threading.SendOrPostCallback getDuplicateIDDosFileOperationCompleted;
        
        private System.Threading.SendOrPostCallback getDuplicateIDOperationCompleted;
        
        private System.Threading.SendOrPostCallback getusedunusedchequedetailsOperationCompleted;
        
        private System.Threading.SendOrPostCallback getusedunusedDosFileOperationCompleted;
        
        private System.Threading.SendOrPostCallback SpaninterestcalculationCSVOperationCompleted;
        
        private System.Threading.SendOrPostCallback getMasterDetailsOperationCompleted;
        
        private System.Threading.SendOrPostCallback getDebtCredtAnalysisOperationCompleted;
        
        private System.Threading.SendOrPostCallback DebtCrdtSaveOperationCompleted;
        
        private System.Threading.SendOrPostCallback DownloadPDFOperationCompleted;
        
        private System.Threading.SendOrPostCallback SoftwareTypeLoadOperationCompleted;

        /// <summary>
        /// Starts the advance-selection request with no arguments and returns at once, so the
        /// result arrives only through getAdvanceSelectionCompleted. userState comes back unchanged
        /// in the event args, which lets a caller with several requests in flight tell them apart,
        /// because separate tasks finish in no fixed order.
        /// </summary>
        public void getAdvanceSelectionAsync(object userState = null) {
            // The delegate runs as a task, and StartNew returns before the report call begins.
            // Nothing this method does can throw the report's exceptions back to the caller.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null when the call throws, so handlers must check the error in the event
                // args before using the result.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier chooses the path. True builds a bllLDClassLibrary for CurrentUserObj
                    // and runs the report in this process; false asks ServiceFactory for a remote
                    // report client. Both return a clsZipFile, so the event looks the same either
                    // way.
                    if (TwoTier)
                        mResult = new BLL.bllLDClassLibrary(CurrentUserObj).getAdvanceSelection();
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().getAdvanceSelection();
                }
                catch (System.Exception e) {
                    // An exception from either path is kept here and handed to the event args
                    // instead of being rethrown. Left uncaught, it would end the task before the
                    // dispatcher step, and no event would be raised at all.
                    _Exception = e;
                }
                // BeginInvoke queues the event raise on the application's dispatcher thread and
                // returns without waiting, so handlers run where they may touch UI objects. This
                // needs a running WPF Application.Current when the task finishes.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // With no subscriber the result is dropped, because nothing else keeps it.
                    if (this.getAdvanceSelectionCompleted != null) {
                        // The result travels as element 0 of an object array, with false as the
                        // cancelled flag because this wrapper offers no way to cancel.
                        this.getAdvanceSelectionCompleted(this, new getAdvanceSelectionCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards all turnover filters unchanged, in one positional order, to
        /// BLLGetTurnOver.GetTurnover or to the service's GetTurnover. Many neighbouring parameters
        /// share the type int or string, so swapping two in either call would still compile but
        /// send the wrong filter.
        /// </summary>
        public void GetTurnoverAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string tcDbfalias, string tcTransactiontype, string OptType, string tcSorting, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, string tcClientCode, object userState = null) {
            // The delegate captures the parameters, so the values given at call time are the ones
            // sent, even though the work runs later on another thread.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Same split as the other wrappers: the in-process business layer with
                    // CurrentUserObj, or the remote client. Both calls take the same 34 arguments,
                    // so a parameter change must be made in the signature and in both calls.
                    if (TwoTier)
                        mResult = new BLL.BLLGetTurnOver(CurrentUserObj).GetTurnover(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, tcDbfalias, tcTransactiontype, OptType, tcSorting, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype, tcClientCode);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().GetTurnover(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, tcDbfalias, tcTransactiontype, OptType, tcSorting, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype, tcClientCode);
                }
                catch (System.Exception e) {
                    // Kept for the event args; mResult then stays null.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetTurnoverCompleted != null) {
                        // GetTurnoverCompletedEventArgs receives the clsZipFile at index 0, then
                        // the exception, false and userState, in that order.
                        this.GetTurnoverCompleted(this, new GetTurnoverCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Variant of GetTurnoverAsync that also carries file and print settings such as
        /// p_XmlFileName, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime
        /// and tnReportOutput. It passes no tcDbfalias, tcTransactiontype, tcSorting or
        /// tcClientCode, so argument lists must not be copied between the two methods.
        /// </summary>
        public void getTurnOverDosFileAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string p_XmlFileName, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string OptType, string tnReportOutput, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both branches take the same 38 arguments in one order. Editing one call
                    // without the other would make the in-process and remote paths disagree.
                    if (TwoTier)
                        mResult = new BLL.BLLGetTurnOver(CurrentUserObj).getTurnOverDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, p_XmlFileName, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, OptType, tnReportOutput, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().getTurnOverDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, p_XmlFileName, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, tcFirmFilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchFilter, OptType, tnReportOutput, tcProductFilter, tnEntireProduct, tnIncludeotherincome, tnTopXnumber, tnMethodtype);
                }
                catch (System.Exception e) {
                    // The captured exception goes to getTurnOverDosFileCompleted, and the
                    // clsZipFile result stays null.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getTurnOverDosFileCompleted != null) {
                        this.getTurnOverDosFileCompleted(this, new getTurnOverDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Has no TwoTier branch, so even in two-tier mode the file creation goes to the remote
        /// service. This wrapper therefore needs a reachable service where the others could run in
        /// process.
        /// </summary>
        public void DosDelBrokChkFileCreationAsync(string cZipFileName, string calledFor, int tnCopies, string CompName, string tcOutputFilename, DateTime tcTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // tcTransactionDate is a DateTime despite its prefix and is passed through as
                    // is. No argument is checked here, so bad input shows up only as the exception
                    // in the event args.
                    mResult = ServiceFactory.CreateMISReportsClient().DosDelBrokChkFileCreation(cZipFileName, calledFor, tnCopies, CompName, tcOutputFilename, tcTransactionDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.DosDelBrokChkFileCreationCompleted != null) {
                        // Delivers the single clsZipFile result at index 0, with the same
                        // exception, cancelled and userState slots as the other wrappers.
                        this.DosDelBrokChkFileCreationCompleted(this, new DosDelBrokChkFileCreationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends one settlement filter string to BLLDelChk or the service and reports the
        /// clsZipFile through getDeliverybrokeragecheckCompleted.
        /// </summary>
        public void getDeliverybrokeragecheckAsync(string tcSettlementfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // In two-tier mode, a new BLLDelChk is built for each call with the current
                    // user object.
                    if (TwoTier)
                        mResult = new BLL.BLLDelChk(CurrentUserObj).getDeliverybrokeragecheck(tcSettlementfilter);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().getDeliverybrokeragecheck(tcSettlementfilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDeliverybrokeragecheckCompleted != null) {
                        this.getDeliverybrokeragecheckCompleted(this, new getDeliverybrokeragecheckCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Like DosDelBrokChkFileCreationAsync, this always calls the remote service with lcOption,
        /// whatever TwoTier says.
        /// </summary>
        public void getDupIDMasterAsync(string lcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().getDupIDMaster(lcOption);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDupIDMasterCompleted != null) {
                        // The event args get the clsZipFile at index 0, or null with the exception
                        // set if the service call failed.
                        this.getDupIDMasterCompleted(this, new getDupIDMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Duplicate-ID report with output-file settings. Compared with getDuplicateIDAsync, it
        /// adds tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, the file names, copies,
        /// tcBackend and lctelnofen, while the branch and family filters come first in both.
        /// </summary>
        public void getDuplicateIDDosFileAsync(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string p_xmlfile, string lctxtfilename, int tncopies, string tcBackend, string lctelnofen, string p_OutputType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // In two-tier mode, bllDuplicateID serves both this wrapper and
                    // getDuplicateIDAsync, with a new instance built for each call.
                    if (TwoTier)
                        mResult = new BLL.bllDuplicateID(CurrentUserObj).getDuplicateIDDosFile(tnAngleselection, lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, p_xmlfile, lctxtfilename, tncopies, tcBackend, lctelnofen, p_OutputType);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().getDuplicateIDDosFile(tnAngleselection, lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, p_xmlfile, lctxtfilename, tncopies, tcBackend, lctelnofen, p_OutputType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDuplicateIDDosFileCompleted != null) {
                        this.getDuplicateIDDosFileCompleted(this, new getDuplicateIDDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Shares its first five filters and p_OutputType with getDuplicateIDDosFileAsync and
        /// returns the clsZipFile through getDuplicateIDCompleted.
        /// </summary>
        public void getDuplicateIDAsync(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, string p_OutputType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDuplicateID(CurrentUserObj).getDuplicateID(tnAngleselection, lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, p_OutputType);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().getDuplicateID(tnAngleselection, lnEntireBranch, lcBranchcode, lnEntireFamily, lcFamily, p_OutputType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDuplicateIDCompleted != null) {
                        this.getDuplicateIDCompleted(this, new getDuplicateIDCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes no inputs; the cheque details come from BLLUsedUnusedCheque or the service.
        /// </summary>
        public void getusedunusedchequedetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLUsedUnusedCheque(CurrentUserObj).getusedunusedchequedetails();
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().getusedunusedchequedetails();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getusedunusedchequedetailsCompleted != null) {
                        this.getusedunusedchequedetailsCompleted(this, new getusedunusedchequedetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Builds the used/unused cheque file from ctxtFilename, p_OutputType, tnCopies and
        /// telnoFen, using the same BLLUsedUnusedCheque type as getusedunusedchequedetailsAsync.
        /// The two wrappers run independently, so any order between them is left to the caller.
        /// </summary>
        public void getusedunusedDosFileAsync(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BLLUsedUnusedCheque(CurrentUserObj).getusedunusedDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().getusedunusedDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getusedunusedDosFileCompleted != null) {
                        this.getusedunusedDosFileCompleted(this, new getusedunusedDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes CsvFileName unchanged to bllSpanInterestCalculation or the service and reports
        /// the clsZipFile through SpaninterestcalculationCSVCompleted.
        /// </summary>
        public void SpaninterestcalculationCSVAsync(string CsvFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllSpanInterestCalculation(CurrentUserObj).SpaninterestcalculationCSV(CsvFileName);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().SpaninterestcalculationCSV(CsvFileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SpaninterestcalculationCSVCompleted != null) {
                        this.SpaninterestcalculationCSVCompleted(this, new SpaninterestcalculationCSVCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// In two-tier mode, getMasterDetails is served by bllDebtCredtAgeing, the same type used
        /// by getDebtCredtAnalysisAsync and DebtCrdtSaveAsync.
        /// </summary>
        public void getMasterDetailsAsync(string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDebtCredtAgeing(CurrentUserObj).getMasterDetails(Option);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().getMasterDetails(Option);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getMasterDetailsCompleted != null) {
                        this.getMasterDetailsCompleted(this, new getMasterDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Unlike most wrappers, the underlying call also returns values through ref and out
        /// parameters. This method collects them in locals and delivers them with the result in one
        /// event.
        /// </summary>
        public void getDebtCredtAnalysisAsync(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, int tnAgeingasperLD, string tcFirmfilter, string tcActiveClients, string p_Error, string tcColumnHeader, int tnIncludepreviousyear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // p_Error is copied so the callee can update the copy by ref. The caller's own
                // string is never changed, and the updated text reaches the caller only as element
                // 1 of the event results.
                string p_Error_ = p_Error;
                // The out locals start as null so they can still be packed into the event if the
                // call throws before setting them.
                string lcXmlFileName = default(string);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                string tcSebiageingdate = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // tnTotaldays1 to tnTotaldays12 are split around other arguments in the call
                    // rather than grouped, so their positions must be kept exactly when editing
                    // either branch.
                    if (TwoTier)
                        mResult = new BLL.bllDebtCredtAgeing(CurrentUserObj).getDebtCredtAnalysis(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tnAgeingasperLD, tcFirmfilter, tcActiveClients, ref p_Error_, out lcXmlFileName, out RoleButton, out tcSebiageingdate, tcColumnHeader, tnIncludepreviousyear);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().getDebtCredtAnalysis(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tnAgeingasperLD, tcFirmfilter, tcActiveClients, ref p_Error_, out lcXmlFileName, out RoleButton, out tcSebiageingdate, tcColumnHeader, tnIncludepreviousyear);
                }
                catch (System.Exception e) {
                    // After a failure, the event still carries whatever the ref and out locals
                    // hold at this point.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDebtCredtAnalysisCompleted != null) {
                        // Results sit at indexes 0 to 4 in the order mResult, p_Error_,
                        // lcXmlFileName, RoleButton, tcSebiageingdate. After a failure, any of
                        // them may be null, and p_Error_ may still hold the input p_Error.
                        this.getDebtCredtAnalysisCompleted(this, new getDebtCredtAnalysisCompletedEventArgs(new object[] {
                                mResult, p_Error_, lcXmlFileName, RoleButton, tcSebiageingdate}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Saves p_Str and returns a string rather than a clsZipFile. As in
        /// getDebtCredtAnalysisAsync, p_Error goes in by value, and the possibly updated text comes
        /// back as element 1.
        /// </summary>
        public void DebtCrdtSaveAsync(string p_Str, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string p_Error_ = p_Error;
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDebtCredtAgeing(CurrentUserObj).DebtCrdtSave(p_Str, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().DebtCrdtSave(p_Str, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.DebtCrdtSaveCompleted != null) {
                        // Element 0 is the string result and element 1 is the error text; both may
                        // be null or unchanged after an exception.
                        this.DebtCrdtSaveCompleted(this, new DebtCrdtSaveCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Service-only call that returns raw bytes. DocUrl, Offset and BufferSize are passed
        /// through without checks, so the service alone decides what range is returned.
        /// </summary>
        public void DownloadPDFAsync(string DocUrl, long Offset, int BufferSize, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The byte array result is null after an exception, so handlers must check the
                // error before reading it.
                byte[] mResult = default(byte[]);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().DownloadPDF(DocUrl, Offset, BufferSize);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.DownloadPDFCompleted != null) {
                        this.DownloadPDFCompleted(this, new DownloadPDFCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes no arguments and always uses the remote service, even when TwoTier is true.
        /// </summary>
        public void SoftwareTypeLoadAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().SoftwareTypeLoad();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SoftwareTypeLoadCompleted != null) {
                        // Reports the clsZipFile at index 0, or null together with the captured
                        // exception.
                        this.SoftwareTypeLoadCompleted(this, new SoftwareTypeLoadCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}

#pragma warning restore 1591
