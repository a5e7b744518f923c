/*
 * Lets a caller start a report without blocking and receive the answer later as a completion
 * event. Each XAsync method queues a work item on the thread pool. That work item runs the report
 * through an in-process SolvoRa report service when TwoTier is set, or through a client from
 * ServiceFactory.CreateMyReportsClient otherwise. Exceptions are caught and kept rather than
 * thrown, and a finally block posts the matching Completed event to the WPF application dispatcher
 * with the return value, any out or ref values, the caught exception and the caller's userState.
 * The methods share no state, so several calls may run at once and complete in any order.
 */
namespace FenraTo.ReportDataProxy {
    using System;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        
        /// <summary>
        /// Returns at once, and the result arrives later through
        /// getCollateralRegisterPrintCompleted on the dispatcher thread. userState goes back
        /// unchanged in the event args, so a caller can tell overlapping requests apart.
        /// </summary>
        public void getCollateralRegisterPrintAsync(Model.ModBreakupParamSC _Param, object userState = null) {
            // The delegate captures the parameters and its own locals, so each call has its own
            // result and exception slots, which the dispatcher lambda reads after the work
            // finishes.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                     // Both slots start null and stay that way unless the call below or the catch
                     // overwrites them.
                     Model.clsZipFile mResult = null; Exception _Exception = null;
                try {
                    // TwoTier is read on the worker thread when the work item runs, not when the
                    // method is called. If it changes in between, the other path is taken.
                    if (TwoTier)
                         mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getCollateralRegisterPrint(_Param);
                    else
                    {
                         // The remote path asks ServiceFactory for a client inside each work item,
                         // and nothing of it is kept on this object afterwards.
                         var client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getCollateralRegisterPrint(_Param);
                        
                    }
                    // This line is reached only when the call returned without throwing, so a null
                    // error in the event args marks success.
                    _Exception = null;
                }
                catch (Exception _xException)
                {
                    // Any exception from either path is kept here instead of rethrown. An
                    // unhandled exception on a thread pool thread would end the process rather
                    // than reach the caller.
                    _Exception = _xException;
                    // mResult is assigned only after the call returns, so after a throw it is
                    // still null. The result in the args is therefore null whenever the exception
                    // is set.
                    mResult = null;
                }
                finally {
                    // The finally runs on both success and failure, so one completion is posted
                    // per call. BeginInvoke queues the lambda on the WPF dispatcher without
                    // waiting, which needs a running Application whose Current is set. The handler
                    // is null-checked on the UI thread when the lambda runs, so a handler attached
                    // after the call but before dispatch still gets the result. If no handler is
                    // attached, the outcome is dropped.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => { if (getCollateralRegisterPrintCompleted != null) getCollateralRegisterPrintCompleted(this, new getCollateralRegisterPrintCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));}
            } );
        }





        /// <summary>
        /// Follows the same pattern, but with a second output. The remote operation returns the
        /// output type as an out parameter, while the in-process service takes it by ref.
        /// </summary>
        public void GetDosOpbalMasterAsync(string ccboExch, string ccboBranch, string tcfilename, int tncopies, int tnFileType, int nchkentExch, int nchkentBranch, string tcFirmname, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                Model.clsZipFile mResult = null;
                // p_OutputType is declared outside the try so the dispatcher lambda can read it.
                // The catch does not reset it, so a failed call reports whatever value it held
                // when the exception was thrown.
                Exception _Exception = null; string p_OutputType = string.Empty; 
                try
                {
                    // The in-process overload takes p_OutputType by ref as its last argument,
                    // after tcFirmname, while the remote one takes it as its first argument with
                    // out. Keep each argument order matched to its own signature when editing.
                    if (TwoTier)
                         mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetDosOpbalMaster(ccboExch, ccboBranch, tcfilename, tncopies, tnFileType, nchkentExch, nchkentBranch, tcFirmname, ref p_OutputType);
                    else
                    {
                        var client = ServiceFactory.CreateMyReportsClient();
                        // On the remote path the call assigns the out value, so after a normal
                        // return p_OutputType holds what the service sent back.
                        mResult = client.GetDosOpbalMaster(out p_OutputType, ccboExch, ccboBranch, tcfilename, tncopies, tnFileType, nchkentExch, nchkentBranch, tcFirmname);
                    }
                    _Exception = null;
                }
                catch (Exception _xException)
                {
                    _Exception = _xException;
                    mResult = null;
                }
                finally {
                    // The results array is handed to GetDosOpbalMasterCompletedEventArgs in a
                    // fixed order, with index 0 the zip file object and index 1 the output type
                    // string. This order must match how that args class reads its results.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                        if (GetDosOpbalMasterCompleted != null)
                            GetDosOpbalMasterCompleted(this, new GetDosOpbalMasterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                    }));
                }
            });
        }






        
        /// <summary>
        /// The same eighteen report values go to both paths in the same order. Only p_OutputType
        /// moves: the in-process call takes it by ref between tcRegionfilter and p_XmlFileName,
        /// while the remote call takes it as its leading out argument.
        /// </summary>
        public void getcashbankdetailsAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string p_XmlFileName, string lcDosFileName, int tnCopies, string ctxtFileName, int tncopgReportoutput, string tcPreFinYear, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                Model.clsZipFile mResult = null;
                // The try opens on this line. p_OutputType sits outside it so the finally block's
                // lambda can capture it.
                Exception _Exception = null; string p_OutputType = string.Empty; try
                {
                    // Choosing the path inside the try means a failure to construct the in-process
                    // service is also caught and reported through the event.
                    if (TwoTier)
                         mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getcashbankdetails(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, ref p_OutputType, p_XmlFileName, lcDosFileName, tnCopies, ctxtFileName, tncopgReportoutput, tcPreFinYear); 
                    else
                    {
                        var client = ServiceFactory.CreateMyReportsClient();
                        // The remote signature lists out p_OutputType first, ahead of the eighteen
                        // inputs, so adding a parameter means placing it differently in the two
                        // calls.
                        mResult = client.getcashbankdetails(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, p_XmlFileName, lcDosFileName, tnCopies, ctxtFileName, tncopgReportoutput, tcPreFinYear);
                        
                    }
                    _Exception = null;
                }
                catch (Exception _xException)
                {
                    _Exception = _xException;
                    mResult = null;
                }
                finally {
                    // Posts a two-element result: index 0 is the zip file object and index 1 is
                    // p_OutputType. On failure index 0 is null and the exception travels in the
                    // args.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => { if (getcashbankdetailsCompleted != null) getcashbankdetailsCompleted(this, new getcashbankdetailsCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState)); }));
                }
            }
            );
        }
        
        
        
        
        
        
        /// <summary>
        /// This is the smallest call of the output-type kind: four report values plus the output
        /// type, which comes back by ref in-process and by out remotely.
        /// </summary>
        public void getDosNarrMastAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                 Model.clsZipFile mResult = null; Exception _Exception = null;
                // p_OutputType is declared outside the try so the finally lambda can read it. As
                // with the other output-type calls, the catch leaves it as it was.
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                         mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getDosNarrMast(tcfilename, tncopies, tnFileType, tcFirmname, ref p_OutputType);
                    else
                    {
                        var client = ServiceFactory.CreateMyReportsClient();
                         // The out argument comes first here, while the in-process call puts the
                         // ref argument last. The four inputs keep the same order in both calls.
                         mResult = client.getDosNarrMast(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);
                       
                    }
                    _Exception = null;
                }
                catch (Exception _xException)
                {
                    _Exception = _xException;
                    mResult = null;
                }
                finally {
                    // Posts mResult at index 0 and p_OutputType at index 1, in the order
                    // getDosNarrMastCompletedEventArgs receives them.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => { if (getDosNarrMastCompleted != null) getDosNarrMastCompleted(this, new getDosNarrMastCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState)); }));
                }
            }
            );
        }
        
        
        
        /// <summary>
        /// Every argument except userState passes straight through, in the same order, to both
        /// paths. There is no out or ref value, so the completion carries only the zip file object.
        /// </summary>
        public void getBrokerageAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, int tnEntireproduct, string tcProductfilter, string lcReportOutput, string OptionType, string tcStartclientname, string tcEndclientname, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                 // Only two captured slots are needed, because the report returns nothing beyond
                 // its zip file object.
                 Model.clsZipFile mResult = null; Exception _Exception = null;
                try
                {
                    // The two calls take identical argument lists, so a new report parameter must
                    // be added to both or the two tiers will diverge.
                    if (TwoTier)
                         mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getBrokerage(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, tnEntireproduct, tcProductfilter, lcReportOutput, OptionType, tcStartclientname, tcEndclientname);
                    else
                    {
                        var client = ServiceFactory.CreateMyReportsClient();
                         mResult = client.getBrokerage(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, tnEntireproduct, tcProductfilter, lcReportOutput, OptionType, tcStartclientname, tcEndclientname);
                        
                    }
                    _Exception = null;
                }
                catch (Exception _xException)
                {
                    _Exception = _xException;
                    mResult = null;
                }
                finally {
                    // Posts a one-element result array holding the zip file object, which is null
                    // if the call threw.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => { if (getBrokerageCompleted != null) getBrokerageCompleted(this, new getBrokerageCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
                }
            }
            );
        }
        
        
        /// <summary>
        /// Runs the exposure report with three dates and zone, region and branch filters. The
        /// argument list is the same for both paths and there are no extra outputs.
        /// </summary>
        public void getNbfcExpoAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate {
                Model.clsZipFile mResult = null; Exception _Exception = null;
                 try
                {
                    if (TwoTier)
                         mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getNbfcExpo(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring);
                    else
                    {
                        var client = ServiceFactory.CreateMyReportsClient();
                        // Mirrors the in-process call argument for argument. Only the object that
                        // serves the request differs.
                        mResult = client.getNbfcExpo(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring);
                        
                    }
                    _Exception = null;
                }
                catch (Exception _xException)
                {
                    _Exception = _xException;
                    mResult = null;
                }
                finally {
                    // Posts one result, the zip file object, together with any caught exception
                    // and userState.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => { if (getNbfcExpoCompleted != null) getNbfcExpoCompleted(this, new getNbfcExpoCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
                }
            }
            );
        }

        
        /// <summary>
        /// Unlike the calls above, this one returns a string rather than a zip file object. The two
        /// model objects and tnReportOutput are passed as they are, without copying or checks here.
        /// </summary>
        public void GetCashSegmentReportAsync(Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, string tnReportOutput, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate { 
                // mResult is typed as string for this report and stays null on failure.
                string mResult = null; Exception _Exception = null; 
                try
                {
                    // Both tiers receive the same three arguments in the same order.
                    if (TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetCashSegmentReport(objCashSegmentFilterCriteria, _listParam, tnReportOutput);
                    else
                    {
                        var client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetCashSegmentReport(objCashSegmentFilterCriteria, _listParam, tnReportOutput);
                        
                    }
                    _Exception = null;
                }
                catch (Exception _xException)
                {
                    _Exception = _xException;
                    mResult = null;
                }
                finally
                {
                    // Posts the string result alone at index 0 of the results array.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => { if (GetCashSegmentReportCompleted != null) GetCashSegmentReportCompleted(this, new GetCashSegmentReportCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
                }
            });
        }
        
        
        /// <summary>
        /// Thirty report values go to both paths in the same order. The in-process call appends a
        /// literal 1 after tnExcludeOptionsbf, which the remote call does not send.
        /// </summary>
        public void getCashSegmentDetailsAsync(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate { 
                string mResult = null; Exception _Exception = null;
                 try
                {
                    // The trailing 1 is passed only on this path. The remote signature has no
                    // matching parameter, so it is not forwarded there.
                    if (TwoTier)
                         mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getCashSegmentDetails(tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnReportOutput, IncludeCharges, tnExcludeOptionsbf, 1);
                    else
                    {
                        var client = ServiceFactory.CreateMyReportsClient();
                         mResult = client.getCashSegmentDetails(tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnReportOutput, IncludeCharges, tnExcludeOptionsbf);
                        
                    }
                    _Exception = null;
                }
                catch (Exception _xException)
                 {
                    _Exception = _xException;
                     mResult = null;
                 }
                 finally {
                    // Posts the string result at index 0. A handler sees null there whenever the
                    // exception is set.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => { if (getCashSegmentDetailsCompleted != null) getCashSegmentDetailsCompleted(this, new getCashSegmentDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
                }
            } );
        }

        
        /// <summary>
        /// Passes the two model objects and three settings through. As with
        /// getCashSegmentDetailsAsync, the in-process call appends a literal 1 that the remote call
        /// does not take.
        /// </summary>
        public void ExportNetPositionRptAsync(Model.CashSegmentClientEntitySC objGlobalReport, Model.CashSegListParam _listParam, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf, object userState = null) {
            System.Threading.ThreadPool.QueueUserWorkItem(delegate { string mResult = null; Exception _Exception = null;
                 try
                {
                    // The selection of tier happens per call inside the work item, as in every
                    // method here.
                    if (TwoTier)
                         mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).ExportNetPositionRpt(objGlobalReport, _listParam, tnReportOutput, IncludeCharges, tnExcludeOptionsbf, 1);
                    else
                    {
                        var client = ServiceFactory.CreateMyReportsClient();
                         mResult = client.ExportNetPositionRpt(objGlobalReport, _listParam, tnReportOutput, IncludeCharges, tnExcludeOptionsbf);
                        
                    }
                    _Exception = null;
                } 
                 catch (Exception _xException)
                 {
                    _Exception = _xException;
                    mResult = null;}
                 finally {
                    // Posts the string result at index 0 with any caught exception. The flag after
                    // the exception is always false in these calls.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => { if (ExportNetPositionRptCompleted != null) ExportNetPositionRptCompleted(this, new ExportNetPositionRptCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));   }));
                }
            } 
            );
        }
        
        
        /// <summary>
        /// Builds a PDF-related result from company details, a byte array and filter strings. The
        /// from and to dates arrive as strings and are passed on unparsed, so their format is
        /// whatever the caller supplies.
        /// </summary>
        public void CostBaseEtrPdfAsync(string pcTelnoFen, string lcFinancialYear, string CompanyAdd1, string CompanyAdd2, byte[] CustomeParameter, string tcFileName, string tcReportType, string tcExchange, string tcBookType, string tdFromdate, string tdTodate, object userState = null) {
            // The byte array is captured by reference along with the strings. Changes the caller
            // makes to it before the work item runs would be seen by the report.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate { string mResult = null; Exception _Exception = null;
                 try
                 {
                    if (TwoTier)
                         mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).CostBaseEtrPdf(pcTelnoFen, lcFinancialYear, CompanyAdd1, CompanyAdd2, CustomeParameter, tcFileName, tcReportType, tcExchange, tcBookType, tdFromdate, tdTodate);
                    else
                    {
                        var client = ServiceFactory.CreateMyReportsClient();
                         mResult = client.CostBaseEtrPdf(pcTelnoFen, lcFinancialYear, CompanyAdd1, CompanyAdd2, CustomeParameter, tcFileName, tcReportType, tcExchange, tcBookType, tdFromdate, tdTodate);
                        
                    }
                    _Exception = null;
                } 
                catch (Exception _xException)
                {
                    _Exception = _xException;
                    mResult = null;}
                finally {
                    // The closing braces for the lambda, the finally and the delegate share the
                    // next line. Keep them balanced when adding statements here.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => { if (CostBaseEtrPdfCompleted != null) CostBaseEtrPdfCompleted(this, new CostBaseEtrPdfCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                })); }}
            );
        }
        
        
        /// <summary>
        /// Returns a string plus a file extension. The in-process call receives FileExt by ref
        /// followed by the literals 0, "", "" and 0, which the remote call does not send.
        /// </summary>
        public void getCashSegmentCostBasisRptAsync(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, int tnShowPendingTrades, object userState = null) {
            // FileExt starts as the empty string, lives outside the try so the lambda can read it,
            // and is not reset in the catch.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate { string mResult = null; Exception _Exception = null; string FileExt = string.Empty;
                 try
                {
                    // The argument list matches the remote one up to tnShowPendingTrades. After
                    // that the in-process overload takes ref FileExt and four more fixed values.
                    if (TwoTier)
                         mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getCashSegmentCostBasisRpt(tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnShowPendingTrades, ref FileExt, 0, "", "", 0);
                    else
                    {
                        var client = ServiceFactory.CreateMyReportsClient();
                        // Here FileExt is the first argument, as out, and the remote call assigns
                        // it on a normal return.
                        mResult = client.getCashSegmentCostBasisRpt(out FileExt, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnShowPendingTrades);
                        
                    }
                    _Exception = null;
                }
                 catch (Exception _xException)
                 {
                    _Exception = _xException;
                    mResult = null;
                }
                finally
                {
                    // Posts the string result at index 0 and FileExt at index 1, in that order.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => { if (getCashSegmentCostBasisRptCompleted != null)
                    getCashSegmentCostBasisRptCompleted(this, new getCashSegmentCostBasisRptCompletedEventArgs(new object[] { mResult, FileExt }, _Exception, false, userState));
                })); }}
            );
        }
        
        
        /// <summary>
        /// Produces a bill report string plus five further outputs: two lists, two flags and a zip
        /// file object. All of them travel back in the completion args.
        /// </summary>
        public void getClientBillRptAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, string OptionType, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, int tnClearbalance, int tnProductcode, object userState = null) {
            // The extra outputs start as null lists, false flags and a null zip file. None of them
            // is reset in the catch, so on failure the args carry whatever values they held at the
            // throw.
            System.Threading.ThreadPool.QueueUserWorkItem(delegate { string mResult = null; Exception _Exception = null;System.Collections.Generic.List<Model.GetSebiRegJurisdiction> lstSebiRegNo = null; System.Collections.Generic.List<Model.CashTransactionSegSC> listSummaryInfo = null; bool CashBill = false; bool DerivateBill = false; Model.clsZipFile loXMLFile = null;
                 try
                 {
                    // The in-process overload takes the five outputs by ref at different places.
                    // lstSebiRegNo and listSummaryInfo come after tdEndDate, CashBill and
                    // DerivateBill after OptionType, and loXMLFile after tnProductcode, followed
                    // by a literal 1.
                    if (TwoTier)
                         mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getClientBillRpt(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, BillFilterString, SortingBy, EntireClients, tnEntireDates, tdStartDate, tdEndDate, ref lstSebiRegNo, ref listSummaryInfo, tnIgnoreConfirm, OptionType, ref CashBill, ref DerivateBill, objClientBillFilterCriteria, tnClearbalance, tnProductcode, ref loXMLFile, 1);
                    else
                    {
                        var client = ServiceFactory.CreateMyReportsClient();
                         // The remote call takes all five outputs first, as out, in the order
                         // lstSebiRegNo, listSummaryInfo, CashBill, DerivateBill, loXMLFile, then
                         // the inputs in their usual order.
                         mResult = client.getClientBillRpt(out lstSebiRegNo, out listSummaryInfo, out CashBill, out DerivateBill, out loXMLFile, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, BillFilterString, SortingBy, EntireClients, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, OptionType, objClientBillFilterCriteria, tnClearbalance, tnProductcode);
                    }
                     _Exception = null; 
                 }
                 catch (Exception _xException)
                 {
                     _Exception = _xException; 
                     mResult = null;
                 }
                 finally { 
                    // Posts a six-element array: 0 the string, 1 lstSebiRegNo, 2 listSummaryInfo,
                    // 3 CashBill, 4 DerivateBill, 5 loXMLFile. The two flags are boxed, so the
                    // args must unbox elements 3 and 4 as bool.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => { if (getClientBillRptCompleted != null)
                    getClientBillRptCompleted(this, new getClientBillRptCompletedEventArgs(new object[] { mResult, lstSebiRegNo, listSummaryInfo, CashBill, DerivateBill, loXMLFile }, _Exception, false, userState));
                })); }}
            );
        }
    }
}
