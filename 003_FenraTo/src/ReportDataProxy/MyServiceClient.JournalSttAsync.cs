/*
 * Runs report-generation calls off the calling thread and hands their results back through
 * per-method completion events raised on the WPF application dispatcher. Each method starts a task
 * that calls the same-named report method in one of two ways. When TwoTier is set, it calls
 * in-process on a new SolvoRa.Report.ReportService.MyService built from CurrentUserObj. Otherwise
 * it calls remotely, on a client from ServiceFactory.CreateMyReportsClient. Any exception is
 * caught and kept, then a queued dispatcher callback packs the return value and any output values
 * into an object array and raises the Completed event with that exception, a cancelled flag of
 * false and the caller's userState. Each run keeps its result, outputs and exception in its own
 * captured locals, so overlapping calls do not overwrite one another.
 */
#pragma warning disable 1591

namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {


        /// <summary>
        /// Returns to the caller at once; the outcome arrives only through
        /// getJournalVoucherCompleted. The event field is read when the queued dispatcher callback
        /// runs, so a handler attached after that point never sees this result. The userState
        /// passed here comes back unchanged in the event arguments, which lets a handler tell
        /// overlapping requests apart.
        /// </summary>
        public void getJournalVoucherAsync(int tnAngleSelection, string tcMainString, string tcSubString, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFiltercriteria, object userState = null) {
            // The returned Task is discarded, so nothing here waits for or cancels the run; the
            // event raised at the end is the only completion signal.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starting at an empty string means that if the call throws before assigning the
                // output name, the handler gets an empty string rather than null in the second
                // array slot.
                string tcXMLFileName = string.Empty;
                // A new Completion per run holds this run's results. Two runs in flight never
                // share output fields.
                // Start from known defaults. If the service throws before filling the output file
                // name, the handler sees an empty string rather than an unset field.
                try {
                    // Begin Service Method "getJournalVoucher"
                    if (this.TwoTier) {
                        // In-process path: a service object is built for this one call from
                        // CurrentUserObj. The file name goes by ref between the end date and the
                        // filter, so a value the service writes before throwing is still what the
                        // event receives.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getJournalVoucher(tnAngleSelection, tcMainString, tcSubString, tdStartdate, tdEnddate, ref tcXMLFileName, tcFiltercriteria);
                    }
                    else {
                        // Remote path: a new client is created for every call rather than reused
                        // from this instance.
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The proxy signature puts the file name first as an out parameter, unlike
                        // the in-process order, so a new parameter has to be added at the matching
                        // position in each of the two calls separately.
                        mResult = client.getJournalVoucher(out tcXMLFileName, tnAngleSelection, tcMainString, tcSubString, tdStartdate, tdEnddate, tcFiltercriteria);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // The exception is kept instead of rethrown, so a failure still reaches the
                    // handler through the event arguments, with mResult left null.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Runs on the dispatcher thread. With no subscriber, the result is dropped
                    // without any signal. The array order, result then file name, is the position
                    // each value has in the event arguments.
                    if (this.getJournalVoucherCompleted != null) this.getJournalVoucherCompleted(this, new getJournalVoucherCompletedEventArgs(new object[] { mResult, tcXMLFileName }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests the DOS-format journal voucher for the given output file name, copy count and
        /// file type. The service reports an output type string, which the event carries as its
        /// second value after the zip result.
        /// </summary>
        public void getDosJournalVoucherAsync(int tnAngleSelection, string tcMainString, string tcSubString, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcfilename, int tncopies, int tnFileType, string tcFiltercriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Empty by default, so a failed run still passes a non-null output type to the
                // handler.
                string p_OutputType = string.Empty;
                try {
                    // Begin Service Method "getDosJournalVoucher"
                    if (this.TwoTier) {
                        // In-process order puts ref p_OutputType after tnFileType and before
                        // tcFiltercriteria, while the remote call below takes it first as out.
                        // Both calls must be kept in step when parameters change.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDosJournalVoucher(tnAngleSelection, tcMainString, tcSubString, tdStartdate, tdEnddate, tcfilename, tncopies, tnFileType, ref p_OutputType, tcFiltercriteria);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // Any remote fault surfaces here as an exception and is captured by the
                        // catch below, like an in-process failure.
                        mResult = client.getDosJournalVoucher(out p_OutputType, tnAngleSelection, tcMainString, tcSubString, tdStartdate, tdEnddate, tcfilename, tncopies, tnFileType, tcFiltercriteria);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // After a failure, mResult stays null and p_OutputType keeps whatever it held
                    // when the exception was thrown.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event arguments receive two values, zip result then output type, plus
                    // the captured exception.
                    if (this.getDosJournalVoucherCompleted != null) this.getDosJournalVoucherCompleted(this, new getDosJournalVoucherCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests the Form10db data files. Unlike most methods here, it has no out or ref value,
        /// so the event array holds only the zip result. DigitalFileName defaults to an empty
        /// string when omitted and is forwarded unchanged on both paths.
        /// </summary>
        public void getForm10dbDatFilesAsync(int angleselection, int sortorder, string ReportLocation, string digitalprovider, System.DateTime Enddate, string tcExchangeOperation, string DigitalFileName = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    // Begin Service Method "getForm10dbDatFiles"
                    if (this.TwoTier) {
                        // With no output parameter, both calls take the same arguments in the same
                        // order.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getForm10dbDatFiles(angleselection, sortorder, ReportLocation, digitalprovider, Enddate, tcExchangeOperation, DigitalFileName);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The remote client receives exactly the in-process argument list,
                        // including the defaulted DigitalFileName.
                        mResult = client.getForm10dbDatFiles(angleselection, sortorder, ReportLocation, digitalprovider, Enddate, tcExchangeOperation, DigitalFileName);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // A captured exception leaves mResult null, so the single array element passed
                    // to the event is null as well.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // A one-element array: handlers read only the result slot here.
                    if (this.getForm10dbDatFilesCompleted != null) this.getForm10dbDatFilesCompleted(this, new getForm10dbDatFilesCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests the STT client list over a set of client, exchange, book type and date filters,
        /// all forwarded untouched. The service also returns an XML file name alongside the zip
        /// result.
        /// </summary>
        public void getSTTClientListAsync(int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchangeOperation, int tnIgnoreconfirm, System.DateTime tdFoStartdate, System.DateTime tdFoenddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Empty by default, so the second array slot is never null after a failed run
                // unless the service itself assigned null.
                string tcXMLFileName = string.Empty;
                try {
                    // Begin Service Method "getSTTClientList"
                    if (this.TwoTier) {
                        // The in-process call takes the XML file name by ref after tnIgnoreconfirm
                        // and before the two F&O dates. A maintainer changing this list must keep
                        // that position distinct from the remote order.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getSTTClientList(tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchangeOperation, tnIgnoreconfirm, ref tcXMLFileName, tdFoStartdate, tdFoenddate);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The remote call takes the same filters but moves the XML file name to
                        // the front as out.
                        mResult = client.getSTTClientList(out tcXMLFileName, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchangeOperation, tnIgnoreconfirm, tdFoStartdate, tdFoenddate);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // As in the other methods, the failure is held for the event instead of ending
                    // the task.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Result first, XML file name second: the same layout as the journal voucher
                    // event.
                    if (this.getSTTClientListCompleted != null) this.getSTTClientListCompleted(this, new getSTTClientListCompletedEventArgs(new object[] { mResult, tcXMLFileName }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests the STT calculation. It adds a UDS manual client filter and a CSV name to the
        /// client-list filters and produces two outputs, a file name and a member code.
        /// </summary>
        public void getSttcalculationAsync(int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcUDSManualClFilter, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchangeOperation, int tnIgnoreconfirm, string tcCSVName, System.DateTime tdFoStartdate, System.DateTime tdFoenddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Both outputs start empty, so a failed run yields a three-element array of null,
                // empty string and empty string.
                string tcFileName = string.Empty;
                string tcMemberCode = string.Empty;
                try {
                    // Begin Service Method "getSttcalculation"
                    if (this.TwoTier) {
                        // The two refs follow tcCSVName in file-name, member-code order, ahead of
                        // the F&O dates.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getSttcalculation(tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcUDSManualClFilter, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchangeOperation, tnIgnoreconfirm, tcCSVName, ref tcFileName, ref tcMemberCode, tdFoStartdate, tdFoenddate);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The remote signature lists the same two outputs first and in the same
                        // relative order, then the inputs.
                        mResult = client.getSttcalculation(out tcFileName, out tcMemberCode, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcUDSManualClFilter, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchangeOperation, tnIgnoreconfirm, tcCSVName, tdFoStartdate, tdFoenddate);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // The outputs keep their initial or partially written values when the call
                    // throws.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // A three-element array of result, file name, member code; handlers depend on
                    // this order by position.
                    if (this.getSttcalculationCompleted != null) this.getSttcalculationCompleted(this, new getSttcalculationCompletedEventArgs(new object[] { mResult, tcFileName, tcMemberCode }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests the DOS STT annexure printout, combining the calculation filters with the file
        /// name, copies, file type and segment. It returns an output type and a member code.
        /// </summary>
        public void GetDosSTTAnnexurePrintOutAsync(int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcUDSManualClFilter, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcfilename, int tncopies, int tnFileType, string tcSegment, string tcExchangeOperation, int tnIgnoreconfirm, System.DateTime tdFoStartdate, System.DateTime tdFoenddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Both outputs default to empty strings so handlers get non-null values on
                // failure.
                string p_OutputType = string.Empty;
                string tcMemberCode = string.Empty;
                try {
                    // Begin Service Method "GetDosSTTAnnexurePrintOut"
                    if (this.TwoTier) {
                        // In-process, the two refs sit after tcExchangeOperation and before
                        // tnIgnoreconfirm. That is a different spot from the file-name refs in
                        // getSttcalculation, so each call site has to be checked on its own.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetDosSTTAnnexurePrintOut(tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcUDSManualClFilter, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcfilename, tncopies, tnFileType, tcSegment, tcExchangeOperation, ref p_OutputType, ref tcMemberCode, tnIgnoreconfirm, tdFoStartdate, tdFoenddate);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The remote call again takes output type then member code first as out
                        // parameters.
                        mResult = client.GetDosSTTAnnexurePrintOut(out p_OutputType, out tcMemberCode, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcUDSManualClFilter, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcfilename, tncopies, tnFileType, tcSegment, tcExchangeOperation, tnIgnoreconfirm, tdFoStartdate, tdFoenddate);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // A captured exception is reported alongside whatever output values were
                    // already set.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Result, output type, member code: the same three-slot shape as the
                    // calculation event, with the output type in the second slot.
                    if (this.GetDosSTTAnnexurePrintOutCompleted != null) this.GetDosSTTAnnexurePrintOutCompleted(this, new GetDosSTTAnnexurePrintOutCompletedEventArgs(new object[] { mResult, p_OutputType, tcMemberCode }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// The only method here whose result is a list of strings instead of a zip file, built from
        /// two filter objects. Its second output is a list as well.
        /// </summary>
        public void GetFinanceDematReportAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                System.Collections.Generic.List<string> mResult = null;
                // Starts as null, not empty, so the in-process call receives a null list by ref. A
                // handler must allow for null in the second slot when the service does not assign
                // it or the call fails.
                System.Collections.Generic.List<string> p_OutputType = null;
                try {
                    // Begin Service Method "GetFinanceDematReport"
                    if (this.TwoTier) {
                        // The filter objects are passed by reference, so anything the in-process
                        // service changes on them is visible to the caller's instances.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetFinanceDematReport(objFinanceFilterCriteria, objFinanceGridCriteria, ref p_OutputType);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The remote call takes the output list first as out, then the two filter
                        // objects.
                        mResult = client.GetFinanceDematReport(out p_OutputType, objFinanceFilterCriteria, objFinanceGridCriteria);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // On failure both list slots can reach the handler as null.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // A two-element array of result list then output list.
                    if (this.GetFinanceDematReportCompleted != null) this.GetFinanceDematReportCompleted(this, new GetFinanceDematReportCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests the DOS exchange obligation report. Exchanges, permitted segments, exchange
        /// operations and the last list argument are passed as lists of strings, along with a date
        /// range, output settings and a custodian flag.
        /// </summary>
        public void GetDosExchangeObligationAsync(System.Collections.Generic.List<string> loExchange, System.Collections.Generic.List<string> loSegmentPermitted, System.Collections.Generic.List<string> loExchangeOperation, System.DateTime tdStartDate, System.DateTime tdEndDate, string tcfilename, int tncopies, int tnFileType, int tnIncludeCustodian, System.Collections.Generic.List<string> loWapOperation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Empty by default so a failed run still passes a string output type.
                string p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosExchangeObligation"
                    if (this.TwoTier) {
                        // Here the in-process ref output is the last argument, after all the
                        // inputs.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetDosExchangeObligation(loExchange, loSegmentPermitted, loExchangeOperation, tdStartDate, tdEndDate, tcfilename, tncopies, tnFileType, tnIncludeCustodian, loWapOperation, ref p_OutputType);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // Remotely, the output type comes first as out, followed by the inputs in
                        // the same order as in-process.
                        mResult = client.GetDosExchangeObligation(out p_OutputType, loExchange, loSegmentPermitted, loExchangeOperation, tdStartDate, tdEndDate, tcfilename, tncopies, tnFileType, tnIncludeCustodian, loWapOperation);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // The lists are never read after the call, so a failure only affects the
                    // result and output type sent to the event.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Result then output type, as in the other DOS-format requests.
                    if (this.GetDosExchangeObligationCompleted != null) this.GetDosExchangeObligationCompleted(this, new GetDosExchangeObligationCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests the DOS normal brokerage report. It has the same parameters as
        /// GetDosDeliveryBrokerageAsync but calls a different service method and raises a different
        /// event, so the two cannot share a handler without checking which event fired.
        /// </summary>
        public void GetDosNormalBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Empty default output type, reported unchanged if the service never assigns it.
                string p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosNormalBrokerage"
                    if (this.TwoTier) {
                        // In-process, the ref output type is last, after tcOptionType.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetDosNormalBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType, ref p_OutputType);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The remote call takes the output type first, then the same seven inputs
                        // in order.
                        mResult = client.GetDosNormalBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // Keeps the failure for the handler.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Two slots, zip result and output type.
                    if (this.GetDosNormalBrokerageCompleted != null) this.GetDosNormalBrokerageCompleted(this, new GetDosNormalBrokerageCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests the DOS margin declaration. Eighteen inputs, including dataset file name,
        /// transaction date, numeric switches, sorting order and special message, go through on
        /// both paths in the same relative order.
        /// </summary>
        public void GetMarginDosDeclarationAsync(string tcDatasetFilenm, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, System.DateTime tdTransactionDate, int tnCustomFormat, int tnHairCutApply, int tnPOA_Value, int tnPPOA_Value, int tnExposureMargin_Value, int tnMasterAsAddition, string tcOutputFormat, int tnSortingOrder, string tcSpecialMessage, int tnLatestCircular, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Defaults to empty so failure still delivers a string output type.
                string p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetMarginDosDeclaration"
                    if (this.TwoTier) {
                        // The in-process ref output type comes after every input, following
                        // tnLatestCircular.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetMarginDosDeclaration(tcDatasetFilenm, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tdTransactionDate, tnCustomFormat, tnHairCutApply, tnPOA_Value, tnPPOA_Value, tnExposureMargin_Value, tnMasterAsAddition, tcOutputFormat, tnSortingOrder, tcSpecialMessage, tnLatestCircular, ref p_OutputType);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // The remote signature puts the output type first, so a parameter added to
                        // the in-process call must also be added here, one place further along.
                        mResult = client.GetMarginDosDeclaration(out p_OutputType, tcDatasetFilenm, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tdTransactionDate, tnCustomFormat, tnHairCutApply, tnPOA_Value, tnPPOA_Value, tnExposureMargin_Value, tnMasterAsAddition, tcOutputFormat, tnSortingOrder, tcSpecialMessage, tnLatestCircular);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // The exception travels to the handler instead of escaping the task.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Result and output type in that order.
                    if (this.GetMarginDosDeclarationCompleted != null) this.GetMarginDosDeclarationCompleted(this, new GetMarginDosDeclarationCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests the DOS family master report for a main string, output file settings and a firm
        /// name.
        /// </summary>
        public void GetDosFamilyMasterAsync(string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Empty default for the output type reported on failure.
                string p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosFamilyMaster"
                    if (this.TwoTier) {
                        // In-process, the ref output type is last, after tcFirmname.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetDosFamilyMaster(lcMainString, tcfilename, tncopies, tnFileType, tcFirmname, ref p_OutputType);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // Remote order: output type first, then the same five inputs.
                        mResult = client.GetDosFamilyMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // The captured exception is reported with a null result.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Two-slot array, result then output type.
                    if (this.GetDosFamilyMasterCompleted != null) this.GetDosFamilyMasterCompleted(this, new GetDosFamilyMasterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Like GetDosFamilyMasterAsync, but it takes an extra sub-string right after the main
        /// string and calls the sub-family service method and event.
        /// </summary>
        public void GetDosSubFamilyMasterAsync(string lcMainString, string lcSubString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Empty default for the output type seen on failure.
                string p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosSubFamilyMaster"
                    if (this.TwoTier) {
                        // The ref output type again trails all inputs, after tcFirmname.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetDosSubFamilyMaster(lcMainString, lcSubString, tcfilename, tncopies, tnFileType, tcFirmname, ref p_OutputType);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // Remote order: out output type first, then the six inputs with
                        // lcSubString second.
                        mResult = client.GetDosSubFamilyMaster(out p_OutputType, lcMainString, lcSubString, tcfilename, tncopies, tnFileType, tcFirmname);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // Keeps the failure for the event.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Result then output type to GetDosSubFamilyMasterCompleted.
                    if (this.GetDosSubFamilyMasterCompleted != null) this.GetDosSubFamilyMasterCompleted(this, new GetDosSubFamilyMasterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests the DOS setup accounts master report. It has the same parameter list as the
        /// family master request but uses its own service method and event.
        /// </summary>
        public void GetDosSetupAccountsMasterAsync(string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Empty default for the output type on failure.
                string p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosSetupAccountsMaster"
                    if (this.TwoTier) {
                        // In-process, the ref output type is last.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetDosSetupAccountsMaster(lcMainString, tcfilename, tncopies, tnFileType, tcFirmname, ref p_OutputType);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // Remote order: out output type first, then the five inputs.
                        mResult = client.GetDosSetupAccountsMaster(out p_OutputType, lcMainString, tcfilename, tncopies, tnFileType, tcFirmname);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // A captured exception leaves the result null for the handler.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Two slots, result then output type.
                    if (this.GetDosSetupAccountsMasterCompleted != null) this.GetDosSetupAccountsMasterCompleted(this, new GetDosSetupAccountsMasterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Requests the DOS delivery brokerage report with the same inputs as the normal brokerage
        /// request; only the service method and event differ.
        /// </summary>
        public void GetDosDeliveryBrokerageAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Empty default output type, passed on if never assigned.
                string p_OutputType = string.Empty;
                try {
                    // Begin Service Method "GetDosDeliveryBrokerage"
                    if (this.TwoTier) {
                        // In-process, the ref output type follows tcOptionType as the last
                        // argument.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetDosDeliveryBrokerage(tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType, ref p_OutputType);
                    }
                    else {
                        MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                        // Remote order: out output type first, then the seven inputs.
                        mResult = client.GetDosDeliveryBrokerage(out p_OutputType, tcMainstring, tcfilename, tncopies, tnFileType, tcStartCode, tcEndCode, tcOptionType);
                    }
                    // End Service Method
                }
                catch (System.Exception e) {
                    // The failure is held for the event rather than rethrown.
                    _Exception = e;
                }
                // We use BeginInvoke to allow the synchronous
                // callback to return before the asynchronous event
                // handler is finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Raised on the dispatcher with result and output type.
                    if (this.GetDosDeliveryBrokerageCompleted != null) this.GetDosDeliveryBrokerageCompleted(this, new GetDosDeliveryBrokerageCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

    }
}
#pragma warning restore 1591
