/*
 * Runs report and file operations for the client in one of two modes and hands each outcome back
 * through an event. Every *Async method reads TwoTier. When it is set, the method builds the
 * in-process report service with CurrentUserObj and calls it directly. Otherwise it asks
 * ServiceFactory for a remote reports client and calls the operation of the same name there.
 * Either way, the return value, plus any out value, is packed into an object array and passed with
 * the caught exception and the caller's userState to that operation's own Completed event. Methods
 * with an out value differ only in where the out argument sits in each path's parameter list.
 */
namespace FenraTo.ReportDataProxy
{
    using Model;
    using System;
    using System.CodeDom.Compiler;
    using System.ServiceModel;
    using System.Windows;

    public partial class MyServiceClient : ClientBase<MyService>, MyService
    {
        /// <summary>
        /// Every *Async method in this class follows the same pattern. It queues the work on the
        /// application dispatcher and returns to the caller before any report work starts. The
        /// report call itself then runs on the dispatcher thread, not on a worker thread. The
        /// result or the failure is delivered only through the matching Completed event, never
        /// through a return value or a thrown exception.
        /// </summary>
        public void GetRunningBalanceNameAsync(Model.RunningBalanceCriteria objRunningBalanceCriteria, object userState = null)
        {
            // Application.Current must be non-null when this is called, because both the work and
            // the completion are queued on its dispatcher. BeginInvoke only queues the delegate,
            // so the caller gets no signal here about whether the report succeeded.
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                // This starts as null and stays null on success. The event args read it as the
                // Error of the completed call, so a non-null value here marks the result as
                // failed.
                Exception _Exception = null;
                // This stays null whenever the call throws, so handlers must check the Error of
                // the event args before reading the result.
                string mResult = null;

                try
                {
                    // TwoTier picks where the report is built. When it is true, the service class
                    // is created in-process with the current user object. When it is false, the
                    // call goes through a client that the factory creates for each request. Both
                    // branches must take the same arguments in the same meaning so that either
                    // mode returns the same report.
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GetRunningBalanceName(objRunningBalanceCriteria);
                    else
                    {
                        // A new client is created on every call, so no channel state is shared
                        // between requests made through this class.
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        // The criteria object is sent as given, and whatever string the remote
                        // operation returns, null included, becomes the event's result with no
                        // check on this side.
                        mResult = proxy.GetRunningBalanceName(objRunningBalanceCriteria);
                    }
                }
                catch (Exception Error)
                {
                    // Any exception from either branch is caught here, including construction,
                    // connection and service faults. It is then handed to the event instead of
                    // being thrown out of the dispatcher operation, so one failed report does not
                    // escape into the dispatcher's unhandled-exception path.
                    _Exception = Error;
                }
                // The event is raised in a second dispatcher operation and not inline. Handlers
                // therefore run after the current operation has fully finished. The captured
                // locals are read there, so they must not be changed after this point.
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // When nobody has subscribed, the result and any exception are silently
                    // dropped. Subscribe before calling if the outcome matters.
                    if (this.GetRunningBalanceNameCompleted != null)
                        this.GetRunningBalanceNameCompleted(this, new GetRunningBalanceNameCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Takes the same criteria type as GetRunningBalanceNameAsync but runs the export
        /// operation. Its string result reaches ExportRunningBalanceCompleted and not
        /// GetRunningBalanceNameCompleted, so a caller waiting on one event never sees the other
        /// method's outcome.
        /// </summary>
        public void ExportRunningBalanceAsync(Model.RunningBalanceCriteria objRunningBalanceCriteria, object userState = null)
        {
            // This work item runs on the dispatcher thread, so the export holds up other
            // dispatcher work until it returns. For two calls A then B made back to back at the
            // default priority, the queue runs A's work, then B's work, then A's event, then B's
            // event, so the events arrive in call order.
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                // These locals are created afresh for every call and captured by both delegates,
                // so overlapping calls keep separate results and errors.
                Exception _Exception = null;
                string mResult = null;

                try
                {
                    // TwoTier is read when the work item runs, not when the method is called. A
                    // change made between the call and the dispatcher picking the item up decides
                    // which path this export takes.
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).ExportRunningBalance(objRunningBalanceCriteria);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        mResult = proxy.ExportRunningBalance(objRunningBalanceCriteria);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // Methods without an out value use a one-slot array, which here holds the
                    // export's string, or null when the call threw. The third argument is false in
                    // every method of this class, and none of them offers a way to cancel a call
                    // once it is queued.
                    if (this.ExportRunningBalanceCompleted != null)
                        this.ExportRunningBalanceCompleted(this, new ExportRunningBalanceCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// FileName is passed unchanged to whichever path TwoTier selects. Nothing here checks it,
        /// so an empty or null name reaches the service as is, and any failure that follows comes
        /// back only as the event's Error.
        /// </summary>
        public void DownloadFileAsync(string FileName, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                // The downloaded file arrives as a clsZipFile. It stays null when the call throws,
                // so callers must check Error before using it.
                Model.clsZipFile mResult = null;

                try
                {
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).DownloadFile(FileName);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote and in-process calls take the same single argument, so this
                        // method has no parameter-order difference between its two paths.
                        mResult = proxy.DownloadFile(FileName);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // userState is passed through untouched, which lets one handler shared by
                    // several DownloadFileAsync calls tell them apart.
                    if (this.DownloadFileCompleted != null)
                        this.DownloadFileCompleted(this, new DownloadFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Has the same shape as DownloadFileAsync but calls the web download operation and raises
        /// DownloadFileWebCompleted. Handlers attached to DownloadFileCompleted are not told about
        /// these calls.
        /// </summary>
        public void DownloadFileWebAsync(string FileName, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).DownloadFileWeb(FileName);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        mResult = proxy.DownloadFileWeb(FileName);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.DownloadFileWebCompleted != null)
                        this.DownloadFileWebCompleted(this, new DownloadFileWebCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Both dates are DateTime and sit in the same position on each path, with dtUpdateDate
        /// before dtMarketDate. The compiler cannot tell two DateTime arguments apart, so swapping
        /// them in either call would still compile and would ask for a different report.
        /// </summary>
        public void GlobalArbitrageAsync(System.DateTime dtUpdateDate, System.DateTime dtMarketDate, string OptionName, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GlobalArbitrage(dtUpdateDate, dtMarketDate, OptionName);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        mResult = proxy.GlobalArbitrage(dtUpdateDate, dtMarketDate, OptionName);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // The single slot holds a clsZipFile here rather than the string of the
                    // running balance methods, so this method's event args type must expect that
                    // type.
                    if (this.GlobalArbitrageCompleted != null)
                        this.GlobalArbitrageCompleted(this, new GlobalArbitrageCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Forwards nine inputs in one fixed order to both paths. Six of them are strings,
        /// including RunDate and RunTime, which are passed as strings and not as DateTime. Their
        /// format is whatever the caller supplies, and a misordered string argument would still
        /// compile.
        /// </summary>
        public void GlobalArbitrageDosAsync(string FileName, System.DateTime dtUpdateDate, System.DateTime dtMarketDate, string ctxtFileName, string tcAction, int tnNoOfCopies, string RunDate, string RunTime, string OptionName, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    // This argument list must stay identical to the remote call below. With no out
                    // value, the two lists line up position for position.
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).GlobalArbitrageDos(FileName, dtUpdateDate, dtMarketDate, ctxtFileName, tcAction, tnNoOfCopies, RunDate, RunTime, OptionName);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        // tnNoOfCopies is forwarded without any range check, so zero or a negative
                        // count reaches the remote service as given.
                        mResult = proxy.GlobalArbitrageDos(FileName, dtUpdateDate, dtMarketDate, ctxtFileName, tcAction, tnNoOfCopies, RunDate, RunTime, OptionName);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.GlobalArbitrageDosCompleted != null)
                        this.GlobalArbitrageDosCompleted(this, new GlobalArbitrageDosCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Takes twelve inputs and returns one out value. Six inputs are int and three are string,
        /// and tdPoadate, tdFinancedate and tdMarketdate are three DateTime values in a row, so
        /// their order is kept only by position.
        /// </summary>
        public void DosNbfcctrlAsync(int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnFileType, int tncopies, string tcfilename, int OrderBy, int tnTransfermodeclearance, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // The output type comes back through an out parameter. It starts as an empty
                // string so the event args always carry a string, even when the call throws before
                // it is set.
                string p_OutputType = string.Empty;

                try
                {
                    // In-process, the out argument follows OrderBy and tnTransfermodeclearance
                    // comes last. OrderBy here is an int input, unlike the string out value of the
                    // same name in the delivery position methods.
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).DosNbfcctrl(tnClearbalance, tnClearstocks, tcFirmFilter, tcPoaFirmnumber, tdPoadate, tdFinancedate, tdMarketdate, tnFileType, tncopies, tcfilename, OrderBy, out p_OutputType, tnTransfermodeclearance);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote proxy puts the out parameter first, while the in-process
                        // service takes it after OrderBy. Keep each list in its own order when
                        // adding or reordering parameters, or values will be bound to the wrong
                        // parameter.
                        mResult = proxy.DosNbfcctrl(out p_OutputType, tnClearbalance, tnClearstocks, tcFirmFilter, tcPoaFirmnumber, tdPoadate, tdFinancedate, tdMarketdate, tnFileType, tncopies, tcfilename, OrderBy, tnTransfermodeclearance);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // The result array carries two slots: the clsZipFile first and the output type
                    // second. On failure the second slot holds whatever p_OutputType held when the
                    // exception was thrown, because an out argument written by the callee is
                    // already visible in this local.
                    if (this.DosNbfcctrlCompleted != null)
                        this.DosNbfcctrlCompleted(this, new DosNbfcctrlCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// All thirteen inputs are forwarded in the same order on both paths, with no out value.
        /// Ten are strings, so reordering any of them would compile. tnStartsettlement and
        /// tnShortagebuffer are the only ints and tdHoldingupto the only date.
        /// </summary>
        public void StockstoUnpledgeAsync(string tcMainString, string tcSubstring, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcDpid, System.DateTime tdHoldingupto, string tcBentopoolFilter, int tnShortagebuffer, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).StockstoUnpledge(tcMainString, tcSubstring, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcDpid, tdHoldingupto, tcBentopoolFilter, tnShortagebuffer);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        // The filter strings reach the remote client exactly as given. No trimming
                        // or empty check is done on this side.
                        mResult = proxy.StockstoUnpledge(tcMainString, tcSubstring, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcDpid, tdHoldingupto, tcBentopoolFilter, tnShortagebuffer);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.StockstoUnpledgeCompleted != null)
                        this.StockstoUnpledgeCompleted(this, new StockstoUnpledgeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Forwards eight inputs in the same order to both paths. Seven are strings and
        /// tnNoOfCopies is the only int, so swapping TransactionText and ExpectedText, for example,
        /// would compile and reach the service unnoticed.
        /// </summary>
        public void SecuritiesFirmDosAsync(string FileName, string TransactionText, string ExpectedText, string ctxtFileName, string tcAction, int tnNoOfCopies, string RunDate, string RunTime, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).SecuritiesFirmDos(FileName, TransactionText, ExpectedText, ctxtFileName, tcAction, tnNoOfCopies, RunDate, RunTime);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        mResult = proxy.SecuritiesFirmDos(FileName, TransactionText, ExpectedText, ctxtFileName, tcAction, tnNoOfCopies, RunDate, RunTime);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // A single clsZipFile slot, because this method has no out value to return.
                    if (this.SecuritiesFirmDosCompleted != null)
                        this.SecuritiesFirmDosCompleted(this, new SecuritiesFirmDosCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Returns a string result plus an output type, both delivered in the event's two-slot
        /// array. The two paths differ in more than the out position: the in-process call gets a
        /// fifth argument fixed at 1, while the remote call gets only the three inputs and the out
        /// value.
        /// </summary>
        public void getWinActualprofitlossAsync(Model.ModTurnoverSC _ActualprofitlossParam, string OptType, bool PDFTF, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                string mResult = null;
                // This starts as an empty string so the second slot of the result array is never
                // null when the call fails before assigning it.
                string p_OutputType = string.Empty;

                try
                {
                    // The literal 1 is supplied on every in-process call, and callers have no
                    // parameter through which to change it.
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getWinActualprofitloss(_ActualprofitlossParam, OptType, PDFTF, out p_OutputType, 1);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        // On the proxy the out parameter comes first. On the in-process service it
                        // sits after PDFTF.
                        mResult = proxy.getWinActualprofitloss(out p_OutputType, _ActualprofitlossParam, OptType, PDFTF);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // The slot order is the result string first, then p_OutputType. This is the
                    // same layout as DosNbfcctrlAsync even though the result type differs.
                    if (this.getWinActualprofitlossCompleted != null)
                        this.getWinActualprofitlossCompleted(this, new getWinActualprofitlossCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Takes the same three inputs as getWinActualprofitlossAsync but calls the preview
        /// operation and raises its own Completed event. A preview and a full run can therefore be
        /// queued together without their handlers mixing results.
        /// </summary>
        public void getWinActualprofitloss4PreviewAsync(Model.ModTurnoverSC _ActualprofitlossParam, string OptType, bool PDFTF, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                string mResult = null;
                // This starts as an empty string so the event args carry a string even if the
                // preview call throws.
                string p_OutputType = string.Empty;

                try
                {
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getWinActualprofitloss4Preview(_ActualprofitlossParam, OptType, PDFTF, out p_OutputType);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        // The proxy takes the out parameter first, while the in-process service
                        // takes it last. Unlike the non-preview method, no extra trailing argument
                        // is passed here.
                        mResult = proxy.getWinActualprofitloss4Preview(out p_OutputType, _ActualprofitlossParam, OptType, PDFTF);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // Both slots are filled on failure too: mResult is null, and p_OutputType
                    // holds the value it had when the exception was thrown.
                    if (this.getWinActualprofitloss4PreviewCompleted != null)
                        this.getWinActualprofitloss4PreviewCompleted(this, new getWinActualprofitloss4PreviewCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// All nineteen inputs are strings, so the compiler cannot catch a swapped pair such as
        /// tcStartclientcode and tcEndclientcode. Each start value must sit directly before its end
        /// value in both calls.
        /// </summary>
        public void DeliveryPositionAsync(string tcDematsettlementfilter, string tcClientfilter, string tcScripfilter, string tcMainstring, string tcSubstring, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string OptionType, string tcStartclientname, string tcEndclientname, string tcStartclientcode, string tcEndclientcode, string tcStartscripcode, string tcEndscripcode, string tcStartscripname, string tcEndscripname, string DeliveryStatus, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // OrderBy is an out value filled by the report call, not an input. It starts as an
                // empty string so the second result slot is defined when the call fails.
                string OrderBy = string.Empty;

                try
                {
                    // In-process, out OrderBy sits between tcEndscripname and DeliveryStatus. On
                    // the remote call it comes first, and DeliveryStatus follows tcEndscripname
                    // directly.
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).DeliveryPosition(tcDematsettlementfilter, tcClientfilter, tcScripfilter, tcMainstring, tcSubstring, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, OptionType, tcStartclientname, tcEndclientname, tcStartclientcode, tcEndclientcode, tcStartscripcode, tcEndscripcode, tcStartscripname, tcEndscripname, out OrderBy, DeliveryStatus);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        mResult = proxy.DeliveryPosition(out OrderBy, tcDematsettlementfilter, tcClientfilter, tcScripfilter, tcMainstring, tcSubstring, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, OptionType, tcStartclientname, tcEndclientname, tcStartclientcode, tcEndclientcode, tcStartscripcode, tcEndscripcode, tcStartscripname, tcEndscripname, DeliveryStatus);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // The two slots are the clsZipFile and the OrderBy string that the called path
                    // wrote.
                    if (this.DeliveryPositionCompleted != null)
                        this.DeliveryPositionCompleted(this, new DeliveryPositionCompletedEventArgs(new object[] { mResult, OrderBy }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Takes twenty-one inputs. Compared with DeliveryPositionAsync, NoCopies and SendOutputto
        /// take the places of tcClientfilter and tcScripfilter, and DtTrans and IsPageSkip are
        /// added. NoCopies is a string here, unlike the int copy counts of other methods, so it is
        /// passed on without parsing.
        /// </summary>
        public void getDeliveryPositionDosFileAsync(string tcDematsettlementfilter, string NoCopies, string SendOutputto, string tcMainstring, string tcSubstring, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string OptionType, string tcStartclientname, string tcEndclientname, string tcStartclientcode, string tcEndclientcode, string tcStartscripcode, string tcEndscripcode, string tcStartscripname, string tcEndscripname, System.DateTime DtTrans, bool IsPageSkip, string DeliveryStatus, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // This starts as an empty string and holds the OrderBy out value, which is
                // returned in the second result slot.
                string OrderBy = string.Empty;

                try
                {
                    // In-process, out OrderBy follows DtTrans and comes before IsPageSkip. On the
                    // remote call it is first. DtTrans, IsPageSkip and DeliveryStatus must keep
                    // that order on both paths, because the arguments are bound by position and
                    // not by name.
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getDeliveryPositionDosFile(tcDematsettlementfilter, NoCopies, SendOutputto, tcMainstring, tcSubstring, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, OptionType, tcStartclientname, tcEndclientname, tcStartclientcode, tcEndclientcode, tcStartscripcode, tcEndscripcode, tcStartscripname, tcEndscripname, DtTrans, out OrderBy, IsPageSkip, DeliveryStatus);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        mResult = proxy.getDeliveryPositionDosFile(out OrderBy, tcDematsettlementfilter, NoCopies, SendOutputto, tcMainstring, tcSubstring, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, OptionType, tcStartclientname, tcEndclientname, tcStartclientcode, tcEndclientcode, tcStartscripcode, tcEndscripcode, tcStartscripname, tcEndscripname, DtTrans, IsPageSkip, DeliveryStatus);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.getDeliveryPositionDosFileCompleted != null)
                        this.getDeliveryPositionDosFileCompleted(this, new getDeliveryPositionDosFileCompletedEventArgs(new object[] { mResult, OrderBy }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Sends a criteria object and a file name and gets back a string, which is delivered in a
        /// single slot. Unlike the delivery position methods, it has no out value.
        /// </summary>
        public void ExportDeliveryPositionAsync(Model.DelSharesDematCriteria objDelSharesDematCriteria, string FileName, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                string mResult = null;

                try
                {
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).ExportDeliveryPosition(objDelSharesDematCriteria, FileName);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        mResult = proxy.ExportDeliveryPosition(objDelSharesDematCriteria, FileName);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.ExportDeliveryPositionCompleted != null)
                        this.ExportDeliveryPositionCompleted(this, new ExportDeliveryPositionCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Forwards eleven inputs in the same order on both paths. The ints tnEntireexchange,
        /// tnEntirebranch, tnEntireregion and tnEntirezone each sit directly before a string,
        /// tcBeneficiaryfilter follows tdHoldingdate, and tdMarketdate comes last.
        /// </summary>
        public void getStockAgeingAsync(int tnEntireexchange, string tcExchange, System.DateTime tdHoldingdate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getStockAgeing(tnEntireexchange, tcExchange, tdHoldingdate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        mResult = proxy.getStockAgeing(tnEntireexchange, tcExchange, tdHoldingdate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.getStockAgeingCompleted != null)
                        this.getStockAgeingCompleted(this, new getStockAgeingCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Forwards three ints and then two dates unchanged. tnStartserialno and tnEndserialno are
        /// not compared here, so a start above the end reaches the service as given.
        /// </summary>
        public void PledgeInstructionAsync(int tnEntireserial, int tnStartserialno, int tnEndserialno, System.DateTime tdExecutiondate, System.DateTime tdMarketdate, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).PledgeInstruction(tnEntireserial, tnStartserialno, tnEndserialno, tdExecutiondate, tdMarketdate);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        mResult = proxy.PledgeInstruction(tnEntireserial, tnStartserialno, tnEndserialno, tdExecutiondate, tdMarketdate);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    if (this.PledgeInstructionCompleted != null)
                        this.PledgeInstructionCompleted(this, new PledgeInstructionCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }

        /// <summary>
        /// Forwards eight inputs in the same order to both paths. tnNoOfCopies is the only int and
        /// ExecutionDate the only date, so the six strings depend on position alone.
        /// </summary>
        public void getPledgeeInstructionDosFileAsync(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null)
        {
            Application.Current.Dispatcher.BeginInvoke((Action)delegate
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (this.TwoTier)
                        mResult = new SolvoRa.Report.ReportService.MyService(CurrentUserObj).getPledgeeInstructionDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    else
                    {
                        var proxy = ServiceFactory.CreateMyReportsClient();
                        mResult = proxy.getPledgeeInstructionDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                }
                catch (Exception Error)
                {
                    _Exception = Error;
                }
                Application.Current.Dispatcher.BeginInvoke((Action)delegate
                {
                    // A single clsZipFile slot, which is null whenever either path threw.
                    if (this.getPledgeeInstructionDosFileCompleted != null)
                        this.getPledgeeInstructionDosFileCompleted(this, new getPledgeeInstructionDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
            });
        }
    }
}
