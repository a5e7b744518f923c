/*
 * Gives each report operation an asynchronous form that either runs the business-layer code
 * in-process or calls the remote reports service, then reports back through a Completed event.
 * Every method follows one shape: it starts a task and returns without waiting. Inside the task,
 * this.TwoTier chooses between a new BLL object built from this.CurrentUserObj and a fresh client
 * from ServiceFactory.CreateMainReportsClient(). Any exception from either path is caught and kept
 * instead of thrown. When the work ends, the outcome is queued onto the dispatcher of
 * System.Windows.Application.Current, so handlers run on the interface thread, with the main
 * result first in the results array and any extra outputs after it.
 */
namespace FenraTo.MainReportProxy {
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MainReportProxy.MainReportsService>, FenraTo.MainReportProxy.MainReportsService {
        

        /// <summary>
        /// Returns at once; the multi-firm trial balance file arrives later through
        /// getMultiTrialDosFileCompleted. In-process it calls BLLTrialBalance.getMultiFirmDosFile,
        /// and remotely it calls the service's getMultiTrialDosFile, with the same arguments in the
        /// same order. A parameter added here must be added to both calls in the matching position.
        /// </summary>
        public void getMultiTrialDosFileAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string _ChkBreakup, string lcReportType, string PreFinancialYear, object userState=null) {
            // The work runs on a task so the caller is not blocked by the report build or the
            // network call. The task itself is never returned, so the Completed event is the only
            // way to learn the outcome.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Captured by the dispatcher callback below. It stays null on success; on failure
                // it carries the caught exception to subscribers in place of a thrown one.
                System.Exception _Exception = null;
                // Stays null if either call throws, so a handler must check the error before using
                // the result.
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier picks the in-process path; when it is false, the request goes over a
                    // service client instead. The flag is read when the task runs, not when the
                    // method is called.
                    if (this.TwoTier) {
                        // A new business object is built for each request rather than kept on this
                        // client.
                        mResult = new BLL.BLLTrialBalance(this.CurrentUserObj).getMultiFirmDosFile(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, _ChkBreakup, lcReportType, PreFinancialYear);
                    } else {
                        // A separate client comes from the factory for the remote call, so this
                        // instance only starts the work and raises the event; it does not carry
                        // the request itself.
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        // Synchronous call on the worker task: the task waits here until the
                        // service replies or fails.
                        mResult = client.getMultiTrialDosFile(tnDatasessionid, tdStartdate, tdEnddate, tnAngleselection, tcDbfalias, tcBackend, tcHavingfilter, tnGreaterthanzero, tcMainstring, tcSubstring, tcProductfilter, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchFilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, _ChkBreakup, lcReportType, PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    // Any exception type lands here, including failures of the factory or of the
                    // business layer, so nothing escapes the task and the result stays null.
                    _Exception = ex;
                }
                // BeginInvoke queues the callback and does not wait, so the task ends right after.
                // Handlers then run on the thread that owns the application's dispatcher, where
                // touching interface controls is allowed.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event is checked on the interface thread when the callback runs. If it
                    // has no subscriber then, the result and any error are dropped without notice.
                    if ((this.getMultiTrialDosFileCompleted != null)) {
                        // The third argument is false here and in every method of this class, so
                        // no path reports a cancelled call. The results array holds only the zip
                        // file, at index 0.
                        this.getMultiTrialDosFileCompleted(this, new getMultiTrialDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Same pattern as the multi-firm method, for the file built by
        /// BLLTrialBalance.getCurForthDosFile locally or by the service's getCurForthDosFile
        /// remotely, ending in getCurForthDosFileCompleted.
        /// </summary>
        public void getCurForthDosFileAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, System.DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportType, string StatusOrder, int tnIncludeholidays, string PreFinancialYear, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // On this path the backend argument is the literal "Oracle" and tcBackend
                        // is not passed; only the remote call below forwards tcBackend. In
                        // two-tier mode the business layer therefore gets "Oracle" whatever the
                        // caller supplies.
                        mResult = new BLL.BLLTrialBalance(this.CurrentUserObj).getCurForthDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, "Oracle", tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, lcReportType, StatusOrder, tnIncludeholidays, PreFinancialYear);
                    } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        // Argument order matches the in-process call, except that tcBackend sits
                        // in the slot where that call has the fixed backend name.
                        mResult = serviceClient.getCurForthDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tdLastdate, tnIgnoreExchange, tcSegmentselection, tcFirmFilter, tcProductfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntirebranch, tcBranchfilter, tnEntireexchange, tcExchangecode, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, BalanceCheck, gcSetupDate, gcSetupTime, lcReportNo, lcReportType, StatusOrder, tnIncludeholidays, PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Raised on the interface thread. Subscribers receive the this instance as
                    // sender and the caller's userState unchanged, so they can match a reply to
                    // the request that started it.
                    if ((this.getCurForthDosFileCompleted != null)) {
                        this.getCurForthDosFileCompleted(this, new getCurForthDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Fetches the client list for bill printing. Here userState comes before tlPrintatho and
        /// both are optional, so a caller setting only tlPrintatho must name it.
        /// </summary>
        public void getClientBillListAsync(int _Angleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, object userState=null, bool tlPrintatho=false) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // In-process, the business object is built from this.CurrentUserObj, so
                        // it acts for whichever user is current when the worker runs.
                        mResult = new BLL.bllClientBill(this.CurrentUserObj).getClientList(_Angleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tlPrintatho);
                    } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        // Both paths receive the same nine arguments in the same order, with
                        // tlPrintatho last.
                        mResult = serviceClient.getClientBillList(_Angleselection, _Ordercriteria, tcBillFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, tlPrintatho);
                    }
                } catch (System.Exception ex) {
                    // As in the other methods, the error goes to getClientBillListCompleted rather
                    // than being rethrown.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getClientBillListCompleted != null)) {
                        // Subscribers read the list from index 0 of the results array; after an
                        // error that slot is null.
                        this.getClientBillListCompleted(this, new getClientBillListCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Builds client bills and returns, besides the zip file, a list of jurisdiction entries
        /// and a file name. CclpostingCheck and userState are both optional, so a positional caller
        /// must supply CclpostingCheck before it can pass a userState.
        /// </summary>
        public void GetClientBillAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, int tnProductcode, bool CclpostingCheck=false, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Filled by the callee, through ref on the in-process path and through out on the
                // remote path. It starts as null so it has a definite value for the ref call and
                // for the callback if the call fails.
                System.Collections.Generic.List<Model.GetSebiRegJurisdiction> listSebiRegno = null;
                // Starts empty for the same reason; after an error it may still hold this starting
                // value rather than a real file name.
                string XmlFilename = string.Empty;
                try {
                    if (this.TwoTier) {
                        // Here the two outputs are ref arguments placed among the inputs, one
                        // after tdEndDate and one after tnIgnoreConfirm. The remote signature puts
                        // them first as out parameters, so the two calls differ in order even
                        // though they carry the same data.
                        mResult = new BLL.bllClientBill(this.CurrentUserObj).getClientBill(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, ref listSebiRegno, tnIgnoreConfirm, ref XmlFilename, tnProductcode, CclpostingCheck);
                    } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        // The out parameters write straight into the captured locals, so the
                        // dispatcher callback sees them without any further copying.
                        mResult = serviceClient.GetClientBill(out listSebiRegno, out XmlFilename, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, tnEntireDates, tdStartDate, tdEndDate, tnIgnoreConfirm, tnProductcode, CclpostingCheck);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetClientBillCompleted != null)) {
                        // Outputs are packed in a fixed order: the zip file at index 0, the
                        // jurisdiction list at 1 and the file name at 2. Anything reading the
                        // array depends on these positions.
                        this.GetClientBillCompleted(this, new GetClientBillCompletedEventArgs(new object[] { mResult, listSebiRegno, XmlFilename }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Produces the printable client-bill file. Besides the filters, it takes already-loaded
        /// lists and a filter-criteria object from the caller and hands them on unchanged to
        /// whichever path runs.
        /// </summary>
        public void getClientBillDosPrintAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcBillFilter, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportType, System.Collections.Generic.List<Model.NotionalProfitLossDerEntity> _listGetClientBillDerEntity, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, System.Collections.Generic.List<Model.GetClientBill> _listGetClientBill, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnEntireAccounts, int tnIgnoreConfirm, string OptionType, int tnProductcode, object userState=null, bool tlPrintatho=false) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The in-process call has one more argument than the remote one: a literal
                        // 0 just before tnProductcode, which the remote call has no slot for. Any
                        // change to the parameters must keep this offset in step.
                        mResult = new BLL.bllClientBill(this.CurrentUserObj).getClientBillDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcBillFilter, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, gcSetupDate, gcSetupTime, lcReportNo, lcReportType, _listGetClientBillDerEntity, objClientBillFilterCriteria, _listGetClientBill, tnEntireDates, tdStartDate, tdEndDate, tnEntireAccounts, tnIgnoreConfirm, OptionType, 0, tnProductcode, tlPrintatho);
                    } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        // Same arguments as above without the extra 0, ending with tnProductcode
                        // and tlPrintatho.
                        mResult = serviceClient.getClientBillDosPrint(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcBillFilter, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, ctxtFilename, tnCopies, gcTelnoFen, lcReportSelect, gcSetupDate, gcSetupTime, lcReportNo, lcReportType, _listGetClientBillDerEntity, objClientBillFilterCriteria, _listGetClientBill, tnEntireDates, tdStartDate, tdEndDate, tnEntireAccounts, tnIgnoreConfirm, OptionType, tnProductcode, tlPrintatho);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getClientBillDosPrintCompleted != null)) {
                        // Only the zip file is returned; the lists passed in are not sent back
                        // through the event.
                        this.getClientBillDosPrintCompleted(this, new getClientBillDosPrintCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Builds the finance bill file for the given period and the exchange, branch, firm, zone
        /// and region filters. The result reaches getFinanceBillDosFileCompleted.
        /// </summary>
        public void getFinanceBillDosFileAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, System.DateTime tdCashBillDate, System.DateTime tdFoBillDate, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string lcReportNo, string lcReportType, string ctxtFilename, int tnCopies, bool gcSetupDate, bool gcSetupTime, string OptType, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLTrialBalance(this.CurrentUserObj).getFinsummaryDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tdCashBillDate, tdFoBillDate, gcTelnoFen, lcReportSelect, lcBalCheck, lcReportNo, lcReportType, ctxtFilename, tnCopies, gcSetupDate, gcSetupTime, OptType);
                    } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        // The remote operation is named getFinanceBillDosFile while the in-process
                        // one above is getFinsummaryDosFile, with identical argument lists. A
                        // search by one name will not find the other.
                        mResult = serviceClient.getFinanceBillDosFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tdCashBillDate, tdFoBillDate, gcTelnoFen, lcReportSelect, lcBalCheck, lcReportNo, lcReportType, ctxtFilename, tnCopies, gcSetupDate, gcSetupTime, OptType);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getFinanceBillDosFileCompleted != null)) {
                        this.getFinanceBillDosFileCompleted(this, new getFinanceBillDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Returns a list of strings rather than a zip file, so its event args carry a
        /// List&lt;string&gt; at index 0. Its parameters match MarginexcircallAsync apart from
        /// reportTypeName, which only this method takes.
        /// </summary>
        public void GetDataMarginexcircallPDFAsync(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, string reportTypeName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnIgnorecusaaccount, System.DateTime tdBentopoolenddate, int tnIncludelasclientstock, int tnSegment, int tnPersonalvalfactor, int tnUseAgreementNumber, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                // Typed as a string list so it fits the results of both paths.
                System.Collections.Generic.List<string> mResult = null;
                try {
                    if (this.TwoTier) {
                        // The business result is copied into a new List<string>. If that result
                        // were null, the list constructor would throw ArgumentNullException, which
                        // the catch below turns into the reported error.
                        mResult = new System.Collections.Generic.List<string>(new BLL.bllMarginStatus(this.CurrentUserObj).GetDataMarginexcircallPDF(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, reportTypeName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclientstock, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber));
                    } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        // The reply is assigned as it comes, with no copy, unlike the in-process
                        // path above.
                        mResult = serviceClient.GetDataMarginexcircallPDF(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, reportTypeName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclientstock, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetDataMarginexcircallPDFCompleted != null)) {
                        this.GetDataMarginexcircallPDFCompleted(this, new GetDataMarginexcircallPDFCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Runs the margin call and returns four outputs through MarginexcircallCompleted: the zip
        /// file, a list of XML file names, a second zip file object and a string.
        /// </summary>
        public void MarginexcircallAsync(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnIgnorecusaaccount, System.DateTime tdBentopoolenddate, int tnIncludelasclientstock, int tnSegment, int tnPersonalvalfactor, int tnUseAgreementNumber, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // These three outputs are written by the callee, through ref in-process and
                // through out remotely. They start null or empty so the callback always has a
                // value to pack, even after a failure.
                System.Collections.Generic.List<string> vXmlFileName = null;
                Model.clsZipFile ClientDet = null;
                string loCompanyDetails = "";
                try {
                    if (this.TwoTier) {
                        // Here the three ref outputs come after tnIncludelasclientstock and before
                        // tnSegment. The remote call lists them first as out parameters, so each
                        // call must keep to its own signature's order.
                        mResult = new BLL.bllMarginStatus(this.CurrentUserObj).Marginexcircall(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclientstock, ref vXmlFileName, ref ClientDet, ref loCompanyDetails, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber);
                    } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.Marginexcircall(out vXmlFileName, out ClientDet, out loCompanyDetails, tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclientstock, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.MarginexcircallCompleted != null)) {
                        // Result order: the main zip at index 0, the XML names at 1, ClientDet at
                        // 2 and loCompanyDetails at 3.
                        this.MarginexcircallCompleted(this, new MarginexcircallCompletedEventArgs(new object[] { mResult, vXmlFileName, ClientDet, loCompanyDetails }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// The smallest member of the set: one date in and one zip file out, with the same task,
        /// dispatch and error handling as the others.
        /// </summary>
        public void GetMarginEmailDetailsAsync(System.DateTime tdTransDate, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllMarginStatus(this.CurrentUserObj).GetMarginEmailDetails(tdTransDate);
                    } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.GetMarginEmailDetails(tdTransDate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.GetMarginEmailDetailsCompleted != null)) {
                        this.GetMarginEmailDetailsCompleted(this, new GetMarginEmailDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        

        /// <summary>
        /// Exports margin data to CSV. Besides the zip file, the callee reports a file name through
        /// tcCsvfile, which is sent as the second result.
        /// </summary>
        public void MargincsvexportAsync(int tnDatasessionid, string tcBackend, System.DateTime tdEnddate, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, System.DateTime tdMarketdate, System.DateTime tdVardate, string tcFilepath, int tnScripvarmargin, object userState=null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts empty and is set by ref locally or by out remotely; after an error it may
                // still be empty.
                string tcCsvfile = string.Empty;
                try {
                    if (this.TwoTier) {
                        // Here the ref output sits between tcFilepath and tnScripvarmargin, while
                        // the remote call takes it first as an out parameter.
                        mResult = new BLL.bllMarginStatus(this.CurrentUserObj).Margincsvexport(tnDatasessionid, tcBackend, tdEnddate, tdTodaydate, tdBentopooldate, tdMarketdate, tdVardate, tcFilepath, ref tcCsvfile, tnScripvarmargin);
                    } else {
                        MainReportsServiceClient serviceClient = ServiceFactory.CreateMainReportsClient();
                        mResult = serviceClient.Margincsvexport(out tcCsvfile, tnDatasessionid, tcBackend, tdEnddate, tdTodaydate, tdBentopooldate, tdMarketdate, tdVardate, tcFilepath, tnScripvarmargin);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.MargincsvexportCompleted != null) {
                        // This results array has two entries: the zip at index 0 and the CSV file
                        // name at 1.
                        this.MargincsvexportCompleted(this, new MargincsvexportCompletedEventArgs(new object[] { mResult, tcCsvfile }, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
