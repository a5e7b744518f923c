/*
 * Runs turnover, settlement, profit and loss, stock ageing, valuation, bill summary, pledge and
 * demat requests away from the UI thread and reports each result back through a matching Completed
 * event. Every method follows the same path: it queues a closure on the thread pool, then calls
 * either a business-logic object built from CurrentUserObj when TwoTier is true, or a service
 * proxy from ServiceFactory when it is false. Any exception thrown is stored rather than allowed
 * to escape. The result and the stored exception are then posted to the WPF application
 * dispatcher, which raises the event with the cancelled flag set to false and the caller's
 * userState passed through. Each call keeps its own locals and shares only TwoTier, CurrentUserObj
 * and the event fields, so requests can overlap and complete in any order.
 */
using System;
using System.Collections.Generic;

namespace FenraTo.QueryDataProxy
{
    
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QueryDataProxy.QuanevoDataService>, QueryDataProxy.QuanevoDataService {

        /// <summary>
        /// Starts a client turnover query and returns at once. The eight filter arguments go
        /// unchanged to whichever backend TwoTier selects, and the single clsZipFile that comes
        /// back is delivered later through getTurnovrClientCompleted.
        /// </summary>
        public void getTurnovrClientAsync(int tnAngleselection, string tcOrdercriteria, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string lcFilter, object userState = null) {
            // The closure captures the method's arguments, so the caller may reuse its own
            // variables right away. The query runs on a pool thread, which keeps the dispatcher
            // thread responsive while it runs.
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                // Both locals start as null. If the backend throws, the event still fires, with a
                // null result and the caught exception, instead of the failure being lost on the
                // pool thread.
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    // When TwoTier is true, the business-logic class runs inside this process.
                    // When it is false, the request goes through the data service contract. Both
                    // paths here take exactly the same arguments in the same order.
                    if (this.TwoTier)
                    {
                        // TwoTier and CurrentUserObj are read through this when the pool thread
                        // runs, not when the method was called. A change made between queuing and
                        // execution therefore affects a request that is already queued.
                        BLL.bllTurnoverdetails bllTurnoverdetails = new BLL.bllTurnoverdetails(this.CurrentUserObj);
                        mResult = bllTurnoverdetails.getTurnovrClient(tnAngleselection, tcOrdercriteria, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, lcFilter);
                    }
                    else
                    {
                        // A new proxy is created for each request, so no channel state carries
                        // over from one call to the next.
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getTurnovrClient(tnAngleselection, tcOrdercriteria, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, lcFilter);
                    }
                }
                catch (Exception ex)
                {
                    // Catching every exception here lets the completion event run in all cases. An
                    // exception left unhandled on a thread-pool thread would end the process.
                    _Exception = ex;
                }

                // BeginInvoke posts the handler call to the application's dispatcher and does not
                // wait. Subscribers therefore run on the UI thread and may touch controls, while
                // this pool thread finishes immediately.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // With no subscriber, the result and any exception are dropped. The array
                    // holds only the result at index 0, the cancelled flag is false, and userState
                    // is returned exactly as the caller gave it.
                    if (this.getTurnovrClientCompleted != null)
                        this.getTurnovrClientCompleted(this, new getTurnovrClientCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests a turnover-plus-brokerage output file. The result is a list of clsZipFile
        /// rather than a single one. A second value, the output type, comes back through an out
        /// parameter and is passed to the event together with the list.
        /// </summary>
        public void getDosClientTurnplusbrokAsync(Model.ModTurnoverSC _Turnover, string tcfilename, int tncopies, int tnFileType, string OptionTyp, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                List<Model.clsZipFile> mResult = null;
                // Starts as an empty string, so the event receives a non-null output type if the
                // call throws before setting it.
                string p_OutputType = string.Empty;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllTurnoverdetails bllTurnoverdetails = new BLL.bllTurnoverdetails(this.CurrentUserObj);
                        // The local path passes a trailing 1 that the remote call has no slot for,
                        // and its out parameter comes just before that 1.
                        mResult = bllTurnoverdetails.getDosClientTurnplusbrok(_Turnover, tcfilename, tncopies, tnFileType, OptionTyp, out p_OutputType, 1);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        // On the service proxy, the out parameter is the first argument rather
                        // than following the inputs. The local and remote signatures therefore do
                        // not line up by position.
                        mResult = mProxyClient.getDosClientTurnplusbrok(out p_OutputType, _Turnover, tcfilename, tncopies, tnFileType, OptionTyp);
                    }
                }
                catch (Exception ex)
                {
                    // On failure, mResult is still null. p_OutputType keeps whatever the call had
                    // written before throwing, otherwise the empty string.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The array carries two entries: the list at index 0 and the output type at
                    // index 1. The other out-returning methods below fill it in the same order.
                    if (this.getDosClientTurnplusbrokCompleted != null)
                        this.getDosClientTurnplusbrokCompleted(this, new getDosClientTurnplusbrokCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Fetches actual settlement data for a transaction date and a market date. Both dates pass
        /// through unchanged, and the local path uses BLLActualsettlementReport, the same class the
        /// next two methods use.
        /// </summary>
        public void getActualsettlementofclfundAsync(System.DateTime dTransactionDate, System.DateTime dMarketDate, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // A new report object is built from CurrentUserObj on every call, so no
                        // report object is reused between requests.
                        BLL.BLLActualsettlementReport bllActualsettlementReport = new BLL.BLLActualsettlementReport(this.CurrentUserObj);
                        mResult = bllActualsettlementReport.getActualsettlementofclfund(dTransactionDate, dMarketDate);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getActualsettlementofclfund(dTransactionDate, dMarketDate);
                    }
                }
                catch (Exception ex)
                {
                    // The exception is kept and handed to
                    // getActualsettlementofclfundCompletedEventArgs. The caller sees it there, not
                    // as a throw from this method.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Raised on the dispatcher thread, with the clsZipFile at index 0, or null if
                    // the call failed.
                    if (this.getActualsettlementofclfundCompleted != null)
                        this.getActualsettlementofclfundCompleted(this, new getActualsettlementofclfundCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Saves or updates settlement data from a single parameter object. Unlike the report
        /// methods, the result is a string rather than a clsZipFile.
        /// </summary>
        public void SaveUpdateActualsettlementofclFundAsync(Model.ActualSettlementReportParam mdataParam, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                // Stays null when the save throws, so a handler that checks the error first will
                // not read a missing string as a real reply.
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.BLLActualsettlementReport bllActualsettlementReport = new BLL.BLLActualsettlementReport(this.CurrentUserObj);
                        mResult = bllActualsettlementReport.SaveUpdateActualsettlementofclFund(mdataParam);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.SaveUpdateActualsettlementofclFund(mdataParam);
                    }
                }
                catch (Exception ex)
                {
                    // Holds the exception instead of rethrowing it, so a failed save reaches the
                    // UI through the same event as a successful one.
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The string result is at index 0, with the caller's userState passed back so
                    // the handler can tell overlapping saves apart.
                    if (this.SaveUpdateActualsettlementofclFundCompleted != null)
                        this.SaveUpdateActualsettlementofclFundCompleted(this, new SaveUpdateActualsettlementofclFundCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Queries the settlement report object with one transaction date and delivers the
        /// clsZipFile through getDateforFundAndSecurityCompleted.
        /// </summary>
        public void getDateforFundAndSecurityAsync(System.DateTime dTransactionDate, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.BLLActualsettlementReport bllActualsettlementReport = new BLL.BLLActualsettlementReport(this.CurrentUserObj);
                        // Same report class as the two methods above, constructed again here, so
                        // the three settlement calls share no object.
                        mResult = bllActualsettlementReport.getDateforFundAndSecurity(dTransactionDate);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getDateforFundAndSecurity(dTransactionDate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Null when the call failed, in which case the exception passed alongside it
                    // is set.
                    if (this.getDateforFundAndSecurityCompleted != null)
                        this.getDateforFundAndSecurityCompleted(this, new getDateforFundAndSecurityCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Runs the profit and loss query through bllCashSegmentCumulative locally or the service
        /// remotely. The parameter object and the OptType string are forwarded as given.
        /// </summary>
        public void getActualprofitlossAsync(Model.ModTurnoverSC _ActualprofitlossParam, string OptType, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllCashSegmentCumulative bllCashSegmentCumulative = new BLL.bllCashSegmentCumulative(this.CurrentUserObj);
                        // The parameter object itself goes to the backend, so changes the caller
                        // makes to it before the pool thread runs are seen by the query.
                        mResult = bllCashSegmentCumulative.getActualprofitloss(_ActualprofitlossParam, OptType);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getActualprofitloss(_ActualprofitlossParam, OptType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getActualprofitlossCompleted != null)
                        this.getActualprofitlossCompleted(this, new getActualprofitlossCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Output-file variant of the profit and loss query. It returns one clsZipFile, not a list,
        /// plus an output type through an out parameter.
        /// </summary>
        public void getDosActualprofitlossAsync(Model.ModTurnoverSC _ActualprofitlossParam, string tcfilename, int tncopies, int tnFileType, string OptType, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Empty until the backend sets it, so a failure still reports a non-null string.
                string p_OutputType = string.Empty;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllCashSegmentCumulative bllCashSegmentCumulative = new BLL.bllCashSegmentCumulative(this.CurrentUserObj);
                        // Locally the out parameter comes last, after OptType.
                        mResult = bllCashSegmentCumulative.getDosActualprofitloss(_ActualprofitlossParam, tcfilename, tncopies, tnFileType, OptType, out p_OutputType);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        // Remotely the out parameter comes first, so the remaining arguments shift
                        // by one position compared with the local call.
                        mResult = mProxyClient.getDosActualprofitloss(out p_OutputType, _ActualprofitlossParam, tcfilename, tncopies, tnFileType, OptType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Index 0 holds the file and index 1 the output type, in the same order as the
                    // turnover-plus-brokerage method above.
                    if (this.getDosActualprofitlossCompleted != null)
                        this.getDosActualprofitlossCompleted(this, new getDosActualprofitlossCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests stock ageing data. The arguments come as int and filter-string pairs for
        /// exchange, branch, region and zone, plus holding and market dates, and both backends take
        /// them in the same order.
        /// </summary>
        public void getStockAgeingAsync(int tnEntireexchange, string tcExchange, System.DateTime tdHoldingdate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Uses bllBeneficiaryHolding, the class the ageing file method below also
                        // uses.
                        BLL.bllBeneficiaryHolding bllBeneficiaryHolding = new BLL.bllBeneficiaryHolding(this.CurrentUserObj);
                        mResult = bllBeneficiaryHolding.getStockAgeing(tnEntireexchange, tcExchange, tdHoldingdate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getStockAgeing(tnEntireexchange, tcExchange, tdHoldingdate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The single clsZipFile is at index 0, or null if the request failed.
                    if (this.getStockAgeingCompleted != null)
                        this.getStockAgeingCompleted(this, new getStockAgeingCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Output-file variant of stock ageing with seventeen inputs. Here p_OutputType is an input
        /// passed down, not an out value, so the event array carries only the file.
        /// </summary>
        public void getStockAgeingDosfileAsync(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcodefilter, bool RunDate, bool RunTime, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllBeneficiaryHolding bllBeneficiaryHolding = new BLL.bllBeneficiaryHolding(this.CurrentUserObj);
                        // Local and remote calls pass the seventeen arguments in the same order,
                        // so adding a parameter means changing both lines the same way.
                        mResult = bllBeneficiaryHolding.getStockAgeingDosfile(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcodefilter, RunDate, RunTime, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getStockAgeingDosfile(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcodefilter, RunDate, RunTime, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Unlike the other output-file methods, no output type is returned here,
                    // because the caller already supplied it.
                    if (this.getStockAgeingDosfileCompleted != null)
                        this.getStockAgeingDosfileCompleted(this, new getStockAgeingDosfileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests a pledge details output file. userState has no default here, so every caller
        /// must pass it, even as null.
        /// </summary>
        public void GetPledgeDetailsDosFileAsync(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcFileName, int tnCopies, string p_OutputType, object userState)
        {
             System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllBusinessIntel bllBusinessIntel = new BLL.bllBusinessIntel(this.CurrentUserObj);
                        // The local method is getPledgeDtlsDosfile while the proxy method is
                        // GetPledgeDetailsDosFile, but they take the same twelve arguments in the
                        // same order.
                        mResult = bllBusinessIntel.getPledgeDtlsDosfile(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcFileName, tnCopies, p_OutputType);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.GetPledgeDetailsDosFile(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcFileName, tnCopies, p_OutputType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The event field starts with a lowercase g, unlike the method name, so
                    // subscribers attach to getPledgeDetailsDosFileCompleted.
                    if (this.getPledgeDetailsDosFileCompleted != null)
                        this.getPledgeDetailsDosFileCompleted(this, new getPledgeDetailsDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests stock valuation for one int selection and a holding date through
        /// bllStockRecoBenToDel locally or the service remotely.
        /// </summary>
        public void getStockValuationAsync(int tnAngleselection, System.DateTime tdHoldingupto, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllStockRecoBenToDel bllStockRectoBentoDel = new BLL.bllStockRecoBenToDel(this.CurrentUserObj);
                        // The local variable name differs slightly from the class name but refers
                        // to the same freshly built object.
                        mResult = bllStockRectoBentoDel.getStockValuation(tnAngleselection, tdHoldingupto);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getStockValuation(tnAngleselection, tdHoldingupto);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The clsZipFile is delivered at index 0, together with the caller's
                    // userState.
                    if (this.getStockValuationCompleted != null)
                        this.getStockValuationCompleted(this, new getStockValuationCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Output-file variant of stock valuation. It returns one clsZipFile plus an output type
        /// through an out parameter.
        /// </summary>
        public void getDosStockValuationAsync(int tnAngleselection, System.DateTime tdHoldingupto, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllStockRecoBenToDel bllStockRectoBentoDel = new BLL.bllStockRecoBenToDel(this.CurrentUserObj);
                        // Locally the out parameter comes last, after tcReportOutput.
                        mResult = bllStockRectoBentoDel.getDosStockValuation(tnAngleselection, tdHoldingupto, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput, out p_OutputType);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        // Remotely the out parameter leads the argument list, as in the other
                        // proxy calls that return an output type.
                        mResult = mProxyClient.getDosStockValuation(out p_OutputType, tnAngleselection, tdHoldingupto, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Two entries again: the file at index 0 and the output type at index 1.
                    if (this.getDosStockValuationCompleted != null)
                        this.getDosStockValuationCompleted(this, new getDosStockValuationCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests a bill summary output file. It passes a client code, two filter objects, a
        /// client list and a list file name.
        /// </summary>
        public void getBillSummaryDosReportAsync(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, List<Model.getClientlisttable> _ClientList, string vClientListFileName, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllCashSegmentCumulative bllCashSegment = new BLL.bllCashSegmentCumulative(this.CurrentUserObj);
                        // Locally the work is done by getCashSegmentDosFile on
                        // bllCashSegmentCumulative, while the remote path calls
                        // getBillSummaryDosReport with the same five arguments.
                        mResult = bllCashSegment.getCashSegmentDosFile(ClientCode, objCashSegmentFilterCriteria, _listParam, _ClientList, vClientListFileName);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        // The client list object is handed to the proxy as is, so its contents
                        // when the pool thread runs are what gets sent.
                        mResult = mProxyClient.getBillSummaryDosReport(ClientCode, objCashSegmentFilterCriteria, _listParam, _ClientList, vClientListFileName);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The file result is at index 0, or null on failure.
                    if (this.getBillSummaryDosReportCompleted != null)
                        this.getBillSummaryDosReportCompleted(this, new getBillSummaryDosReportCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests bill summary information over a date range, with int and string pairs for
        /// exchange and book type and a start and end int range.
        /// </summary>
        public void getBillsummaryInformationAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType, object userState = null)
        {
            System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllCashSegmentCumulative bllCumulative = new BLL.bllCashSegmentCumulative(this.CurrentUserObj);
                        // The local call adds a trailing 1 that the remote
                        // getBillsummaryInformation call does not take.
                        mResult = bllCumulative.getBillsummaryInformation(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType,1);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getBillsummaryInformation(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Raised on the dispatcher thread with only the clsZipFile in the array.
                    if (this.getBillsummaryInformationCompleted != null)
                        this.getBillsummaryInformationCompleted(this, new getBillsummaryInformationCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests a demat client list. The local method is named getDematClientList, the proxy
        /// method getDematClientLst, and both take the same four arguments.
        /// </summary>
        public void getDematClientLstAsync(int _Angleselection, string _Ordercriteria, string _Mainstring, string _Substring, object userState = null)
        {
             System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // bllNotionalProfitLossDer also serves the company list, scrip master and
                        // demat-plus-pledge methods below, each building its own instance.
                        BLL.bllNotionalProfitLossDer bllNotionalProfitLossDer = new BLL.bllNotionalProfitLossDer(this.CurrentUserObj);
                        mResult = bllNotionalProfitLossDer.getDematClientList(_Angleselection, _Ordercriteria, _Mainstring, _Substring);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getDematClientLst(_Angleselection, _Ordercriteria, _Mainstring, _Substring);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The clsZipFile is at index 0, with the exception set if the lookup failed.
                    if (this.getDematClientLstCompleted != null)
                        this.getDematClientLstCompleted(this, new getDematClientLstCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests a company list for an int selection and a substring, through the same
        /// business-logic class as the demat client list.
        /// </summary>
        public void getCompanyListAsync(int _Angleselection, string _Substring, object userState = null)
        {
             System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllNotionalProfitLossDer bllNotionalProfitLossDer = new BLL.bllNotionalProfitLossDer(this.CurrentUserObj);
                        mResult = bllNotionalProfitLossDer.getCompanyList(_Angleselection, _Substring);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getCompanyList(_Angleselection, _Substring);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Delivered on the UI thread, so the handler may bind the result to controls
                    // directly.
                    if (this.getCompanyListCompleted != null)
                        this.getCompanyListCompleted(this, new getCompanyListCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests scrip master data from a main string and a client-or-scrip string, both
        /// forwarded unchanged.
        /// </summary>
        public void getScripMasterAsync(string tcMainString, string tcClientorScrip, object userState = null)
        {
             System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllNotionalProfitLossDer bllNotionalProfitLossDer = new BLL.bllNotionalProfitLossDer(this.CurrentUserObj);
                        mResult = bllNotionalProfitLossDer.getScripMaster(tcMainString, tcClientorScrip);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getScripMaster(tcMainString, tcClientorScrip);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // A null result together with a non-null exception means the lookup failed.
                    if (this.getScripMasterCompleted != null)
                        this.getScripMasterCompleted(this, new getScripMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        /// <summary>
        /// Requests demat plus pledge holdings. It takes eleven arguments, including a date range,
        /// client name and code ranges, and int options for LTP pickup and product breakup.
        /// </summary>
        public void getDematpluspledgeholdingAsync(int tnAngleselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcStartclientnamefilter, string tcEndclientnamefilter, string tcStartclientcode, string tcEndclientcode, int tnPickupLtp, System.DateTime tdMarketdate, int tnProductbreakup, object userState = null)
        {
             System.Threading.ThreadPool.QueueUserWorkItem(o =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        BLL.bllNotionalProfitLossDer bllNotionalProfitLossDer = new BLL.bllNotionalProfitLossDer(this.CurrentUserObj);
                        // Local and remote calls pass all eleven arguments in one order, so the
                        // two lines must change together.
                        mResult = bllNotionalProfitLossDer.getDematpluspledgeholding(tnAngleselection, tdStartdate, tdEnddate, tcClientfilter, tcStartclientnamefilter, tcEndclientnamefilter, tcStartclientcode, tcEndclientcode, tnPickupLtp, tdMarketdate, tnProductbreakup);
                    }
                    else
                    {
                        QueryDataProxy.QuanevoDataService mProxyClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = mProxyClient.getDematpluspledgeholding(tnAngleselection, tdStartdate, tdEnddate, tcClientfilter, tcStartclientnamefilter, tcEndclientnamefilter, tcStartclientcode, tcEndclientcode, tnPickupLtp, tdMarketdate, tnProductbreakup);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // Posts the outcome to the dispatcher in the same way as every method above,
                // without waiting for the handler to run.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getDematpluspledgeholdingCompleted != null)
                        this.getDematpluspledgeholdingCompleted(this, new getDematpluspledgeholdingCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }
    }
}
