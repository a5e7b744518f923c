/*
 * Runs a set of report and risk template operations off the UI thread and reports each outcome
 * through its matching Completed event. Every method queues a thread pool work item. When TwoTier
 * is set, that work item calls a BLL class directly with CurrentUserObj; otherwise it creates a
 * fresh service client through ServiceFactory and makes the blocking call of the same operation.
 * Any exception is caught and kept. The dispatcher of Application.Current then raises the event on
 * its thread with the result, the exception, a false cancelled flag and the caller's userState.
 * Calls return at once and may overlap, and GetTemplateCodeAsync also writes the instance fields
 * RoleButtonArrey and RoleButton.
 */
#pragma warning disable 1591

namespace FenraTo.MISReportProxy {
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {

        /// <remarks/>
        public void SetClientRiskTemplateAsync(int RiskTemplateID, string Risktemplatecode, string RiskTemplateDetails, string squareofftime, string UserAction, object userState = null) {
            // The method returns to its caller at once, and the lambda below runs later on a
            // thread pool thread. The arguments are captured by the lambda, so the caller learns
            // the outcome only through SetClientRiskTemplateCompleted.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                // This is assigned only in the remote branch, where each call gets a new client
                // from ServiceFactory instead of using this instance; the event is still raised on
                // this instance.
                MISReportsServiceClient mISReportsServiceClient;
                // This stays null on success. A caught exception is stored here and handed to the
                // event args instead of escaping the worker thread, where an unhandled exception
                // would end the process.
                System.Exception _Exception = null;
                // This stays null when the call throws, so handlers then get a null result
                // together with the exception.
                string mResult = null;

                try {
                    // TwoTier chooses the path: true runs the business layer in this process for
                    // the current user, and false goes through the service; both return the same
                    // string.
                    if (TwoTier) {
                        mResult = new BLL.bllClientRiskTemplate(CurrentUserObj).SetClientRiskTemplate(RiskTemplateID, Risktemplatecode, RiskTemplateDetails, squareofftime, UserAction);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        // This is a blocking call, which is why it runs on the worker thread and
                        // not on the UI thread.
                        mResult = mISReportsServiceClient.SetClientRiskTemplate(RiskTemplateID, Risktemplatecode, RiskTemplateDetails, squareofftime, UserAction);
                    }
                }
                catch (System.Exception ex) {
                    // Catching every exception type here means each failure, whether local or from
                    // the service, reaches the handler through the event args.
                    _Exception = ex;
                }

                // This hands the event to the dispatcher of Application.Current so handlers run on
                // the UI thread and may touch controls. It needs a running WPF Application, and
                // BeginInvoke queues the callback without waiting for it to run.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscriber check happens when the dispatcher runs the callback, not when
                    // the call started, so a result that arrives with no handler attached is
                    // dropped.
                    if (SetClientRiskTemplateCompleted != null)
                        SetClientRiskTemplateCompleted(this, new SetClientRiskTemplateCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void GetTemplateCodeAsync(object userState = null) {
            // This follows the same worker and dispatcher pattern. Besides the zip result it
            // produces the RoleButton list, which the event reports as its second value.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                // Model.clsZipFile is the result type here and in the rest of the methods below;
                // it is null whenever the call throws.
                Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        // The local branch fills RoleButtonArrey by reference and copies it into
                        // RoleButton, which the remote branch fills through an out parameter.
                        mResult = new BLL.bllClientRiskTemplate(CurrentUserObj).GetRiskTemplateCode(ref RoleButtonArrey);
                        // The new List gives RoleButton its own storage, apart from the array. If
                        // RoleButtonArrey is null after the call, this constructor throws
                        // ArgumentNullException, and the catch below stores that exception.
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        // The out argument writes straight into the RoleButton field of this
                        // instance from the worker thread.
                        mResult = mISReportsServiceClient.GetTemplateCode(out this.RoleButton);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // this.RoleButton is read when the callback runs on the UI thread, so the
                    // event reports whatever the field holds at that moment. After a failure this
                    // can be a value left by an earlier call.
                    if (GetTemplateCodeCompleted != null)
                        GetTemplateCodeCompleted(this, new GetTemplateCodeCompletedEventArgs(new object[] { mResult,this.RoleButton }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void GetRiskTemplateDetailsAsync(object userState = null) {
            // This takes no input and fetches the details as a Model.clsZipFile. Overlapping calls
            // each get their own worker and their own event, which can be told apart only by the
            // userState passed in.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        // A new BLL object is built for each call from CurrentUserObj, which is
                        // read on the worker thread when the work item runs, not when the method
                        // was called.
                        mResult = new BLL.bllClientRiskTemplate(CurrentUserObj).GetRiskTemplateDetails();
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        // The result comes back whole from one blocking call, so nothing partial
                        // ever reaches the handler.
                        mResult = mISReportsServiceClient.GetRiskTemplateDetails();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                // On success _Exception is still null here, which is how handlers tell a completed
                // call from a failed one.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (GetRiskTemplateDetailsCompleted != null)
                        GetRiskTemplateDetailsCompleted(this, new GetRiskTemplateDetailsCompletedEventArgs(new object[] { mResult}, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void SetClientRiskDetailsAsync(string ClientCode, string Risktemplatecode, string RiskTemplateDetails, string squareofftime, string UserAction, string tcBranchfilter, string tcFamilyfilter, string tcRegionfilter, string tcZonalfilter, string tcDealerfilter, string tcSubfamilyfilter, string tcIntroducerfilter, string tcRelatioshipfilter, string tcTeamleaderfilter, string SaveFlag, int tnIgnoreswprovider, string filename, object userState = null) {
            // All seventeen arguments go unchanged and in the same order to both paths, so adding
            // or reordering one means changing both calls below.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                string mResult = null;

                try {
                    if (TwoTier) {
                        // The local path returns a string like the service does, so the event
                        // carries a single value on either path.
                        mResult = new BLL.bllClientRiskTemplate(CurrentUserObj).SetClientRiskDetails(ClientCode, Risktemplatecode, RiskTemplateDetails, squareofftime, UserAction, tcBranchfilter, tcFamilyfilter, tcRegionfilter, tcZonalfilter, tcDealerfilter, tcSubfamilyfilter, tcIntroducerfilter, tcRelatioshipfilter, tcTeamleaderfilter, SaveFlag, tnIgnoreswprovider, filename);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        mResult = mISReportsServiceClient.SetClientRiskDetails(ClientCode, Risktemplatecode, RiskTemplateDetails, squareofftime, UserAction, tcBranchfilter, tcFamilyfilter, tcRegionfilter, tcZonalfilter, tcDealerfilter, tcSubfamilyfilter, tcIntroducerfilter, tcRelatioshipfilter, tcTeamleaderfilter, SaveFlag, tnIgnoreswprovider, filename);
                    }
                }
                catch (System.Exception ex) {
                    // A failure on either path ends up here, and mResult then stays null.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (SetClientRiskDetailsCompleted != null)
                        SetClientRiskDetailsCompleted(this, new SetClientRiskDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void GetClientRiskDetailsAsync(System.Nullable<int> RecordNum, bool AllRecords, bool RecAddClient, object userState = null) {
            // Besides the zip result this call yields a record count, which the event reports as
            // its second value.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // This starts at 0 because the ref argument in the local branch needs a definitely
                // assigned variable. A call that fails before setting it reports 0.
                int count = 0;

                try {
                    if (TwoTier) {
                        // The local method takes count by ref as its third argument, while the
                        // service takes it as out in first place; the other arguments keep their
                        // order. RecordNum may be null and is passed on unchanged.
                        mResult = new BLL.bllClientRiskTemplate(CurrentUserObj).GetClientRiskDetails(RecordNum, AllRecords, ref count, RecAddClient);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        // The out argument fills the captured local, and the dispatcher callback
                        // reads that local after the worker has finished with it.
                        mResult = mISReportsServiceClient.GetClientRiskDetails(out count, RecordNum, AllRecords, RecAddClient);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The result and the count are boxed into one object array in that order, so
                    // handlers that read the values by position depend on this order.
                    if (GetClientRiskDetailsCompleted != null)
                        GetClientRiskDetailsCompleted(this, new GetClientRiskDetailsCompletedEventArgs(new object[] { mResult, count }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void GetClientRiskDetailsBrowseAsync(object userState = null) {
            // This takes no input; apart from the operation called, it is the same as
            // GetRiskTemplateDetailsAsync.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        // This uses the same local business class as the template methods above,
                        // again created fresh for each call.
                        mResult = new BLL.bllClientRiskTemplate(CurrentUserObj).GetClientRiskDetailsBrowse();
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        mResult = mISReportsServiceClient.GetClientRiskDetailsBrowse();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (GetClientRiskDetailsBrowseCompleted != null)
                        GetClientRiskDetailsBrowseCompleted(this, new GetClientRiskDetailsBrowseCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void billplusfinanceAsync(System.DateTime dtStartDate, System.DateTime dtEndDate, object userState = null) {
            // The two dates are passed through as given; nothing here checks that dtStartDate
            // comes before dtEndDate.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        // The local path uses bllBillFinancialDataCheck, while the remote path
                        // still goes through the same MIS reports service client.
                        mResult = new BLL.bllBillFinancialDataCheck(CurrentUserObj).billplusfinance(dtStartDate, dtEndDate);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        mResult = mISReportsServiceClient.billplusfinance(dtStartDate, dtEndDate);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (billplusfinanceCompleted != null)
                        billplusfinanceCompleted(this, new billplusfinanceCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void GetStatusAndExchangeAsync(string OptionName, object userState = null) {
            // OptionName goes as is to both paths and is not checked for null here.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        // The local path uses bllCashSegment.
                        mResult = new BLL.bllCashSegment(CurrentUserObj).GetStatusAndExchange(OptionName);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        mResult = mISReportsServiceClient.GetStatusAndExchange(OptionName);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (GetStatusAndExchangeCompleted != null)
                        GetStatusAndExchangeCompleted(this, new GetStatusAndExchangeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void OrdAssistChrgDetailsAsync(object userState = null) {
            // This takes no input and reports a single zip result through
            // OrdAssistChrgDetailsCompleted.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        // The local path uses bllOrderAssistCharges, the same class as
                        // getOrderAssistchargesAsync below.
                        mResult = new BLL.bllOrderAssistCharges(CurrentUserObj).OrdAssistChrgDetails();
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        mResult = mISReportsServiceClient.OrdAssistChrgDetails();
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (OrdAssistChrgDetailsCompleted != null)
                        OrdAssistChrgDetailsCompleted(this, new OrdAssistChrgDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void getOrderAssistchargesAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice, object userState = null) {
            // All six filter and date arguments keep the same order on both paths; the BLL method
            // and the service operation share the name getOrderAssistcharges.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        // tnInclstkprice is passed as an int on both paths, so any meaning given
                        // to its value is decided by the called code.
                        mResult = new BLL.bllOrderAssistCharges(CurrentUserObj).getOrderAssistcharges(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        mResult = mISReportsServiceClient.getOrderAssistcharges(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tnInclstkprice);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (getOrderAssistchargesCompleted != null)
                        getOrderAssistchargesCompleted(this, new getOrderAssistchargesCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void getCrossMonthDetailsAsync(string _OptionType, object userState = null) {
            // Besides the zip result this call yields lnAllowOtherIncome, which the event reports
            // as its second value.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // This starts at 0 because the local branch passes it by ref. A call that fails
                // before setting it reports 0.
                int lnAllowOtherIncome = 0;

                try {
                    if (TwoTier) {
                        // The local method takes the int by ref after _OptionType, while the
                        // service takes it as out in first place.
                        mResult = new BLL.BLLCrossMonth(CurrentUserObj).getCrossMonthDetails(_OptionType, ref lnAllowOtherIncome);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        mResult = mISReportsServiceClient.getCrossMonthDetails(out lnAllowOtherIncome, _OptionType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (getCrossMonthDetailsCompleted != null)
                        getCrossMonthDetailsCompleted(this, new getCrossMonthDetailsCompletedEventArgs(new object[] { mResult, lnAllowOtherIncome }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void getCrossmonthAsync(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string tcSorting, string OptType, object userState = null) {
            // All thirty-one arguments go unchanged and in the same order to both paths, so any
            // change to the list must be made in both calls below.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        // The local path uses BLLCrossMonth, which is also what the next three
                        // methods use.
                        mResult = new BLL.BLLCrossMonth(CurrentUserObj).getCrossmonth(tnEntireDate, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tnPreviousyear, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tcProductFilter, tnInclstkprice, tcSorting, OptType);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        mResult = mISReportsServiceClient.getCrossmonth(tnEntireDate, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tnPreviousyear, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tcProductFilter, tnInclstkprice, tcSorting, OptType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (getCrossmonthCompleted != null)
                        getCrossmonthCompleted(this, new getCrossmonthCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void getExtraChargesAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, int tnEntireproduct, string tnProductcode, object userState) {
            // Unlike most methods above, userState has no default here, so callers must supply it.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        // The local path calls getExtraCharges, while the remote path calls
                        // getExtraLevies with the same arguments in the same order.
                        mResult = new BLL.BLLCrossMonth(CurrentUserObj).getExtraCharges(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tnEntireproduct, tnProductcode);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        mResult = mISReportsServiceClient.getExtraLevies(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tnEntireproduct, tnProductcode);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // This raises getExtraLeviesCompleted, so handlers for this method's results
                    // must subscribe to that event.
                    if (getExtraLeviesCompleted != null)
                        getExtraLeviesCompleted(this, new getExtraLeviesCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void getExtraChargesDosFileAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcClientCode, string lcClientName, string OptionType, string tnReportOutput, int tnEntireproduct, string tnProductcode, string tcBookTypeName, string lcReportType, object userState) {
            // userState has no default here either. Both paths take the same arguments in the same
            // order, and the remote operation carries the ExtraLevies name.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        // The local path calls getExtraChargesDosFile on BLLCrossMonth.
                        mResult = new BLL.BLLCrossMonth(CurrentUserObj).getExtraChargesDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, lcClientCode, lcClientName, OptionType, tnReportOutput, tnEntireproduct, tnProductcode, tcBookTypeName, lcReportType);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        // The remote path calls getExtraLeviesDosFile, which takes the same
                        // arguments as the local call.
                        mResult = mISReportsServiceClient.getExtraLeviesDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, lcClientCode, lcClientName, OptionType, tnReportOutput, tnEntireproduct, tnProductcode, tcBookTypeName, lcReportType);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // This raises getExtraLeviesDosFileCompleted, so handlers for this method's
                    // results must subscribe to that event.
                    if (getExtraLeviesDosFileCompleted != null)
                        getExtraLeviesDosFileCompleted(this, new getExtraLeviesDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <remarks/>
        public void getCrossMonthDosFileAsync(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string p_XmlFileName, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcClientCode, string lcClientName, string OptionType, string tnReportOutput, object userState = null) {
            // This takes the getCrossmonthAsync arguments without tcSorting and OptType, and adds
            // the file and print arguments from p_XmlFileName onward. The full list goes in the
            // same order to both paths.
            System.Threading.ThreadPool.QueueUserWorkItem((object o) => {
                MISReportsServiceClient mISReportsServiceClient;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try {
                    if (TwoTier) {
                        // The local path calls getCorssMonthDosFile, spelled so on BLLCrossMonth,
                        // while the remote path calls getCrossMonthDosFile.
                        mResult = new BLL.BLLCrossMonth(CurrentUserObj).getCorssMonthDosFile(tnEntireDate, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tnPreviousyear, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tcProductFilter, tnInclstkprice, p_XmlFileName, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, lcClientCode, lcClientName, OptionType, tnReportOutput);
                    }
                    else {
                        mISReportsServiceClient = ServiceFactory.CreateMISReportsClient();
                        mResult = mISReportsServiceClient.getCrossMonthDosFile(tnEntireDate, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnoreexchange, tnSebiturnover, tnAdjustrefund, tnPreviousyear, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, tcProductFilter, tnInclstkprice, p_XmlFileName, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, lcClientCode, lcClientName, OptionType, tnReportOutput);
                    }
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // As in every method here, the single zip result reaches handlers at position
                    // zero of the array, or null together with the stored exception.
                    if (getCrossMonthDosFileCompleted != null)
                        getCrossMonthDosFileCompleted(this, new getCrossMonthDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }
    }
}

#pragma warning restore 1591
