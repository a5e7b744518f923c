/*
 * Adds fire-and-forget wrappers to the MISReportsService proxy for brokerage, export, static-data
 * and risk-template operations. Most wrappers queue a thread-pool task that calls the matching
 * operation on the base channel. The returned value and any exception stay inside that task, and
 * the method returns to its caller at once. SpanIntCalFillDetailsAsync, ArbitrageinterestAsync and
 * GetClientRiskTemplateAsync instead collect the result, out values and any exception, then hand
 * them to the WPF dispatcher, which raises the matching Completed event on the UI thread. Calls
 * share only the instance's channel, the TwoTier flag and CurrentUserObj, and tasks started one
 * after another may run and finish in any order.
 */
namespace FenraTo.MISReportProxy {
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MISReportProxy.MISReportsService>, FenraTo.MISReportProxy.MISReportsService
    {
        
        /// <summary>
        /// Returns as soon as Task.Factory.StartNew has queued the delegate, so the SaveLayoutGrid
        /// call runs later on a thread-pool thread using the fileName captured here.
        /// </summary>
        public void SaveLayoutGridAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // An exception thrown by the channel call is caught by the handler below and
                    // goes no further than this task.
                    base.Channel.SaveLayoutGrid(fileName);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Uses its own task, just like SaveLayoutGridAsync, so a delete started right after a save
        /// on the same file name is not ordered behind that save.
        /// </summary>
        public void DeleteLayoutGridAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.DeleteLayoutGrid(fileName);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// The DateTime and int arguments are value copies taken when this method runs, so later
        /// changes by the caller cannot alter the queued request; the three filter strings are
        /// forwarded exactly as given, including null.
        /// </summary>
        public void CTCLTerminalBrokAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.CTCLTerminalBrok(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Both filter strings reach getCTCLMasterDetails unchanged, and whatever that call returns
        /// is not handed back to the caller.
        /// </summary>
        public void getCTCLMasterDetailsAsync(string lcProductFirmFilter, string lcBranchFirmFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getCTCLMasterDetails(lcProductFirmFilter, lcBranchFirmFilter);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Has the same six-parameter shape as CTCLTerminalBrokAsync and forwards the values in the
        /// same positions.
        /// </summary>
        public void FamilycrossmonthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.Familycrossmonth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// DalvezoInterfaceAsync and ExportDalvezoInterfaceAsync run independently. Calling one
        /// right after the other does not make the second wait for the first.
        /// </summary>
        public void DalvezoInterfaceAsync(string tcFirmNumber, System.DateTime tdStartDate, System.DateTime tdEndDate, object userState = null) {
            // StartNew with no scheduler argument uses the default scheduler, so the channel call
            // runs on a pool thread and not on the caller's thread.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.DalvezoInterface(tcFirmNumber, tdStartDate, tdEndDate);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        public void ExportDalvezoInterfaceAsync(string tcFirmNumber, System.DateTime tdStartDate, System.DateTime tdEndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.ExportDalvezoInterface(tcFirmNumber, tdStartDate, tdEndDate);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Takes nothing but userState, and the value returned by getDataCategory stays inside the
        /// task.
        /// </summary>
        public void getDataCategoryAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getDataCategory();
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// FileName is captured by the delegate and passed unchanged to DownloadZip when the task
        /// runs.
        /// </summary>
        public void DownloadZipAsync(string FileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.DownloadZip(FileName);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// The six double values are positional. They reach Fambreakupbrokmth as first through
        /// sixth in the order written, so swapping two of them at a call site changes the request
        /// without any compile error.
        /// </summary>
        public void FambreakupbrokmthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.Fambreakupbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Has the same argument shape as CTCLTerminalBrokAsync, with tnInclstkprice forwarded as
        /// an int without change.
        /// </summary>
        public void IntrobrokmthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.Introbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Carries the same six positional doubles as FambreakupbrokmthAsync, in the same order, to
        /// Introbrokcompmth.
        /// </summary>
        public void IntrobrokcompmthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.Introbrokcompmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Forwards the same six values, in the same positions, as IntrobrokmthAsync, this time to
        /// Introcrossmonth.
        /// </summary>
        public void IntrocrossmonthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.Introcrossmonth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Passes the six doubles in first-to-sixth order, exactly as FambreakupbrokmthAsync does.
        /// </summary>
        public void IntrobreakupbrokmthAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.Introbreakupbrokmth(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnFirstbrok, tnSecondbrok, tnThirdbrok, tnFourthbrok, tnFifthbrok, tnSixthbrok);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Forwards a long positional list straight to getValtetoScheduler. Many neighbouring
        /// parameters share a type, such as runs of int flags, several doubles and four DateTimes,
        /// so the compiler cannot catch a misplaced argument, and this list must match the channel
        /// signature slot for slot.
        /// </summary>
        public void getValtetoSchedulerAsync(string tcDatacriteria, string tcFirmfilter, System.DateTime tdPoadate, string tcStockfile, string tcPoafile, string tcFilepath, string tcFirmnumber, string tcFinancialyear, string tcExportdatafor, int tnPoaSeperateFile, int tnTodelben, int tnPoaseperatefile, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnBranchsort, int tnEntirestock, int tnExternalpoa, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnNriclearstocks, int tnIgnoreprovider, int tnPersonalhaircut, int tnIncludemarginstock, int tnIscollateral, int tnProductenabled, int tnCostaverageprice, int tnIgnoreSebimtfmarginstock, int tnStockbifurcation, int tnGlobalaverageprice, int tnPortfolioprice, int tnPoabankseperatefile, double tnPoabankhaircut, int tnClearstocksfornonpoa, int tnAboveage, int tnVaratcfhaircut, int tnPledgeinvocation, string tcExchangeoperation, System.DateTime tdTransactiondate, int tnIgnoreofferforbuy, System.DateTime tdTranminusdate, int tnPledgenosell, int tnIncludenonpoa, int tnIgnorecusastocks, double tnSarsforsalehaircut, System.DateTime tdEndTransactiondate, int tnIncludenonpoafreestocks, int tnIgnoreSebimtf, int tnOnlybencusaccount, int tnFastmethod, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // tnPoaSeperateFile and tnPoaseperatefile are separate parameters whose names
                    // differ only in letter case; they fill the tenth and twelfth slots
                    // respectively.
                    base.Channel.getValtetoScheduler(tcDatacriteria, tcFirmfilter, tdPoadate, tcStockfile, tcPoafile, tcFilepath, tcFirmnumber, tcFinancialyear, tcExportdatafor, tnPoaSeperateFile, tnTodelben, tnPoaseperatefile, tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnBranchsort, tnEntirestock, tnExternalpoa, tnDeducttodayqty, tnStocklogic, tnCfshaircut, tnNriclearstocks, tnIgnoreprovider, tnPersonalhaircut, tnIncludemarginstock, tnIscollateral, tnProductenabled, tnCostaverageprice, tnIgnoreSebimtfmarginstock, tnStockbifurcation, tnGlobalaverageprice, tnPortfolioprice, tnPoabankseperatefile, tnPoabankhaircut, tnClearstocksfornonpoa, tnAboveage, tnVaratcfhaircut, tnPledgeinvocation, tcExchangeoperation, tdTransactiondate, tnIgnoreofferforbuy, tdTranminusdate, tnPledgenosell, tnIncludenonpoa, tnIgnorecusastocks, tnSarsforsalehaircut, tdEndTransactiondate, tnIncludenonpoafreestocks, tnIgnoreSebimtf, tnOnlybencusaccount, tnFastmethod);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// The int tncommodity and the client-list string are forwarded unchanged, together with
        /// the firm number and date range.
        /// </summary>
        public void OutSourceStaticAsync(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdTodate, int tncommodity, string tcImportClientList, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.OutSourceStatic(tcfirmnumber, tdFromdate, tdTodate, tncommodity, tcImportClientList);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// No inputs besides userState, and the result of GetFirmList is not returned to the
        /// caller.
        /// </summary>
        public void GetFirmListAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetFirmList();
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Because the value returned by GetTransactionlessdate stays inside this task, nothing
        /// from it can reach OutSourceStaticSummaryAsync; a caller needing that date must get it
        /// another way.
        /// </summary>
        public void GetTransactionlessdateAsync(string tcfirmnumber, System.DateTime tdfromdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetTransactionlessdate(tcfirmnumber, tdfromdate);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// tdLessdate is supplied by the caller and passed in third position, between tdFromdate
        /// and the file-format string.
        /// </summary>
        public void OutSourceStaticSummaryAsync(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdLessdate, string tcFileformat, int tnCommodity, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.OutSourceStaticSummary(tcfirmnumber, tdFromdate, tdLessdate, tcFileformat, tnCommodity);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Takes the OutSourceStaticAsync arguments plus tnBounceContract and FileFormat, which are
        /// appended after them in that order.
        /// </summary>
        public void OutSourceStaticnewformatAsync(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdTodate, int tncommodity, string tcImportClientList, int tnBounceContract, string FileFormat, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.OutSourceStaticnewformat(tcfirmnumber, tdFromdate, tdTodate, tncommodity, tcImportClientList, tnBounceContract, FileFormat);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// tnEntireFirm is an int flag passed next to tcFirmfilter, and both are forwarded without
        /// any check.
        /// </summary>
        public void DuplicateMobileDetailsAsync(string tcFirmfilter, int tnEntireFirm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.DuplicateMobileDetails(tcFirmfilter, tnEntireFirm);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Has the same two-argument shape as DuplicateMobileDetailsAsync but calls
        /// DuplicateEmailDetails.
        /// </summary>
        public void DuplicateEmailDetailsAsync(string tcFirmfilter, int tnEntireFirm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.DuplicateEmailDetails(tcFirmfilter, tnEntireFirm);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Parameterless apart from userState, and it runs FirmDetails on a pool thread.
        /// </summary>
        public void FirmDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.FirmDetails();
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// The two dates are passed in start-then-end order, and no check here stops an end date
        /// earlier than the start.
        /// </summary>
        public void getHRRTReportAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getHRRTReport(tdStartdate, tdEnddate);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Unlike the wrappers above, this one reports back to the caller: it runs the call on a
        /// pool thread, then raises SpanIntCalFillDetailsCompleted on the UI dispatcher with the
        /// result, the out list and any exception.
        /// </summary>
        public void SpanIntCalFillDetailsAsync(string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // These locals are declared outside the try so the dispatcher lambda can read them
                // after a failure; in that case they keep their defaults, which are null for both.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Goes through a client obtained from ServiceFactory rather than base.Channel,
                    // and unlike its two siblings it has no TwoTier branch.
                    mResult = ServiceFactory.CreateMISReportsClient().SpanIntCalFillDetails(tcOptionType, out RoleButton);
                }
                catch (System.Exception e) {
                    // The exception is kept and passed on in the event args instead of being
                    // rethrown, so handlers must check it before using the result.
                    _Exception = e;
                }
                // BeginInvoke only queues the lambda, so the pool task ends without waiting;
                // handlers run later on the dispatcher thread, where they can touch WPF controls.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // If no handler is attached when the dispatcher runs this lambda, the result
                    // and any stored exception are discarded.
                    if (this.SpanIntCalFillDetailsCompleted != null) {
                        // The result array holds mResult first and RoleButton second, and code
                        // reading the args by index depends on that order.
                        this.SpanIntCalFillDetailsCompleted(this, new SpanIntCalFillDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Follows the same report-back pattern as SpanIntCalFillDetailsAsync, with CsvFileName as
        /// the out value and a choice between local and remote execution.
        /// </summary>
        public void ArbitrageinterestAsync(int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, string tcFirmFilter, string tcClientfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null if the call throws before setting it, and that null still goes into
                // the completed args.
                string CsvFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // When TwoTier is true the work runs in-process through bllArbitrageInterest
                    // built with CurrentUserObj; otherwise it goes through a ServiceFactory
                    // client. Both paths fill CsvFileName through the same out parameter and take
                    // the remaining arguments in the same order.
                    if (TwoTier)
                        mResult = new BLL.bllArbitrageInterest(CurrentUserObj).Arbitrageinterest(out CsvFileName, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tcFirmFilter, tcClientfilter);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().Arbitrageinterest(out CsvFileName, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tcFirmFilter, tcClientfilter);
                }
                catch (System.Exception e) {
                    // Kept for the event args, which are raised whether or not the call succeeded.
                    _Exception = e;
                }
                // Marshals the outcome to the application's dispatcher, just as
                // SpanIntCalFillDetailsAsync does.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ArbitrageinterestCompleted != null) {
                        // Array order is mResult then CsvFileName.
                        this.ArbitrageinterestCompleted(this, new ArbitrageinterestCompletedEventArgs(new object[] {
                                mResult, CsvFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same six-argument shape as CTCLTerminalBrokAsync, with the result of
        /// getInstturnbrokerage left inside the task.
        /// </summary>
        public void getInstturnbrokerageAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.getInstturnbrokerage(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// RecordNum may be null and is forwarded as it is, together with AllRecords. Both
        /// execution paths receive the pair unchanged, and any handling of null is left to the
        /// callee.
        /// </summary>
        public void GetClientRiskTemplateAsync(System.Nullable<int> RecordNum, bool AllRecords, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // count starts at 0, so a failed call reports a count of 0 alongside the
                // exception.
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // As in ArbitrageinterestAsync, TwoTier chooses between an in-process
                    // bllClientRiskTemplate built with CurrentUserObj and a ServiceFactory client,
                    // and both paths fill count and RoleButton through out parameters.
                    if (TwoTier)
                        mResult = new BLL.bllClientRiskTemplate(CurrentUserObj).GetClientRiskTemplate(out count, RecordNum, AllRecords, out RoleButton);
                    else
                        mResult = ServiceFactory.CreateMISReportsClient().GetClientRiskTemplate(out count, RecordNum, AllRecords, out RoleButton);
                }
                catch (System.Exception e) {
                    // Stored so the Completed event can report it instead of letting the pool task
                    // fault.
                    _Exception = e;
                }
                // The event is raised later on the dispatcher thread, after the pool task has
                // already finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetClientRiskTemplateCompleted != null) {
                        // The array holds three entries in the order mResult, count (boxed as an
                        // object) and RoleButton.
                        this.GetClientRiskTemplateCompleted(this, new GetClientRiskTemplateCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Parameterless wrapper; the value returned by GetMarginType stays inside the task.
        /// </summary>
        public void GetMarginTypeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetMarginType();
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Same parameterless shape as GetMarginTypeAsync, this time for GetRiskID.
        /// </summary>
        public void GetRiskIDAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    base.Channel.GetRiskID();
                }
                catch (System.Exception e) {
                }
            });
        }
        
        /// <summary>
        /// Takes 24 positional values. Each tnEntire int is followed by its matching filter string
        /// (zone, region, branch and product), and the pairs are forwarded in that order, so
        /// misplacing a flag and a string of the same type would go unnoticed by the compiler.
        /// </summary>
        public void getExtraLeviesAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, int tnEntireproduct, string tnProductcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                try {
                    // The argument order here matches the parameter list slot for slot;
                    // tnProductcode is declared as a string and is passed on as one.
                    base.Channel.getExtraLevies(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tnEntireproduct, tnProductcode);
                }
                catch (System.Exception e) {
                }
            });
        }
    }
}
