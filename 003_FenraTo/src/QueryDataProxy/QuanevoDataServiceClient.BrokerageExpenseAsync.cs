/*
 * Starts report and lookup operations on a background task and reports each outcome back on the
 * WPF UI thread through a per-operation Completed event. The working methods share one shape: a
 * work lambda picks the data source by TwoTier, either building a BLL object with CurrentUserObj
 * and calling it in this process, or creating a fresh client from ServiceFactory and calling the
 * matching remote operation synchronously. Exceptions are caught and stored instead of thrown. A
 * second lambda, posted with Dispatcher.BeginInvoke, then packs the result, the exception and the
 * caller's userState into event args. The methods return void at once, so callers must subscribe
 * to the Completed event before relying on any outcome.
 */
namespace FenraTo.QueryDataProxy
{
    using System;
    using System.CodeDom.Compiler;

    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService
    {
        /// <summary>
        /// Runs FillDelayedExchChg without blocking the caller and raises
        /// FillDelayedExchChgCompleted on the UI dispatcher when finished. The result is a
        /// Model.clsZipFile that stays null when the call throws; the caught exception travels in
        /// the event args instead.
        /// </summary>
        public void FillDelayedExchChgAsync(object userState = null)
        {
            // Declared outside the lambda but only assigned inside it. A new service client is
            // created on every call instead of sending the request through this instance.
            QuanevoDataServiceClient obj;
            // Both locals are captured by the two lambdas: the work lambda writes them on the
            // background thread and the completion lambda reads them on the UI thread. They start
            // as null, which is what the handler sees for whichever one the work did not set.
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    // TwoTier is read when the task runs, not when the method is called, so a
                    // change to it in between changes the route taken. True runs the BLL layer
                    // under CurrentUserObj inside this process; false goes through the remote
                    // service.
                    if (TwoTier)
                    {
                        // The local counterpart of FillDelayedExchChg is
                        // bllDematCharges.bllBenChargesFill, so the two routes reach the work
                        // under different method names and a change to either must be mirrored in
                        // the other.
                        mResult = new BLL.bllDematCharges(CurrentUserObj).bllBenChargesFill();
                    }
                    else
                    {
                        // ServiceFactory supplies a separate client whose synchronous
                        // FillDelayedExchChg call blocks only this background thread, never the
                        // UI.
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        mResult = obj.FillDelayedExchChg();
                    }
                }
                catch (Exception oEx)
                {
                    // The exception is stored, not rethrown, so the task goes on to the completion
                    // step and the caller learns of the failure only through the Error of the
                    // event args, with mResult left null.
                    _Exception = oEx;
                }

                // Built only after the work has finished, so when the dispatcher runs it, mResult
                // and _Exception already hold their final values.
                System.Action mCompletionAction = () =>
                {
                    // The handler is looked up on the UI thread at dispatch time, so a handler
                    // attached after the call but before the dispatch still receives the outcome;
                    // with no handler attached the outcome is discarded. The cast to object makes
                    // this a plain reference check.
                    if ((object)this.FillDelayedExchChgCompleted != null)
                    {
                        // The result goes in as a one-element positional array. Cancelled is
                        // passed as false, because these methods offer no way to cancel.
                        this.FillDelayedExchChgCompleted(this, new FillDelayedExchChgCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                };

                // Marshals the event onto the WPF UI thread so handlers may touch controls
                // directly. This needs a running WPF Application, since Application.Current is
                // read here from the background thread; BeginInvoke only queues the delegate and
                // returns, so the event fires after the work lambda has ended.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            // Task.Factory.StartNew uses the current task scheduler, normally the thread pool, and
            // the method returns before any work begins. The Task is not kept, so the Completed
            // event is the only way to observe the outcome.
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

        }

        /// <summary>
        /// Same pattern for the CreateCriteria operation, reporting a single clsZipFile through
        /// CreateCriteriaCompleted.
        /// </summary>
        public void CreateCriteriaAsync(object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        // Locally the operation maps to bllMarRiskMonitor.CreateTable, not to a
                        // method named CreateCriteria.
                        mResult = new BLL.bllMarRiskMonitor(CurrentUserObj).CreateTable();
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        // The remote route keeps the operation's own name, CreateCriteria.
                        mResult = obj.CreateCriteria();
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.CreateCriteriaCompleted != null)
                    {
                        this.CreateCriteriaCompleted(this, new CreateCriteriaCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

        }

        /// <summary>
        /// Runs the parameterless DoWork operation and reports through DoWorkCompleted. Unlike its
        /// siblings it yields no result value, so only the error and userState reach the handler.
        /// </summary>
        public void DoWorkAsync(object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;         

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                     
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        // Only whether this call throws is reported; nothing from it is kept.
                        obj.DoWork();
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.DoWorkCompleted != null)
                    {
                        // Uses the framework's AsyncCompletedEventArgs directly; its Error,
                        // Cancelled and UserState properties carry the whole outcome.
                        this.DoWorkCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }
        
        /// <summary>
        /// Runs getBrokergeDetails and reports through getBrokergeDetailsCompleted. The local route
        /// calls BLLClientwiseBrokerage.getBrokerageDetails, whose spelling differs from the remote
        /// getBrokergeDetails; both names must be used exactly as they stand.
        /// </summary>
        public void getBrokergeDetailsAsync(object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            // Named Result instead of mResult, but it plays the same role as in the other methods.
            Model.clsZipFile Result = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        Result = new BLL.BLLClientwiseBrokerage(CurrentUserObj).getBrokerageDetails();
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        Result = obj.getBrokergeDetails();
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.getBrokergeDetailsCompleted != null)
                    {
                        this.getBrokergeDetailsCompleted(this, new getBrokergeDetailsCompletedEventArgs(new object[] { Result }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }

        /// <summary>
        /// Takes the full filter set of the brokerage query and passes it, in the same order, to
        /// whichever route TwoTier selects; the clsZipFile result arrives through
        /// getBrokerageCompleted.
        /// </summary>
        public void getBrokerageAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, int tnEntireproduct, string tcProductfilter, string lcReportOutput, string OptionType, object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        // The local call takes two trailing string arguments beyond the remote
                        // signature, passed here as empty strings. A parameter added to this
                        // method must be threaded through both calls and the signature.
                        mResult = new BLL.BLLClientwiseBrokerage(CurrentUserObj).getBrokerage(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, tnEntireproduct, tcProductfilter, lcReportOutput, OptionType, "", "");
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        // The remote operation has no such trailing arguments, so the two argument
                        // lists differ only at their end.
                        mResult = obj.getBrokerage(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, tnEntireproduct, tcProductfilter, lcReportOutput, OptionType);
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.getBrokerageCompleted != null)
                    {
                        this.getBrokerageCompleted(this, new getBrokerageCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }

        /// <summary>
        /// Passes every argument, in signature order, to the local getDosFile of
        /// BLLClientwiseBrokerage or to the remote getDosFile, and reports the clsZipFile through
        /// getDosFileCompleted. lcProductFilter and tcProductfilter are separate parameters at
        /// different positions and must not be swapped.
        /// </summary>
        public void getDosFileAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, string lcProductFilter, string ctxtFileName, int tnCopies, string gcTelnoFen, string lcReportOutput, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportSelect, int tnEntireproduct, string tcProductfilter, string OptionType, string tcStartclientname, string tcEndclientname, object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        // Argument order here must match the remote call exactly, since both take
                        // the same long positional list.
                        mResult = new BLL.BLLClientwiseBrokerage(CurrentUserObj).getDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, lcProductFilter, ctxtFileName, tnCopies, gcTelnoFen, lcReportOutput, gcSetupDate, gcSetupTime, lcReportNo, lcReportSelect, tnEntireproduct, tcProductfilter, OptionType, tcStartclientname, tcEndclientname);
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        mResult = obj.getDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcTransactiontype, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, lcFirmFilter, lcProductFilter, ctxtFileName, tnCopies, gcTelnoFen, lcReportOutput, gcSetupDate, gcSetupTime, lcReportNo, lcReportSelect, tnEntireproduct, tcProductfilter, OptionType, tcStartclientname, tcEndclientname);
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.getDosFileCompleted != null)
                    {
                        this.getDosFileCompleted(this, new getDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }

        /// <summary>
        /// Runs the getNbfcExpo query with date, zone, region and branch filters and reports
        /// through getNbfcExpoCompleted.
        /// </summary>
        public void getNbfcExpoAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring, object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        // Locally this is BLLNbfcExpo.getNbfcscripDetails, which takes the same
                        // arguments in the same order as the remote getNbfcExpo.
                        mResult = new BLL.BLLNbfcExpo(CurrentUserObj).getNbfcscripDetails(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring);
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        mResult = obj.getNbfcExpo(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring);
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.getNbfcExpoCompleted != null)
                    {
                        this.getNbfcExpoCompleted(this, new getNbfcExpoCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }

        /// <summary>
        /// Parameterless lookup: BLLNbfcExpo.getNbfcDetails locally or getNbfcDetails remotely,
        /// reported through getNbfcDetailsCompleted.
        /// </summary>
        public void getNbfcDetailsAsync(object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile Result = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        Result = new BLL.BLLNbfcExpo(CurrentUserObj).getNbfcDetails();
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        Result = obj.getNbfcDetails();
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.getNbfcDetailsCompleted != null)
                    {
                        this.getNbfcDetailsCompleted(this, new getNbfcDetailsCompletedEventArgs(new object[] { Result }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }

        /// <summary>
        /// Adds file output settings (XML file name, output file name, copies and setup date and
        /// time flags) to the getNbfcExpo filters and reports the produced clsZipFile through
        /// getDosNbfcFileCompleted.
        /// </summary>
        public void getDosNbfcFileAsync(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring, string p_XmlFileName, string ctxtFileName, int tnCopies, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        // The local method is BLLNbfcExpo.getDosFile, a different class from the
                        // BLLClientwiseBrokerage.getDosFile used by getDosFileAsync.
                        mResult = new BLL.BLLNbfcExpo(CurrentUserObj).getDosFile(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring, p_XmlFileName, ctxtFileName, tnCopies, gcTelnoFen, gcSetupDate, gcSetupTime);
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        mResult = obj.getDosNbfcFile(tnDatasessionid, tdStartdate, tdEnddate, tdMarketdate, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcMainstring, tcSubstring, p_XmlFileName, ctxtFileName, tnCopies, gcTelnoFen, gcSetupDate, gcSetupTime);
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.getDosNbfcFileCompleted != null)
                    {
                        this.getDosNbfcFileCompleted(this, new getDosNbfcFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }

        /// <summary>
        /// Runs getClientlisttable with an angle selection and a filter string; both routes use the
        /// same method name, and the result comes back through getClientlisttableCompleted.
        /// </summary>
        public void getClientlisttableAsync(int tnAngleselection, string lcFilter, object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.BLLClientwiseBrokerage(CurrentUserObj).getClientlisttable(tnAngleselection, lcFilter);
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        mResult = obj.getClientlisttable(tnAngleselection, lcFilter);
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.getClientlisttableCompleted != null)
                    {
                        this.getClientlisttableCompleted(this, new getClientlisttableCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }

        /// <summary>
        /// Runs getBranchwiseExpense for a date range and firm filter, including the
        /// PreFinancialYear argument, and reports through getBranchwiseExpenseCompleted.
        /// </summary>
        public void getBranchwiseExpenseAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string tcoptnname, string PreFinancialYear, object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        // Locally this is bllBranchwise.getBranchExpense, with the same argument
                        // order.
                        mResult = new BLL.bllBranchwise(CurrentUserObj).getBranchExpense(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter, tcoptnname, PreFinancialYear);
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        mResult = obj.getBranchwiseExpense(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter, tcoptnname, PreFinancialYear);
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.getBranchwiseExpenseCompleted != null)
                    {
                        this.getBranchwiseExpenseCompleted(this, new getBranchwiseExpenseCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }

        /// <summary>
        /// Parameterless lookup: bllBranchwise.getExpenDetails locally or getExpenDetails remotely,
        /// reported through getExpenDetailsCompleted.
        /// </summary>
        public void getExpenDetailsAsync(object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Action __WorkAction = () =>
            {
                try
                {
				    if (TwoTier) 
				    {
                        mResult = new BLL.bllBranchwise(CurrentUserObj).getExpenDetails();
				    }
				    else 
				    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        mResult = obj.getExpenDetails();
				    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction =() =>
                {
                    if ((object)this.getExpenDetailsCompleted != null)
                    {
                        this.getExpenDetailsCompleted(this, new getExpenDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);
            return;
        }

        /// <summary>
        /// Builds the branch expense output file from the getBranchwiseExpense filters plus file
        /// name, copies, setup flags and report type, and reports through
        /// getDosBranchExpenCompleted.
        /// </summary>
        public void getDosBranchExpenAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string ctxtFileName, int tnCopies, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcReportType, string PreFinancialYear, object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        // Locally this is bllBranchwise.getDosBranchExpnFile; the remote name is
                        // getDosBranchExpen.
                        mResult = new BLL.bllBranchwise(CurrentUserObj).getDosBranchExpnFile(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter, ctxtFileName, tnCopies, gcTelnoFen, gcSetupDate, gcSetupTime, lcReportType, PreFinancialYear);
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        mResult = obj.getDosBranchExpen(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tcFirmfilter, ctxtFileName, tnCopies, gcTelnoFen, gcSetupDate, gcSetupTime, lcReportType, PreFinancialYear);
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.getDosBranchExpenCompleted != null)
                    {
                        this.getDosBranchExpenCompleted(this, new getDosBranchExpenCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }

        /// <summary>
        /// Runs getCashSegmentCumul for one option type and reports through
        /// getCashSegmentCumulCompleted.
        /// </summary>
        public void getCashSegmentCumulAsync(string _OptionType, object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        // Locally this is bllCashSegmentCumulative.getCashSegmentFill.
                        mResult = new BLL.bllCashSegmentCumulative(CurrentUserObj).getCashSegmentFill(_OptionType);
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        mResult = obj.getCashSegmentCumul(_OptionType);
                    }

                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.getCashSegmentCumulCompleted != null)
                    {
                        this.getCashSegmentCumulCompleted(this, new getCashSegmentCumulCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }

        /// <summary>
        /// Runs the cash segment detail query and reports two values through
        /// getCashSegmentDetailsCompleted: the clsZipFile result and the name of the output file
        /// the query produced.
        /// </summary>
        public void getCashSegmentDetailsAsync(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireAccounts, string tnReportOutType, bool IncludeCharges, int tnExcludeOptionsbf, object userState = null)
        {
            QuanevoDataServiceClient obj;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            // Starts as string.Empty so the handler gets an empty name, not null, when a call
            // fails before assigning it. Like the other locals it is captured by both lambdas.
            string tcOutputfile = string.Empty;

            System.Action __WorkAction = () =>
            {
                try
                {
                    if (TwoTier)
                    {
                        // The local call returns the file name through its last, ref argument.
                        mResult = new BLL.bllCashSegmentCumulative(CurrentUserObj).getCashCumulativeDetails(tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireAccounts, tnReportOutType, IncludeCharges, tnExcludeOptionsbf, ref tcOutputfile);
                    }
                    else
                    {
                        obj = ServiceFactory.CreateQuanevoDataClient();
                        // The remote call returns the same name through its first, out argument,
                        // ahead of all the filters, so the two argument lists are not in the same
                        // order.
                        mResult = obj.getCashSegmentDetails(out tcOutputfile, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireAccounts, tnReportOutType, IncludeCharges, tnExcludeOptionsbf);
                    }
                }
                catch (Exception oEx)
                {
                    _Exception = oEx;
                }

                System.Action mCompletionAction = () =>
                {
                    if ((object)this.getCashSegmentDetailsCompleted != null)
                    {
                        // Result first, file name second, in the positional array given to the
                        // event args.
                        this.getCashSegmentDetailsCompleted(this, new getCashSegmentDetailsCompletedEventArgs(new object[] {mResult, tcOutputfile }, _Exception, false, userState));
                    }
                };

                System.Windows.Application.Current.Dispatcher.BeginInvoke(mCompletionAction);
            };
            System.Threading.Tasks.Task.Factory.StartNew(__WorkAction);

            return;
        }
        
        public void getCashSegmentDetailsAsync(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, object userState)
        {
            return;
        }
	}
}
