/*
 * Runs each report request off the calling thread and reports the outcome back through a matching
 * Completed event raised on the WPF dispatcher. Every method here follows the same pattern.
 * Task.Factory.StartNew runs a lambda that, depending on TwoTier, either calls the in-process
 * report service built from CurrentUserObj or takes a separate MyServiceClient from
 * ServiceFactory, makes the proxy call and closes it. The returned zip file and its extra outputs
 * are packed into an object array, any exception is captured rather than thrown, and
 * Dispatcher.BeginInvoke raises the event with the caller's state. Methods whose names contain Dos
 * report an output type string; the others report an XML file name.
 */
using System;
using System.Net.Security;
using System.ServiceModel;
using System.Threading.Tasks;

namespace FenraTo.ReportDataProxy
{
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService
    {
        /// <summary>
        /// Queues the commodity turnover request and returns at once. The outcome arrives only
        /// through GetDosCommodityTurnOverCompleted, whose args get the returned zip file at index
        /// 0 and the output type at index 1. Two calls start two independent tasks whose
        /// completions may be raised in either order, so the state argument is how a caller tells
        /// them apart.
        /// </summary>
        public void GetDosCommodityTurnOverAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object state = null)
        {
            // The Task returned by StartNew is not kept, so callers cannot await, cancel or
            // observe it; the event is the only completion signal.
            Task.Factory.StartNew(() =>
            {
                // ex, mResult and p_OutputType are captured by both the work lambda and the
                // dispatcher lambda, so whatever the call leaves in them is what the event
                // receives.
                Exception ex = null;
                // Stays null if either path throws, so a handler reading index 0 gets null
                // whenever the event carries an exception.
                Model.clsZipFile mResult = null;
                // Starts as an empty string. The in-process call takes it by ref and may leave it
                // unchanged, and a failure before assignment also leaves it as is. For example, a
                // throw before assignment yields the array { null, "" } together with the
                // exception.
                string p_OutputType = string.Empty;
                try
                {
                    // TwoTier selects the in-process path; otherwise the request goes through a
                    // WCF proxy. Both paths call the same-named operation, but the in-process
                    // class takes the extra output as a trailing ref parameter, while the proxy
                    // takes it as a leading out parameter. The other arguments keep the same order
                    // on both paths.
                    if (TwoTier)
                    {
                        // Fully qualified because MyService also names the contract this client
                        // class implements. A new service instance is built from CurrentUserObj
                        // for every request.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj)
                            .GetDosCommodityTurnOver(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, ref p_OutputType);
                    }
                    else
                    {
                        // The remote call goes through a client obtained from ServiceFactory, not
                        // through this instance, even though this class is itself a ClientBase of
                        // the same contract.
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        // The out parameter is assigned on normal return, so after this line
                        // p_OutputType holds the proxy's value.
                        mResult = wscal.GetDosCommodityTurnOver(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                        // The client is handed back to ServiceFactory right after the call returns
                        // and before the completion is queued to the dispatcher.
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    // A failure from either path, including creating the client, is stored rather
                    // than rethrown. Because of this, the task itself never faults from the report
                    // call, and the error reaches the caller only through the event args.
                    ex = error;
                }
                // BeginInvoke queues the raise on the WPF dispatcher and returns without waiting,
                // so handlers run on the UI thread and may touch controls. Application.Current is
                // read here, after the call finishes, so a WPF application must still be running
                // at that moment.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // The event is read when the dispatcher runs this lambda, not when the request
                    // started. A handler attached in between still gets the result, and with no
                    // handler attached the result is dropped. The false argument marks the
                    // operation as not cancelled, since there is no cancel path.
                    if (GetDosCommodityTurnOverCompleted != null)
                        GetDosCommodityTurnOverCompleted(this, new GetDosCommodityTurnOverCompletedEventArgs(new object[] { mResult, p_OutputType }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// Same flow as GetDosCommodityTurnOverAsync, but it calls the commodity-specific operation
        /// with the same six inputs and raises GetDosCommoditySpecificCompleted, again with the zip
        /// file at index 0 and the output type at index 1.
        /// </summary>
        public void GetDosCommoditySpecificAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                // Passed by ref in process and as out remotely, so only the remote path guarantees
                // an assignment on success.
                string p_OutputType = string.Empty;
                try
                {
                    // The branch choice is read inside the task, so the value of TwoTier when the
                    // task runs decides the path, not its value when the method was called.
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj)
                            .GetDosCommoditySpecific(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, ref p_OutputType);
                    }
                    else
                    {
                        // Created, used for this single call, then closed.
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        mResult = wscal.GetDosCommoditySpecific(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    // Captured the same way as in the other methods, so mResult remains null and
                    // the exception travels in the event args.
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // Raised with an array built in the same order as the other Dos methods: the
                    // zip file first, then the output type.
                    if (GetDosCommoditySpecificCompleted != null)
                        GetDosCommoditySpecificCompleted(this, new GetDosCommoditySpecificCompletedEventArgs(new object[] { mResult, p_OutputType }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// Requests the schedule report and completes through getScheduleCompleted with the zip
        /// file and an XML file name. Each tnEntire int sits directly before its filter string
        /// (branch, zone, region, exchange). All values are forwarded unchanged, with no checks
        /// here.
        /// </summary>
        public void getScheduleAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                // Here the extra output is a file name, not an output type. It is still the second
                // element of the results array.
                string tcXMLFileName = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // All seventeen inputs pass straight through, with tcXMLFileName by ref as
                        // the eighteenth argument.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getSchedule(tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, ref tcXMLFileName);
                    }
                    else
                    {
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        // On the proxy, tcXMLFileName moves to the first position, so the
                        // seventeen inputs shift one place to the right.
                        mResult = wscal.getSchedule(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // The caller's state is passed on unchanged, so overlapping schedule requests
                    // can be matched to their callers.
                    if (getScheduleCompleted != null)
                        getScheduleCompleted(this, new getScheduleCompletedEventArgs(new object[] { mResult, tcXMLFileName }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// Takes the same inputs as getScheduleAsync plus PreFinancialYear, and completes through
        /// getBalanceSheetCompleted with the zip file and XML file name.
        /// </summary>
        public void getBalanceSheetAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                string tcXMLFileName = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // PreFinancialYear is the last input, placed just before the ref output.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getBalanceSheet(tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear, ref tcXMLFileName);
                    }
                    else
                    {
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        // On the proxy path, PreFinancialYear is the final argument because the
                        // output has moved to the front.
                        mResult = wscal.getBalanceSheet(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // The results array has two elements, matching getScheduleAsync, so a handler
                    // can read both events' results the same way.
                    if (getBalanceSheetCompleted != null)
                        getBalanceSheetCompleted(this, new getBalanceSheetCompletedEventArgs(new object[] { mResult, tcXMLFileName }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// Identical in signature and flow to getBalanceSheetAsync. Only the called operation and
        /// the raised event, getProfitlossCompleted, differ.
        /// </summary>
        public void getProfitlossAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                string tcXMLFileName = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // Several neighbouring arguments share a type, such as the string filters
                        // and the int flags. Swapping two of them would still compile, so their
                        // order must match the operation's declared order exactly.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getProfitloss(tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear, ref tcXMLFileName);
                    }
                    else
                    {
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        mResult = wscal.getProfitloss(out tcXMLFileName, tnAngleselection, tnDatasessionid, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, PreFinancialYear);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    // A failure here still queues the completion, so a waiting UI is always
                    // notified, provided a dispatcher is available.
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    if (getProfitlossCompleted != null)
                        getProfitlossCompleted(this, new getProfitlossCompletedEventArgs(new object[] { mResult, tcXMLFileName }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// Extends the profit and loss inputs with tcOptionType after tnDatasessionid, and with
        /// tcfilename, tncopies and tnFileType before PreFinancialYear. It reports an output type
        /// instead of an XML file name. That makes twenty-two inputs, so the proxy call has
        /// twenty-three arguments.
        /// </summary>
        public void getDosProfitlossAsync(int tnAngleselection, int tnDatasessionid, string tcOptionType, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string tcfilename, int tncopies, int tnFileType, string PreFinancialYear, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                // Dos variant, so the second array element is an output type string.
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj)
                            .getDosProfitloss(tnAngleselection, tnDatasessionid, tcOptionType, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, tcfilename, tncopies, tnFileType, PreFinancialYear, ref p_OutputType);
                    }
                    else
                    {
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        // On the proxy, p_OutputType comes first, followed by the twenty-two
                        // inputs in their declared order.
                        mResult = wscal.getDosProfitloss(out p_OutputType, tnAngleselection, tnDatasessionid, tcOptionType, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tcFirmFilter, tcProductFilter, tnEntireBranch, tcBranchfilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, tnEntireExchange, tcExchangeCode, tnPreviousyearComparision, tcfilename, tncopies, tnFileType, PreFinancialYear);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // Raised with the zip file and output type; cancellation is always reported as
                    // false.
                    if (getDosProfitlossCompleted != null)
                        getDosProfitlossCompleted(this, new getDosProfitlossCompletedEventArgs(new object[] { mResult, p_OutputType }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// The only method with two extra outputs. Besides the returned zip file and the XML file
        /// name, it receives a second zip file, _loclsZipFile, and passes all three to
        /// getUpFrontMarginCompleted at indexes 0, 1 and 2.
        /// </summary>
        public void getUpFrontMarginAsync(int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStockTimes, string tcExchangeFilter, string tcClientFilter, string tcStartClientCode, string tcEndClientCode, string tcStartClientName, string tcEndClientName, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                string tcXMLFileName = string.Empty;
                // Starts as null and is passed by ref in process, so it reaches the event as null
                // unless the service assigns it. It also stays null when the call throws.
                Model.clsZipFile _loclsZipFile = null;
                try
                {
                    if (TwoTier)
                    {
                        // Both ref outputs come last: the file name first, then the second zip
                        // file.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getUpFrontMargin(tnAngleSelection, tdStartdate, tdEnddate, tnStockTimes, tcExchangeFilter, tcClientFilter, tcStartClientCode, tcEndClientCode, tcStartClientName, tcEndClientName, ref tcXMLFileName, ref _loclsZipFile);
                    }
                    else
                    {
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        // The proxy takes the same two outputs as leading out parameters, in the
                        // same order, followed by the ten inputs.
                        mResult = wscal.getUpFrontMargin(out tcXMLFileName, out _loclsZipFile, tnAngleSelection, tdStartdate, tdEnddate, tnStockTimes, tcExchangeFilter, tcClientFilter, tcStartClientCode, tcEndClientCode, tcStartClientName, tcEndClientName);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // Any consumer of this event must expect three elements, unlike every other
                    // event in this class, which gets two.
                    if (getUpFrontMarginCompleted != null)
                        getUpFrontMarginCompleted(this, new getUpFrontMarginCompletedEventArgs(new object[] { mResult, tcXMLFileName, _loclsZipFile }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// Requests the courier register over a date range. The int flag for each of client,
        /// branch, region and zone sits just before its filter string, and the pairs keep that
        /// order on both paths.
        /// </summary>
        public void getCourierRegisterAsync(int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntireClient, string tcClientFilter, int tnEntireBranch, string tcBranchFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireZone, string tcZoneFilter, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                string tcXMLFileName = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // Eleven inputs, then tcXMLFileName by ref.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getCourierRegister(tnAngleSelection, tdStartdate, tdEnddate, tnEntireClient, tcClientFilter, tnEntireBranch, tcBranchFilter, tnEntireRegion, tcRegionFilter, tnEntireZone, tcZoneFilter, ref tcXMLFileName);
                    }
                    else
                    {
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        mResult = wscal.getCourierRegister(out tcXMLFileName, tnAngleSelection, tdStartdate, tdEnddate, tnEntireClient, tcClientFilter, tnEntireBranch, tcBranchFilter, tnEntireRegion, tcRegionFilter, tnEntireZone, tcZoneFilter);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // Completes with the zip file and the XML file name.
                    if (getCourierRegisterCompleted != null)
                        getCourierRegisterCompleted(this, new getCourierRegisterCompletedEventArgs(new object[] { mResult, tcXMLFileName }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// Takes getCourierRegisterAsync's inputs plus tcfilename, tncopies, tnFileType and
        /// tcOptionType, and reports an output type instead of a file name.
        /// </summary>
        public void getDosCourierRegisterAsync(int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntireClient, string tcClientFilter, int tnEntireBranch, string tcBranchFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireZone, string tcZoneFilter, string tcfilename, int tncopies, int tnFileType, string tcOptionType, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // tcOptionType is the last input here, whereas getDosProfitlossAsync
                        // passes it near the front; each call follows its own operation's order.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj)
                            .getDosCourierRegister(tnAngleSelection, tdStartdate, tdEnddate, tnEntireClient, tcClientFilter, tnEntireBranch, tcBranchFilter, tnEntireRegion, tcRegionFilter, tnEntireZone, tcZoneFilter, tcfilename, tncopies, tnFileType, tcOptionType, ref p_OutputType);
                    }
                    else
                    {
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        mResult = wscal.getDosCourierRegister(out p_OutputType, tnAngleSelection, tdStartdate, tdEnddate, tnEntireClient, tcClientFilter, tnEntireBranch, tcBranchFilter, tnEntireRegion, tcRegionFilter, tnEntireZone, tcZoneFilter, tcfilename, tncopies, tnFileType, tcOptionType);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // The second element is the output type, as in the other Dos methods.
                    if (getDosCourierRegisterCompleted != null)
                        getDosCourierRegisterCompleted(this, new getDosCourierRegisterCompletedEventArgs(new object[] { mResult, p_OutputType }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// Takes getUpFrontMarginAsync's inputs plus the file and option arguments. Unlike that
        /// method, it returns only an output type string, so its event array has two elements, not
        /// three.
        /// </summary>
        public void getDosUpFrontMarginAsync(int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStockTimes, string tcExchangeFilter, string tcClientFilter, string tcStartClientCode, string tcEndClientCode, string tcStartClientName, string tcEndClientName, string tcfilename, int tncopies, int tnFileType, string tcOptionType, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj)
                            .getDosUpFrontMargin(tnAngleSelection, tdStartdate, tdEnddate, tnStockTimes, tcExchangeFilter, tcClientFilter, tcStartClientCode, tcEndClientCode, tcStartClientName, tcEndClientName, tcfilename, tncopies, tnFileType, tcOptionType, ref p_OutputType);
                    }
                    else
                    {
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        // Only one out parameter precedes the inputs here; there is no second zip
                        // file.
                        mResult = wscal.getDosUpFrontMargin(out p_OutputType, tnAngleSelection, tdStartdate, tdEnddate, tnStockTimes, tcExchangeFilter, tcClientFilter, tcStartClientCode, tcEndClientCode, tcStartClientName, tcEndClientName, tcfilename, tncopies, tnFileType, tcOptionType);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // The results array is { zip file, output type }.
                    if (getDosUpFrontMarginCompleted != null)
                        getDosUpFrontMarginCompleted(this, new getDosUpFrontMarginCompletedEventArgs(new object[] { mResult, p_OutputType }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// Requests voucher details. tnEntirevoucher precedes the start and end voucher numbers,
        /// tcClientfilter precedes the client code and name ranges, and PreFinancialYear is the
        /// last input on both paths.
        /// </summary>
        public void getVoucherdetailsAsync(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntirevoucher, string tcStartvoucherno, string tcEndvoucherno, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndClientName, string PreFinancialYear, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                string tcXMLFileName = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // Fourteen inputs, then tcXMLFileName by ref.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getVoucherdetails(tnAngleselection, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tnEntirevoucher, tcStartvoucherno, tcEndvoucherno, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndClientName, PreFinancialYear, ref tcXMLFileName);
                    }
                    else
                    {
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        mResult = wscal.getVoucherdetails(out tcXMLFileName, tnAngleselection, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tnEntirevoucher, tcStartvoucherno, tcEndvoucherno, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndClientName, PreFinancialYear);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // Completes with the zip file and the XML file name.
                    if (getVoucherdetailsCompleted != null)
                        getVoucherdetailsCompleted(this, new getVoucherdetailsCompletedEventArgs(new object[] { mResult, tcXMLFileName }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// Here tcCashbankcode and the two dates come before tnAngleselection, unlike the methods
        /// where the angle selection leads. The order is forwarded exactly as received.
        /// </summary>
        public void getHighLowChequeDtlsAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcMainString, string tcSubString, int tnEntireVouchernos, string tcStartVouchernumber, string tcEndvouchernumber, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                string tcXMLFileName = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getHighLowChequeDtls(tcCashbankcode, tdStartdate, tdEnddate, tnAngleselection, tcMainString, tcSubString, tnEntireVouchernos, tcStartVouchernumber, tcEndvouchernumber, ref tcXMLFileName);
                    }
                    else
                    {
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        // The out file name comes first, then the nine inputs in the same order as
                        // the in-process call.
                        mResult = wscal.getHighLowChequeDtls(out tcXMLFileName, tcCashbankcode, tdStartdate, tdEnddate, tnAngleselection, tcMainString, tcSubString, tnEntireVouchernos, tcStartVouchernumber, tcEndvouchernumber);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // Completes with the zip file and the XML file name, or with null and the
                    // captured exception on failure.
                    if (getHighLowChequeDtlsCompleted != null)
                        getHighLowChequeDtlsCompleted(this, new getHighLowChequeDtlsCompletedEventArgs(new object[] { mResult, tcXMLFileName }, ex, false, state));
                }));
            });
        }

        /// <summary>
        /// Takes getVoucherdetailsAsync's inputs plus the file triple, tlPageSkip and tnPageLenth,
        /// placed before PreFinancialYear. That gives nineteen inputs, so the proxy call has twenty
        /// arguments including the leading out parameter. tlPageSkip is the only bool input in this
        /// class.
        /// </summary>
        public void getDosJournalVoucherDetailsAsync(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntirevoucher, string tcStartvoucherno, string tcEndvoucherno, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndClientName, string tcfilename, int tncopies, int tnFileType, bool tlPageSkip, int tnPageLenth, string PreFinancialYear, object state = null)
        {
            Task.Factory.StartNew(() =>
            {
                Exception ex = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // The bool and the page length sit between tnFileType and
                        // PreFinancialYear. Reordering them would break the call at compile time
                        // only where the types differ.
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj)
                            .getDosJournalVoucherDetails(tnAngleselection, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tnEntirevoucher, tcStartvoucherno, tcEndvoucherno, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndClientName, tcfilename, tncopies, tnFileType, tlPageSkip, tnPageLenth, PreFinancialYear, ref p_OutputType);
                    }
                    else
                    {
                        MyServiceClient wscal = ServiceFactory.CreateMyReportsClient();
                        mResult = wscal.getDosJournalVoucherDetails(out p_OutputType, tnAngleselection, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tnEntirevoucher, tcStartvoucherno, tcEndvoucherno, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndClientName, tcfilename, tncopies, tnFileType, tlPageSkip, tnPageLenth, PreFinancialYear);
                        ServiceFactory.CloseMyReportsClient(wscal);
                    }
                }
                catch (Exception error)
                {
                    ex = error;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() =>
                {
                    // The last of the Dos events, raised with the zip file and the output type
                    // like the others.
                    if (getDosJournalVoucherDetailsCompleted != null)
                        getDosJournalVoucherDetailsCompleted(this, new getDosJournalVoucherDetailsCompletedEventArgs(new object[] { mResult, p_OutputType }, ex, false, state));
                }));
            });
        }
    }
}
