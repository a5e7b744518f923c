/*
 * Runs the blocking half of a set of the client's asynchronous operations and reports each outcome
 * back on the WPF UI thread. Each handler takes one object that must be its own private state
 * class, reads the request fields and the owning client from it, and then takes one of two paths.
 * When the client's TwoTier flag is set, it calls SolvoRa.Report.ReportService.MyService in this
 * process under the client's CurrentUserObj. Otherwise it calls the same-named operation through a
 * new client from ServiceFactory.CreateMyReportsClient. Failures are caught and carried as data.
 * The result, any string output, the error and the caller's userState are then queued with
 * Dispatcher.BeginInvoke and raised through the matching Completed event, with the cancelled flag
 * false in every handler.
 */
#pragma warning disable 1591

namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {

        /// <summary>
        /// Worker body for derpossummary. The argument is cast to DerpossummaryState before the try
        /// block, so a null argument, or an object of another type, throws to whoever invoked this
        /// method and no Completed event is raised. On success it yields a zip result plus an XML
        /// file name filled in by the service.
        /// </summary>
        private void Onderpossummaryheaders(object CsvEnc) {
            // The owning client comes from the state, not from this instance. Its TwoTier flag,
            // CurrentUserObj and derpossummaryCompleted event drive the rest of the method, so a
            // state built for one client reports only to that client.
            MyServiceClient client = (MyServiceClient)(((DerpossummaryState) (CsvEnc)).MyServiceClient);
            DerpossummaryState state = (DerpossummaryState) (CsvEnc);
            System.Exception exception = null;
            Model.clsZipFile result = null;
            // Starts empty. If the call fails before it assigns this name, the empty string is
            // still packed into the event arguments next to a null result.
            string vXmlFileName = string.Empty;
            try {
                // TwoTier picks the path. True runs the service class directly in this process
                // with the client's current user object. False sends the same values through a
                // separate proxy client. Both paths read the same state fields.
                if (client.TwoTier) {
                    // In this overload the file name is passed by ref, between
                    // tnCorporateCollateralfactor and tnPickupltp. The proxy overload instead
                    // takes it as an out first argument. When a field is added or reordered, both
                    // argument lists must be changed in step.
                    result = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj).derpossummary(state.tnDatasessionid, state.tcExchangecode, state.tcBooktypecode, state.tnVallan, state.tdTransactiondate, state.tcDbfalias, state.tnAngleselection, state.tcBackend, state.tnOnlyfofa, state.tdFinancedate, state.tnExcludebillspan, state.tlFamily, state.tnOnlyviolation, state.tnViolationamount, state.tcOrderdataby, state.tnIgnoresubbroker, state.tnClienttrades, state.tnFoStocks, state.tnMarginstock, state.tcSettlementfilter, state.tnIlliquidpickup, state.tdIlliquiddate, state.tnCorporateCollateralfactor, ref vXmlFileName, state.tnPickupltp, state.tdMarketdate);
                }
                else {
                    // A new proxy client is created on every call down this path. The current
                    // client only supplies the flag, the user object and the event to raise.
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.derpossummary(out vXmlFileName, state.tnDatasessionid, state.tcExchangecode, state.tcBooktypecode, state.tnVallan, state.tdTransactiondate, state.tcDbfalias, state.tnAngleselection, state.tcBackend, state.tnOnlyfofa, state.tdFinancedate, state.tnExcludebillspan, state.tlFamily, state.tnOnlyviolation, state.tnViolationamount, state.tcOrderdataby, state.tnIgnoresubbroker, state.tnClienttrades, state.tnFoStocks, state.tnMarginstock, state.tcSettlementfilter, state.tnIlliquidpickup, state.tdIlliquiddate, state.tnCorporateCollateralfactor, state.tnPickupltp, state.tdMarketdate);
                }
            }
            catch (System.Exception _exception) {
                // Any exception, including one thrown while creating the proxy, is stored rather
                // than rethrown. The result then stays null, and the failure reaches subscribers
                // only through the event arguments.
                exception = _exception;
            }
           // Queues the completion on the WPF application's dispatcher without waiting, so
           // handlers run on the UI thread and this worker returns at once. Application.Current
           // must exist when this line runs.
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                // The subscription is checked when the queued delegate runs on the UI thread, not
                // when the work finished. If nobody is subscribed at that moment, the result and
                // any error are discarded silently.
                if ((client.derpossummaryCompleted != null)) {
                    // Values are packed by position: the zip result at index 0 and the XML file
                    // name at index 1. The event argument class has to read them in the same
                    // order, or callers get the wrong value.
                    client.derpossummaryCompleted(client, new derpossummaryCompletedEventArgs(new object[] {
                                    result,
                                    vXmlFileName}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for getDpDetails. It passes five state fields and returns one zip result
        /// with no string output. Both paths take the same arguments in the same order, so only the
        /// callee differs.
        /// </summary>
        private void OngetDpDetailsheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetDpDetailsState) (CsvEnc)).MyServiceClient);
            GetDpDetailsState state = (GetDpDetailsState) (CsvEnc);
            System.Exception exception = null;
            Model.clsZipFile result = null;
            try {
                if (client.TwoTier) {
                    // The in-process service object is created per call with the client's
                    // CurrentUserObj and is used once.
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    result = proxys.getDpDetails(state.tcMainString, state.tcOutputFileName, state.tnNoOfCopies, state.tcCompnayName, state.tcAction);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.getDpDetails(state.tcMainString, state.tcOutputFileName, state.tnNoOfCopies, state.tcCompnayName, state.tcAction);
                }
            }
            catch (System.Exception _exception) {
                // A failure leaves result null. The exception is handed to the UI thread through
                // the event arguments.
                exception = _exception;
            }
            // Same UI-thread hand-off as the other handlers. Here the array carries only the zip
            // result at index 0.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.getDpDetailsCompleted != null)) {
                    client.getDpDetailsCompleted(client, new getDpDetailsCompletedEventArgs(new object[] {
                            result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for Spaninterestcalculation. It forwards the interest options object, the
        /// date range, the GST offset accounts and the service state, and returns a zip result plus
        /// CsvFileName. CsvFileName stays empty if the call fails before setting it.
        /// </summary>
        private void OnSpaninterestcalculationheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((SpaninterestcalculationState) (CsvEnc)).MyServiceClient);
            SpaninterestcalculationState state = (SpaninterestcalculationState) (CsvEnc);
            System.Exception exception = null;
            Model.clsZipFile result = null;
            string CsvFileName = string.Empty;
            try {
                if (client.TwoTier) {
                    // The in-process overload takes CsvFileName by ref, right after tcClientCode.
                    // The proxy call below takes it as its first out argument and shifts every
                    // other argument one place.
                    result = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj).Spaninterestcalculation(state.tcfirmnumber, state.tdStartdate, state.tdEnddate, state.tnCreditInterest, state.tnExcludefo, state.tnSetoff, state.tcExchangecode, state.tnIncludemargin, state.tnChargeabove, state.tnAngleSelection, state.Options, state.tcClientCode, ref CsvFileName, state.tcCgstoffsetaccount, state.tcSgstoffsetaccount, state.tcIgstoffsetaccount, state.tcUgstoffsetaccount, state.tnApplygst, state.tcServicestate);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    // Apart from the leading out argument, this order matches the in-process call
                    // with the ref slot removed. Check both calls when adding a field.
                    result = proxy.Spaninterestcalculation(out CsvFileName, state.tcfirmnumber, state.tdStartdate, state.tdEnddate, state.tnCreditInterest, state.tnExcludefo, state.tnSetoff, state.tcExchangecode, state.tnIncludemargin, state.tnChargeabove, state.tnAngleSelection, state.Options, state.tcClientCode, state.tcCgstoffsetaccount, state.tcSgstoffsetaccount, state.tcIgstoffsetaccount, state.tcUgstoffsetaccount, state.tnApplygst, state.tcServicestate);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.SpaninterestcalculationCompleted != null)) {
                    // The result is at index 0 and CsvFileName at index 1, the same layout as
                    // derpossummary.
                    client.SpaninterestcalculationCompleted(client, new SpaninterestcalculationCompletedEventArgs(new object[] {
                                    result,
                                    CsvFileName}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for SpaninterestcalculationCSV. Its only input is the file name held in the
        /// state, and it returns one zip result. As in every handler, the cast happens outside the
        /// try, so a wrong state type is not reported through the event.
        /// </summary>
        private void OnSpaninterestcalculationCSVCompletedCSVCsvyEncd(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((SpaninterestcalculationCSVState) (CsvEnc)).MyServiceClient);
            SpaninterestcalculationCSVState state = (SpaninterestcalculationCSVState) (CsvEnc);
            System.Exception exception = null;
            Model.clsZipFile result = null;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    // The file name is passed through unchanged; nothing here checks it for null
                    // or empty.
                    result = proxys.SpaninterestcalculationCSV(state.CsvFileName);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.SpaninterestcalculationCSV(state.CsvFileName);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           // The completion is posted to the UI thread even when the call failed, so subscribers
           // must check the error before using the null result.
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.SpaninterestcalculationCSVCompleted != null)) {
                    client.SpaninterestcalculationCSVCompleted(client, new SpaninterestcalculationCSVCompletedEventArgs(new object[] {
                            result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for GetUltimateReportName. It sends a Model.UltimateStatusDeliveryCriteria
        /// and receives a plain string, not a zip, so the event array holds a string or null.
        /// </summary>
        private void OnGetUltimateReportNameheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetUltimateReportNameState) (CsvEnc)).MyServiceClient);
            GetUltimateReportNameState state = (GetUltimateReportNameState) (CsvEnc);
            System.Exception exception = null;
            string result = null;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    // The criteria object is passed as held in the state. The worker does not copy
                    // it, so changing it after the request is queued can change what gets sent.
                    result = proxys.GetUltimateReportName(state.objUltimateStatus);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.GetUltimateReportName(state.objUltimateStatus);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.GetUltimateReportNameCompleted != null)) {
                    client.GetUltimateReportNameCompleted(client, new GetUltimateReportNameCompletedEventArgs(new object[] {
                                    result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for ExportUltimateRpt. It takes the same criteria type as
        /// GetUltimateReportName, held in a field named objUltimate, and returns a string result.
        /// </summary>
        private void OnExportUltimateRptheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((ExportUltimateRptState) (CsvEnc)).MyServiceClient);
            ExportUltimateRptState state = (ExportUltimateRptState) (CsvEnc);
            System.Exception exception = null;
            string result = null;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    result = proxys.ExportUltimateRpt(state.objUltimate);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.ExportUltimateRpt(state.objUltimate);
                }
            }
            catch (System.Exception _exception) {
                // On failure the string result stays null and the exception travels in the
                // completion arguments.
                exception = _exception;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.ExportUltimateRptCompleted != null)) {
                    client.ExportUltimateRptCompleted(client, new ExportUltimateRptCompletedEventArgs(new object[] {
                                    result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for GetGlobalDelSharesReportName. Unlike most handlers here, its two paths
        /// do not call matching signatures: the in-process call passes a second string argument
        /// that the proxy call lacks.
        /// </summary>
        private void OnGetGlobalDelSharesReportNameheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetGlobalDelSharesReportNameState) (CsvEnc)).MyServiceClient);
            GetGlobalDelSharesReportNameState state = (GetGlobalDelSharesReportNameState) (CsvEnc);
            System.Exception exception = null;
            string result = null;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    // The extra second argument is written as a literal at this call. The proxy
                    // overload below takes only the criteria.
                    result = proxys.GetGlobalDelSharesReportName(state.objUltimateStatus,"");
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.GetGlobalDelSharesReportName(state.objUltimateStatus);
                }
            }
            catch (System.Exception _exception) {
                // A failure on either path is kept here and raised later on the UI thread with a
                // null result.
                exception = _exception;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.GetGlobalDelSharesReportNameCompleted != null)) {
                    client.GetGlobalDelSharesReportNameCompleted(client, new GetGlobalDelSharesReportNameCompletedEventArgs(new object[] {
                                    result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for GetGlobalDelSharesRpt. It sends the criteria from objGlobal and returns
        /// a string. The in-process call again takes an extra literal string argument that the
        /// proxy overload does not.
        /// </summary>
        private void OnGetGlobalDelSharesRptheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetGlobalDelSharesRptState) (CsvEnc)).MyServiceClient);
            GetGlobalDelSharesRptState state = (GetGlobalDelSharesRptState) (CsvEnc);
            System.Exception exception = null;
            string result = null;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    result = proxys.GetGlobalDelSharesRpt(state.objGlobal,"");
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.GetGlobalDelSharesRpt(state.objGlobal);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           // Results are delivered only through GetGlobalDelSharesRptCompleted on the dispatcher
           // thread; nothing is returned to the thread that ran this method.
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.GetGlobalDelSharesRptCompleted != null)) {
                    client.GetGlobalDelSharesRptCompleted(client, new GetGlobalDelSharesRptCompletedEventArgs(new object[] {
                                    result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for GetNormalDepository. It forwards sixteen state fields in identical order
        /// on both paths, ending with OptionType, and returns one zip result. Serial bounds travel
        /// as long values from the state.
        /// </summary>
        private void OnGetNormalDepositoryheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetNormalDepositoryState) (CsvEnc)).MyServiceClient);
            GetNormalDepositoryState state = (GetNormalDepositoryState) (CsvEnc);
            System.Exception exception = null;
            Model.clsZipFile result = null;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    result = proxys.GetNormalDepository(state.tnLastserialno, state.tcSlipbookxmlfile, state.tcDpid, state.tcDepository, state.tnOptionselected, state.tcExchangecode, state.tdExecutiondate, state.tnEntireserialno, state.tnStartserial, state.tnEndserial, state.tcParentbroker, state.tcOperation, state.tnReinitialize, state.tnClubisin, state.tcOrderby, state.OptionType);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    // Same sixteen arguments as the in-process call. GetPoolToPrincipal uses this
                    // exact order as well, so edits to one list usually need the same edit in the
                    // others.
                    result = proxy.GetNormalDepository(state.tnLastserialno, state.tcSlipbookxmlfile, state.tcDpid, state.tcDepository, state.tnOptionselected, state.tcExchangecode, state.tdExecutiondate, state.tnEntireserialno, state.tnStartserial, state.tnEndserial, state.tcParentbroker, state.tcOperation, state.tnReinitialize, state.tnClubisin, state.tcOrderby, state.OptionType);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.GetNormalDepositoryCompleted != null)) {
                    client.GetNormalDepositoryCompleted(client, new GetNormalDepositoryCompletedEventArgs(new object[] {
                                    result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for GetNormalDepositoryDosFile. It returns a list of zip results, whereas
        /// the PoolToPrincipal and ActualTransfer DOS-file workers return a single zip. Its last
        /// argument is OptionName.
        /// </summary>
        private void OnGetNormalDepositoryDosFileheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetNormalDepositoryDosFileState) (CsvEnc)).MyServiceClient);
            GetNormalDepositoryDosFileState state = (GetNormalDepositoryDosFileState) (CsvEnc);
            System.Exception exception = null;
            // The list type is also what GetNormalDepositoryDosFileCompletedEventArgs receives at
            // index 0, so subscribers get a list or null, never a single zip.
            System.Collections.Generic.List<Model.clsZipFile> result = null;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    result = proxys.GetNormalDepositoryDosFile(state.listFileName, state.DPName, state.DpCode, state.ExecutionDate, state.TextFileName, state.NoCopies, state.SelectedInput, state.Address, state.OptionName);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.GetNormalDepositoryDosFile(state.listFileName, state.DPName, state.DpCode, state.ExecutionDate, state.TextFileName, state.NoCopies, state.SelectedInput, state.Address, state.OptionName);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.GetNormalDepositoryDosFileCompleted != null)) {
                    client.GetNormalDepositoryDosFileCompleted(client, new GetNormalDepositoryDosFileCompletedEventArgs(new object[] {
                                    result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for GetPoolToPrincipal. It takes the same sixteen arguments as
        /// GetNormalDepository, in the same order. Its state holds the start and end serials as int
        /// rather than long.
        /// </summary>
        private void OnGetPoolToPrincipalheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetPoolToPrincipalState) (CsvEnc)).MyServiceClient);
            GetPoolToPrincipalState state = (GetPoolToPrincipalState) (CsvEnc);
            System.Exception exception = null;
            Model.clsZipFile result = null;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    result = proxys.GetPoolToPrincipal(state.tnLastserialno, state.tcSlipbookxmlfile, state.tcDpid, state.tcDepository, state.tnOptionselected, state.tcExchangecode, state.tdExecutiondate, state.tnEntireserialno, state.tnStartserial, state.tnEndserial, state.tcParentbroker, state.tcOperation, state.tnReinitialize, state.tnClubisin, state.tcOrderby, state.OptionType);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.GetPoolToPrincipal(state.tnLastserialno, state.tcSlipbookxmlfile, state.tcDpid, state.tcDepository, state.tnOptionselected, state.tcExchangecode, state.tdExecutiondate, state.tnEntireserialno, state.tnStartserial, state.tnEndserial, state.tcParentbroker, state.tcOperation, state.tnReinitialize, state.tnClubisin, state.tcOrderby, state.OptionType);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.GetPoolToPrincipalCompleted != null)) {
                    client.GetPoolToPrincipalCompleted(client, new GetPoolToPrincipalCompletedEventArgs(new object[] {
                                    result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for GetPoolToPrincipalDosFile. It passes the same first eight values as the
        /// other DOS-file workers and then tcExchange as the ninth, and returns one zip result.
        /// </summary>
        private void OnGetPoolToPrincipalDosFileheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetPoolToPrincipalDosFileState) (CsvEnc)).MyServiceClient);
            GetPoolToPrincipalDosFileState state = (GetPoolToPrincipalDosFileState) (CsvEnc);
            System.Exception exception = null;
            Model.clsZipFile result = null;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    result = proxys.GetPoolToPrincipalDosFile(state.listFileName, state.DPName, state.DpCode, state.ExecutionDate, state.TextFileName, state.NoCopies, state.SelectedInput, state.Address, state.tcExchange);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.GetPoolToPrincipalDosFile(state.listFileName, state.DPName, state.DpCode, state.ExecutionDate, state.TextFileName, state.NoCopies, state.SelectedInput, state.Address, state.tcExchange);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.GetPoolToPrincipalDosFileCompleted != null)) {
                    client.GetPoolToPrincipalDosFileCompleted(client, new GetPoolToPrincipalDosFileCompletedEventArgs(new object[] {
                                    result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for GetActualTransfer. It uses the GetNormalDepository argument list without
        /// the trailing OptionType, so fifteen values go out on each path and one zip result comes
        /// back.
        /// </summary>
        private void OnGetActualTransferheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetActualTransferState) (CsvEnc)).MyServiceClient);
            GetActualTransferState state = (GetActualTransferState) (CsvEnc);
            System.Exception exception = null;
            Model.clsZipFile result = null;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    result = proxys.GetActualTransfer(state.tnLastserialno, state.tcSlipbookxmlfile, state.tcDpid, state.tcDepository, state.tnOptionselected, state.tcExchangecode, state.tdExecutiondate, state.tnEntireserialno, state.tnStartserial, state.tnEndserial, state.tcParentbroker, state.tcOperation, state.tnReinitialize, state.tnClubisin, state.tcOrderby);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.GetActualTransfer(state.tnLastserialno, state.tcSlipbookxmlfile, state.tcDpid, state.tcDepository, state.tnOptionselected, state.tcExchangecode, state.tdExecutiondate, state.tnEntireserialno, state.tnStartserial, state.tnEndserial, state.tcParentbroker, state.tcOperation, state.tnReinitialize, state.tnClubisin, state.tcOrderby);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.GetActualTransferCompleted != null)) {
                    client.GetActualTransferCompleted(client, new GetActualTransferCompletedEventArgs(new object[] {
                                    result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for GetActualTransferDosFile. It uses only the eight common DOS-file values,
        /// with no trailing option or exchange argument, and returns one zip result.
        /// </summary>
        private void OnGetActualTransferDosFileheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetActualTransferDosFileState) (CsvEnc)).MyServiceClient);
            GetActualTransferDosFileState state = (GetActualTransferDosFileState) (CsvEnc);
            System.Exception exception = null;
            Model.clsZipFile result = null;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    result = proxys.GetActualTransferDosFile(state.listFileName, state.DPName, state.DpCode, state.ExecutionDate, state.TextFileName, state.NoCopies, state.SelectedInput, state.Address);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.GetActualTransferDosFile(state.listFileName, state.DPName, state.DpCode, state.ExecutionDate, state.TextFileName, state.NoCopies, state.SelectedInput, state.Address);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.GetActualTransferDosFileCompleted != null)) {
                    client.GetActualTransferDosFileCompleted(client, new GetActualTransferDosFileCompletedEventArgs(new object[] {
                                    result}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for GetPoaToNbfcInstruction. It returns a zip result plus tcXMLFileName. The
        /// name is the last argument, by ref, for the in-process call, and the first argument, as
        /// out, for the proxy. Both are packed as result then name.
        /// </summary>
        private void OnGetPoaToNbfcInstructionheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((GetPoaToNbfcInstructionState) (CsvEnc)).MyServiceClient);
            GetPoaToNbfcInstructionState state = (GetPoaToNbfcInstructionState) (CsvEnc);
            System.Exception exception = null;
            Model.clsZipFile result = null;
            // Starts empty and is sent as-is in the completion arguments if the call fails before
            // assigning it.
            string tcXMLFileName = string.Empty;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    result = proxys.GetPoaToNbfcInstruction(state.tcDpid, state.tcDepository, state.tdExecutiondate, state.tnEntireserialno, state.tnStartserial, state.tnEndserial, state.tcTransfertype, state.tcInstructiontype, state.tcExchangecode, state.tlInterdepository, state.tcOperation, state.OptionType, state.tnReinitialize, ref tcXMLFileName);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    // The inputs after the leading out argument follow the in-process order from
                    // tcDpid through tnReinitialize.
                    result = proxy.GetPoaToNbfcInstruction(out tcXMLFileName, state.tcDpid, state.tcDepository, state.tdExecutiondate, state.tnEntireserialno, state.tnStartserial, state.tnEndserial, state.tcTransfertype, state.tcInstructiontype, state.tcExchangecode, state.tlInterdepository, state.tcOperation, state.OptionType, state.tnReinitialize);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.GetPoaToNbfcInstructionCompleted != null)) {
                    client.GetPoaToNbfcInstructionCompleted(client, new GetPoaToNbfcInstructionCompletedEventArgs(new object[] {
                                    result,
                                    tcXMLFileName}, exception, false, state.userState));
                }
            }));
        }

        /// <summary>
        /// Worker body for BentoclientInstructionadd. It forwards twenty instruction fields and
        /// receives a list of zip results plus p_OutputType. Both are packed into the event array
        /// in that order.
        /// </summary>
        private void OnBentoclientInstructionaddheaders(object CsvEnc) {
            MyServiceClient client = (MyServiceClient)(((BentoclientInstructionaddState) (CsvEnc)).MyServiceClient);
            BentoclientInstructionaddState state = (BentoclientInstructionaddState) (CsvEnc);
            System.Exception exception = null;
            System.Collections.Generic.List<Model.clsZipFile> result = null;
            // p_OutputType is filled by the service through ref or out. It stays empty when the
            // call fails before assigning it.
            string p_OutputType = string.Empty;
            try {
                if (client.TwoTier) {
                    SolvoRa.Report.ReportService.MyService proxys = new SolvoRa.Report.ReportService.MyService(client.CurrentUserObj);
                    // In this overload p_OutputType is the final argument, by ref, after tnDpname.
                    // The proxy call below puts it first as out.
                    result = proxys.BentoclientInstructionadd(state.tcSlipbookxmlfile, state.tcInstructionxmlfile, state.tcDpid, state.tcDepository, state.tcExchangecode, state.tdExecutiondate, state.tlInterdepository, state.tcParentbroker, state.tcOperation, state.tnReinitialize, state.tnClubisin, state.tcOrderby, state.tnEntireserial, state.tnStartserialnumber, state.tnEndserialnumber, state.tnFileType, state.OptionType, state.tcClientName, state.tnExtraLine, state.tnDpname, ref p_OutputType);
                }
                else {
                    MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                    result = proxy.BentoclientInstructionadd(out p_OutputType, state.tcSlipbookxmlfile, state.tcInstructionxmlfile, state.tcDpid, state.tcDepository, state.tcExchangecode, state.tdExecutiondate, state.tlInterdepository, state.tcParentbroker, state.tcOperation, state.tnReinitialize, state.tnClubisin, state.tcOrderby, state.tnEntireserial, state.tnStartserialnumber, state.tnEndserialnumber, state.tnFileType, state.OptionType, state.tcClientName, state.tnExtraLine, state.tnDpname);
                }
            }
            catch (System.Exception _exception) {
                exception = _exception;
            }
           // As in every handler, the completion is queued even on failure, with a null list and
           // the stored exception.
           System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => {
                if ((client.BentoclientInstructionaddCompleted != null)) {
                    client.BentoclientInstructionaddCompleted(client, new BentoclientInstructionaddCompletedEventArgs(new object[] {
                                    result,
                                    p_OutputType}, exception, false, state.userState));
                }
            }));
        }
        

        
        #region class
        
        /// <summary>
        /// Request holder for derpossummary. It is a plain object with public mutable fields,
        /// filled before the work is started and only read by OnderpossummaryHeaders. Its fields
        /// map one to one onto the service arguments, in the order used by the in-process call.
        /// </summary>
        private class DerpossummaryState {
            
            /// <summary>
            /// Must be set. The worker reads TwoTier and CurrentUserObj from it during the work,
            /// and derpossummaryCompleted from it again inside the UI-thread callback.
            /// </summary>
            public MyServiceClient MyServiceClient;
            public int tnDatasessionid;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnVallan;
            public System.DateTime tdTransactiondate;
            public string tcDbfalias;
            public int tnAngleselection;
            public string tcBackend;
            public int tnOnlyfofa;
            public System.DateTime tdFinancedate;
            public int tnExcludebillspan;
            public bool tlFamily;
            public int tnOnlyviolation;
            /// <summary>
            /// The only floating-point field in this state; it is forwarded as a double on both
            /// paths.
            /// </summary>
            public double tnViolationamount;
            public string tcOrderdataby;
            public int tnIgnoresubbroker;
            public int tnClienttrades;
            public int tnFoStocks;
            public int tnMarginstock;
            public string tcSettlementfilter;
            public int tnIlliquidpickup;
            public System.DateTime tdIlliquiddate;
            public int tnCorporateCollateralfactor;
            public int tnPickupltp;
            public System.DateTime tdMarketdate;
            /// <summary>
            /// Handed back unchanged in the completion arguments. Nothing in this code reads or
            /// changes it.
            /// </summary>
            public object userState;
        }

        /// <summary>
        /// Request holder for getDpDetails: the client, five call arguments and the caller's
        /// userState.
        /// </summary>
        private class GetDpDetailsState {
            
            public MyServiceClient MyServiceClient;
            public string tcMainString;
            public string tcOutputFileName;
            /// <summary>
            /// Passed as an int with no range check here; any validation is left to the service.
            /// </summary>
            public int tnNoOfCopies;
            public string tcCompnayName;
            public string tcAction;
            public object userState;
        }

        /// <summary>
        /// Request holder for Spaninterestcalculation. It carries the inputs only; the CsvFileName
        /// output lives in a local of the worker, not in this state.
        /// </summary>
        private class SpaninterestcalculationState {
            
            public MyServiceClient MyServiceClient;
            public string tcfirmnumber;
            public System.DateTime tdStartdate;
            public System.DateTime tdEnddate;
            public int tnCreditInterest;
            public int tnExcludefo;
            public int tnSetoff;
            public string tcExchangecode;
            public int tnIncludemargin;
            public double tnChargeabove;
            public int tnAngleSelection;
            /// <summary>
            /// The options object is passed by reference to the service as held here; the worker
            /// makes no copy.
            /// </summary>
            public Model.SpanInterest Options;
            public string tcClientCode;
            public string tcCgstoffsetaccount;
            public string tcSgstoffsetaccount;
            public string tcIgstoffsetaccount;
            public string tcUgstoffsetaccount;
            public int tnApplygst;
            public string tcServicestate;
            public object userState;
            
        }
        
        /// <summary>
        /// Request holder for SpaninterestcalculationCSV, with the file name as its only call
        /// input.
        /// </summary>
        private class SpaninterestcalculationCSVState {

            public MyServiceClient MyServiceClient;
            public string CsvFileName;
            public object userState;
        }

        /// <summary>
        /// Request holder for GetUltimateReportName, wrapping one criteria object.
        /// </summary>
        private class GetUltimateReportNameState {
            
            public MyServiceClient MyServiceClient;
            public Model.UltimateStatusDeliveryCriteria objUltimateStatus;
            public object userState;
        }

        /// <summary>
        /// Request holder for ExportUltimateRpt. It uses the same criteria type as the report-name
        /// state under a different field name.
        /// </summary>
        private class ExportUltimateRptState {
            
            public MyServiceClient MyServiceClient;
            public Model.UltimateStatusDeliveryCriteria objUltimate;
            public object userState;
        }

        /// <summary>
        /// Request holder for GetGlobalDelSharesReportName. Its field name matches the one in
        /// GetUltimateReportNameState.
        /// </summary>
        private class GetGlobalDelSharesReportNameState {
            
            public MyServiceClient MyServiceClient;
            public Model.UltimateStatusDeliveryCriteria objUltimateStatus;
            public object userState;
        }

        /// <summary>
        /// Request holder for GetGlobalDelSharesRpt, keeping its criteria in objGlobal.
        /// </summary>
        private class GetGlobalDelSharesRptState {

            public MyServiceClient MyServiceClient;
            public Model.UltimateStatusDeliveryCriteria objGlobal;
            public object userState;
        }

        /// <summary>
        /// Request holder for GetNormalDepository. Its order is shared with the GetPoolToPrincipal
        /// and GetActualTransfer states except where noted.
        /// </summary>
        private class GetNormalDepositoryState {

            public MyServiceClient MyServiceClient;
            /// <summary>
            /// Kept as long, like the start and end serials below.
            /// </summary>
            public long tnLastserialno;
            public string tcSlipbookxmlfile;
            public string tcDpid;
            public string tcDepository;
            public int tnOptionselected;
            public string tcExchangecode;
            public System.DateTime tdExecutiondate;
            public int tnEntireserialno;
            public long tnStartserial;
            public long tnEndserial;
            public string tcParentbroker;
            public string tcOperation;
            public int tnReinitialize;
            public int tnClubisin;
            public string tcOrderby;
            public string OptionType;
            public object userState;
        }

        /// <summary>
        /// Request holder for GetNormalDepositoryDosFile. It holds the eight common DOS-file inputs
        /// plus OptionName.
        /// </summary>
        private class GetNormalDepositoryDosFileState {

            public MyServiceClient MyServiceClient;
            public string listFileName;
            public string DPName;
            public string DpCode;
            public System.DateTime ExecutionDate;
            public string TextFileName;
            public int NoCopies;
            public string SelectedInput;
            public string Address;
            public string OptionName;
            public object userState;
        }

        /// <summary>
        /// Request holder for GetPoolToPrincipal. It has the same fields as
        /// GetNormalDepositoryState, but tnStartserial and tnEndserial are int here.
        /// </summary>
        private class GetPoolToPrincipalState {

            public MyServiceClient MyServiceClient;
            public long tnLastserialno;
            public string tcSlipbookxmlfile;
            public string tcDpid;
            public string tcDepository;
            public int tnOptionselected;
            public string tcExchangecode;
            public System.DateTime tdExecutiondate;
            public int tnEntireserialno;
            /// <summary>
            /// As int, this field can only hold values up to int.MaxValue, unlike the long serials
            /// in the normal-depository and actual-transfer states.
            /// </summary>
            public int tnStartserial;
            public int tnEndserial;
            public string tcParentbroker;
            public string tcOperation;
            public int tnReinitialize;
            public int tnClubisin;
            public string tcOrderby;
            public string OptionType;
            public object userState;
        }

        /// <summary>
        /// Request holder for GetPoolToPrincipalDosFile. It holds the eight common DOS-file inputs
        /// plus tcExchange in place of OptionName.
        /// </summary>
        private class GetPoolToPrincipalDosFileState {
            
            public MyServiceClient MyServiceClient;
            public string listFileName;
            public string DPName;
            public string DpCode;
            public System.DateTime ExecutionDate;
            public string TextFileName;
            public int NoCopies;
            public string SelectedInput;
            public string Address;
            public string tcExchange;
            public object userState;
        }

        /// <summary>
        /// Request holder for GetActualTransfer. It matches GetNormalDepositoryState field for
        /// field, with long serials, but has no OptionType.
        /// </summary>
        private class GetActualTransferState {
            
            public MyServiceClient MyServiceClient;
            public long tnLastserialno;
            public string tcSlipbookxmlfile;
            public string tcDpid;
            public string tcDepository;
            public int tnOptionselected;
            public string tcExchangecode;
            public System.DateTime tdExecutiondate;
            public int tnEntireserialno;
            public long tnStartserial;
            public long tnEndserial;
            public string tcParentbroker;
            public string tcOperation;
            public int tnReinitialize;
            public int tnClubisin;
            public string tcOrderby;
            public object userState;
        }

        /// <summary>
        /// Request holder for GetActualTransferDosFile, with only the eight common DOS-file inputs.
        /// </summary>
        private class GetActualTransferDosFileState {

            public MyServiceClient MyServiceClient;
            public string listFileName;
            public string DPName;
            public string DpCode;
            public System.DateTime ExecutionDate;
            public string TextFileName;
            public int NoCopies;
            public string SelectedInput;
            public string Address;
            public object userState;
        }

        /// <summary>
        /// Request holder for GetPoaToNbfcInstruction. It carries the inputs only; the XML file
        /// name output is held in a local of the worker.
        /// </summary>
        private class GetPoaToNbfcInstructionState {
            
            public MyServiceClient MyServiceClient;
            public string tcDpid;
            public string tcDepository;
            public System.DateTime tdExecutiondate;
            public int tnEntireserialno;
            public long tnStartserial;
            public long tnEndserial;
            public string tcTransfertype;
            public string tcInstructiontype;
            public string tcExchangecode;
            /// <summary>
            /// A bool flag, forwarded without change on both call paths.
            /// </summary>
            public bool tlInterdepository;
            public string tcOperation;
            public string OptionType;
            public int tnReinitialize;
            public object userState;
        }

        /// <summary>
        /// Request holder for BentoclientInstructionadd. Its fields follow the in-process argument
        /// order, and the p_OutputType output is kept in a local of the worker instead.
        /// </summary>
        private class BentoclientInstructionaddState {
            
            
            public MyServiceClient MyServiceClient;
            public string tcSlipbookxmlfile;
            public string tcInstructionxmlfile;
            public string tcDpid;
            public string tcDepository;
            public string tcExchangecode;
            public System.DateTime tdExecutiondate;
            public bool tlInterdepository;
            public string tcParentbroker;
            public string tcOperation;
            public int tnReinitialize;
            public int tnClubisin;
            public string tcOrderby;
            public int tnEntireserial;
            /// <summary>
            /// The start and end serial numbers are long, matching the long serials in the
            /// normal-depository state.
            /// </summary>
            public long tnStartserialnumber;
            public long tnEndserialnumber;
            public int tnFileType;
            public string OptionType;
            public string tcClientName;
            public int tnExtraLine;
            public int tnDpname;
            public object userState;
        }

        
        #endregion
    }
}

#pragma warning restore 1591
