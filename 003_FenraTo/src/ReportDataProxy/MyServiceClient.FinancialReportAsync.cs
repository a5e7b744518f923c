/*
 * Adds event-based *Async entry points to the report service client. Each one runs a single report
 * request, either in-process or against the remote service depending on TwoTier, and reports the
 * outcome through a matching Completed event. The service call runs immediately on the calling
 * thread, so the caller waits for it to finish; only raising the Completed event is deferred, by
 * posting it to the WPF application dispatcher. Any exception from the call is caught and carried
 * in the event arguments rather than thrown, and userState is passed back unchanged. The methods
 * share only TwoTier, CurrentUserObj and the event handlers, so they need no particular calling
 * order.
 */
namespace FenraTo.ReportDataProxy {
    using System;
    using System.ComponentModel;
    using System.ServiceModel;
    using Model;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<FenraTo.ReportDataProxy.MyService>, FenraTo.ReportDataProxy.MyService {

        /// <summary>
        /// Runs the BillSummary request and reports through BillSummary1Completed rather than
        /// BillSummaryCompleted. Apart from the event it raises, it matches BillSummaryAsync below,
        /// so handlers on one event never see results started through the other. All ten arguments
        /// reach either path unchanged and in the same order.
        /// </summary>
        public void BillSummary1Async(string tcBackend, int tnDatasessionid, string tcDbfalias, int tnIncludejv, int tnAngleselection, string tcBillsumfilter, string tcLedgersumfilter, System.DateTime tdLedgerdate, int tnClearbalance, System.DateTime tdTransactiondate, object userState = null) {
                    // Stays null when the call succeeds. The dispatched lambda captures this
                    // local, so whatever it holds after the try block is what the event receives.
                    Exception mException = null;
                    // Stays null if the call throws, so the event then carries a null result
                    // together with the error.
                    Model.clsZipFile mResult = null;

                    try
                    {
                        // When TwoTier is true, the report service class is created in-process and
                        // called directly. When it is false, a WCF client sends the request to the
                        // remote service. Both return Model.clsZipFile, so the event arguments
                        // have the same shape whichever path ran.
                        if (this.TwoTier)
                        {
                            // The in-process service object is built on every call from
                            // CurrentUserObj, so each request uses the user object current at the
                            // moment of the call.
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.BillSummary(tcBackend, tnDatasessionid, tcDbfalias, tnIncludejv, tnAngleselection, tcBillsumfilter, tcLedgersumfilter, tdLedgerdate, tnClearbalance, tdTransactiondate);
                        }
                        else
                        {
                            // A new client is made for each request and held only in this local,
                            // so nothing about the connection is kept on this instance between
                            // calls.
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.BillSummary(tcBackend, tnDatasessionid, tcDbfalias, tnIncludejv, tnAngleselection, tcBillsumfilter, tcLedgersumfilter, tdLedgerdate, tnClearbalance, tdTransactiondate);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        // Every exception type is caught, including failures while building the
                        // proxy or client, so none reaches the caller. It goes to the Completed
                        // handler as the error, with the result left null.
                        mException = _Exception;
                    }

                    // The request has already finished when this line runs, so only the event is
                    // asynchronous: BeginInvoke queues it for the UI thread and returns at once.
                    // This line sits outside the try block, so if there is no current WPF
                    // Application, the resulting NullReferenceException reaches the caller and no
                    // event is raised.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        // The handler is read when the queued action runs on the UI thread, not
                        // when the request ended. A handler attached in between still receives the
                        // result; with no handler attached, the outcome is dropped.
                        if ((this.BillSummary1Completed != null))
                        {
                            // The single result is wrapped in a one-element array. The cancelled
                            // flag is always false because these methods offer no cancellation.
                            // userState comes back exactly as passed, so a caller with several
                            // requests in flight can match each event to its request.
                            this.BillSummary1Completed(this, new BillSummary1CompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }

        /// <summary>
        /// Same request and argument order as BillSummary1Async; the only difference is that the
        /// outcome goes to BillSummaryCompleted.
        /// </summary>
        public void BillSummaryAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, int tnIncludejv, int tnAngleselection, string tcBillsumfilter, string tcLedgersumfilter, System.DateTime tdLedgerdate, int tnClearbalance, System.DateTime tdTransactiondate, object userState = null) {
                    Exception mException = null;
                    Model.clsZipFile mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.BillSummary(tcBackend, tnDatasessionid, tcDbfalias, tnIncludejv, tnAngleselection, tcBillsumfilter, tcLedgersumfilter, tdLedgerdate, tnClearbalance, tdTransactiondate);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.BillSummary(tcBackend, tnDatasessionid, tcDbfalias, tnIncludejv, tnAngleselection, tcBillsumfilter, tcLedgersumfilter, tdLedgerdate, tnClearbalance, tdTransactiondate);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.BillSummaryCompleted != null))
                        {
                            this.BillSummaryCompleted(this, new BillSummaryCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Calls SaveReportTemplate with a report setting and a name, and reports through a plain
        /// AsyncCompletedEventArgs because there is no result value. Only the remote path does any
        /// work: when TwoTier is true nothing is called, yet the Completed event still fires with a
        /// null error, the same as after a successful remote save.
        /// </summary>
        public void SaveReportTemplateAsync(Model.Login.ReportSetting objReport, string Name, object userState = null) {
                    // The only outcome reported; there is no result local because the call returns
                    // nothing here.
                    Exception mException = null;

                    try
                    {
                        // There is no else branch, so in two-tier mode the try block is empty and
                        // execution moves straight on to queueing the event.
                        if ((this.TwoTier == false))
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            client.SaveReportTemplate(objReport, Name);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.SaveReportTemplateCompleted != null))
                        {
                            // Uses the framework AsyncCompletedEventArgs directly, so handlers can
                            // read only Error, Cancelled (always false) and UserState.
                            this.SaveReportTemplateCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Runs GetConfirmReportName for the given NotionalPrfLossFilterCriteria and delivers the
        /// returned string through GetConfirmReportNameCompleted. The criteria object is passed as
        /// is to whichever path TwoTier selects.
        /// </summary>
        public void GetConfirmReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
                    Exception mException = null;
                    // A null string in the event means either the call failed, in which case the
                    // error is set, or the service itself returned null.
                    string mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.GetConfirmReportName(objNotionalProfitLoss);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.GetConfirmReportName(objNotionalProfitLoss);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.GetConfirmReportNameCompleted != null))
                        {
                            this.GetConfirmReportNameCompleted(this, new GetConfirmReportNameCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Same flow and criteria type as GetConfirmReportNameAsync, but it calls
        /// GetNotionalReportName and raises GetNotionalReportNameCompleted.
        /// </summary>
        public void GetNotionalReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
                    Exception mException = null;
                    string mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.GetNotionalReportName(objNotionalProfitLoss);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.GetNotionalReportName(objNotionalProfitLoss);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.GetNotionalReportNameCompleted != null))
                        {
                            this.GetNotionalReportNameCompleted(this, new GetNotionalReportNameCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Calls GetNotionalEmailSend with the notional criteria. Unlike the report-name methods,
        /// it returns a Model.clsZipFile, which reaches GetNotionalEmailSendCompleted as the single
        /// result entry.
        /// </summary>
        public void GetNotionalEmailSendAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
                    Exception mException = null;
                    Model.clsZipFile mResult = null;

                    try
                    {
                        // Both paths yield Model.clsZipFile, so handlers do not need to know which
                        // mode produced the value.
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.GetNotionalEmailSend(objNotionalProfitLoss);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.GetNotionalEmailSend(objNotionalProfitLoss);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.GetNotionalEmailSendCompleted != null))
                        {
                            this.GetNotionalEmailSendCompleted(this, new GetNotionalEmailSendCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Calls GetTxnClientEmailSend with the same NotionalPrfLossFilterCriteria type used by the
        /// notional methods and passes the Model.clsZipFile back through
        /// GetTxnClientEmailSendCompleted.
        /// </summary>
        public void GetTxnClientEmailSendAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
                    Exception mException = null;
                    Model.clsZipFile mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.GetTxnClientEmailSend(objNotionalProfitLoss);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.GetTxnClientEmailSend(objNotionalProfitLoss);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.GetTxnClientEmailSendCompleted != null))
                        {
                            this.GetTxnClientEmailSendCompleted(this, new GetTxnClientEmailSendCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Calls ExportNotionalProfitLossRpt and delivers its string through
        /// ExportNotionalProfitLossRptCompleted. A failure on either path arrives as the event's
        /// error with a null result.
        /// </summary>
        public void ExportNotionalProfitLossRptAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
                    Exception mException = null;
                    string mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.ExportNotionalProfitLossRpt(objNotionalProfitLoss);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.ExportNotionalProfitLossRpt(objNotionalProfitLoss);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.ExportNotionalProfitLossRptCompleted != null))
                        {
                            this.ExportNotionalProfitLossRptCompleted(this, new ExportNotionalProfitLossRptCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Calls GetTxnReportName with the notional criteria type and returns the string through
        /// GetTxnReportNameCompleted.
        /// </summary>
        public void GetTxnReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
                    Exception mException = null;
                    string mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.GetTxnReportName(objNotionalProfitLoss);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.GetTxnReportName(objNotionalProfitLoss);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.GetTxnReportNameCompleted != null))
                        {
                            this.GetTxnReportNameCompleted(this, new GetTxnReportNameCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Calls ExporttransactionRpt on either path and delivers the string through
        /// ExporttransactionRptCompleted. The same spelling is used in the method, both calls and
        /// the event.
        /// </summary>
        public void ExporttransactionRptAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
                    Exception mException = null;
                    string mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.ExporttransactionRpt(objNotionalProfitLoss);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.ExporttransactionRpt(objNotionalProfitLoss);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.ExporttransactionRptCompleted != null))
                        {
                            this.ExporttransactionRptCompleted(this, new ExporttransactionRptCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }

        /// <summary>
        /// Calls GetBrokTallyReportName with a BrokTallyCriteria object and returns the string
        /// through GetBrokTallyReportNameCompleted.
        /// </summary>
        public void GetBrokTallyReportNameAsync(Model.BrokTallyCriteria objBrokTallyCriteria, object userState = null) {
                    Exception mException = null;
                    string mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.GetBrokTallyReportName(objBrokTallyCriteria);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.GetBrokTallyReportName(objBrokTallyCriteria);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.GetBrokTallyReportNameCompleted != null))
                        {
                            this.GetBrokTallyReportNameCompleted(this, new GetBrokTallyReportNameCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Passes both filter objects and tcFileLocation unchanged to getFinStatmntDatFiles and
        /// returns the Model.clsZipFile through getFinStatmntDatFilesCompleted. The location string
        /// is not checked here, so an empty or null value goes straight to the service.
        /// </summary>
        public void getFinStatmntDatFilesAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, string tcFileLocation, object userState = null) {
                    Exception mException = null;
                    Model.clsZipFile mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.getFinStatmntDatFiles(objFinanceFilterCriteria, objFinanceGridCriteria, tcFileLocation);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.getFinStatmntDatFiles(objFinanceFilterCriteria, objFinanceGridCriteria, tcFileLocation);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.getFinStatmntDatFilesCompleted != null))
                        {
                            this.getFinStatmntDatFilesCompleted(this, new getFinStatmntDatFilesCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Returns two values, a list of strings and a Model.clsZipFile, which the event receives
        /// as a two-element array: names first, ClientDet second. The paths hand back ClientDet
        /// differently: through a ref argument in-process, and through an out argument placed first
        /// in the WCF call.
        /// </summary>
        public void GetFinancialReportNameAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, bool IsLedgerTableUsed, object userState = null) {
                    Exception mException = null;
                    System.Collections.Generic.List<string> mResult = null;
                    // Starts as null and is passed by ref to the in-process call, so that call
                    // sees null on entry. If a call throws, whatever it had already stored here is
                    // still sent along with the error.
                    Model.clsZipFile ClientDet = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            // The in-process method already returns List<string>, so its result is
                            // stored without copying.
                            mResult = proxy.GetFinancialReportName(objFinanceFilterCriteria, objFinanceGridCriteria, IsLedgerTableUsed, ref ClientDet);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            // The WCF client returns an enumerable of strings, which is copied
                            // into a new List<string> so that both paths give the event the same
                            // type. If the client returns null, the List constructor throws
                            // ArgumentNullException, which the catch below turns into the event's
                            // error.
                            mResult = new System.Collections.Generic.List<string>(client.GetFinancialReportName(out ClientDet, objFinanceFilterCriteria, objFinanceGridCriteria, IsLedgerTableUsed));
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.GetFinancialReportNameCompleted != null))
                        {
                            // Both values are sent even after a failure; either one may then be
                            // null.
                            this.GetFinancialReportNameCompleted(this, new GetFinancialReportNameCompletedEventArgs(new object[] { mResult, ClientDet }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Like GetFinancialReportNameAsync but without the IsLedgerTableUsed flag and without the
        /// zip-file value. Only the list of names comes back, through
        /// GetFinancialReportNameOrgCompleted.
        /// </summary>
        public void GetFinancialReportNameOrgAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, object userState = null) {
                    Exception mException = null;
                    System.Collections.Generic.List<string> mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.GetFinancialReportNameOrg(objFinanceFilterCriteria, objFinanceGridCriteria);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            // Copied into a List<string> for the same reason as in
                            // GetFinancialReportNameAsync, with the same ArgumentNullException
                            // outcome if the client returns null.
                            mResult = new System.Collections.Generic.List<string>(client.GetFinancialReportNameOrg(objFinanceFilterCriteria, objFinanceGridCriteria));
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.GetFinancialReportNameOrgCompleted != null))
                        {
                            this.GetFinancialReportNameOrgCompleted(this, new GetFinancialReportNameOrgCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Calls ExportFinancialReport with both filter objects and returns its string through
        /// ExportFinancialReportCompleted.
        /// </summary>
        public void ExportFinancialReportAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, object userState = null) {
                    Exception mException = null;
                    string mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.ExportFinancialReport(objFinanceFilterCriteria, objFinanceGridCriteria);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.ExportFinancialReport(objFinanceFilterCriteria, objFinanceGridCriteria);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.ExportFinancialReportCompleted != null))
                        {
                            this.ExportFinancialReportCompleted(this, new ExportFinancialReportCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Sends two string lists and two byte arrays to getLedgerPdf and reports only success or
        /// failure. As with SaveReportTemplateAsync, nothing is called when TwoTier is true, yet
        /// getLedgerPdfCompleted still fires with a null error.
        /// </summary>
        public void getLedgerPdfAsync(System.Collections.Generic.List<string> _FileList, System.Collections.Generic.List<string> _Param, byte[] bytesFin, byte[] bytesFinCri, object userState = null) {
                    Exception mException = null;

                    try
                    {
                        if ((this.TwoTier == false))
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            // The lists and arrays are handed to the client as received; nothing
                            // from this call is kept or passed to the event.
                            client.getLedgerPdf(_FileList, _Param, bytesFin, bytesFinCri);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.getLedgerPdfCompleted != null))
                        {
                            // No result array: handlers get only the error, a false cancelled flag
                            // and userState.
                            this.getLedgerPdfCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Gets a byte array from getBritevanFinancialstatementPDF for a client code and the two
        /// dates. The user name, password and other p_ string parameters are forwarded unchanged,
        /// and the bytes reach getBritevanFinancialstatementPDFCompleted as the single result
        /// entry.
        /// </summary>
        public void getBritevanFinancialstatementPDFAsync(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, object userState = null) {
                    Exception mException = null;
                    byte[] mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            // The in-process method takes five more arguments than the WCF call.
                            // They are filled here with empty strings and zero, so in two-tier
                            // mode the service always runs with those values.
                            mResult = proxy.getBritevanFinancialstatementPDF(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, "", "", 0, "", "");
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.getBritevanFinancialstatementPDF(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.getBritevanFinancialstatementPDFCompleted != null))
                        {
                            this.getBritevanFinancialstatementPDFCompleted(this, new getBritevanFinancialstatementPDFCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Same parameters and flow as getBritevanFinancialstatementPDFAsync, but both paths take
        /// exactly these eight arguments with no extra values. The bytes go to
        /// getBritevanGlobalCashfostatementPDFCompleted.
        /// </summary>
        public void getBritevanGlobalCashfostatementPDFAsync(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, object userState = null) {
                    Exception mException = null;
                    byte[] mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.getBritevanGlobalCashfostatementPDF(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.getBritevanGlobalCashfostatementPDF(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.getBritevanGlobalCashfostatementPDFCompleted != null))
                        {
                            this.getBritevanGlobalCashfostatementPDFCompleted(this, new getBritevanGlobalCashfostatementPDFCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Like the other byte-array methods but with one extra integer, tnCommodityMergedContract,
        /// forwarded unchanged on both paths. The result reaches
        /// getBritevanContractFilePDFCompleted.
        /// </summary>
        public void getBritevanContractFilePDFAsync(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, int tnCommodityMergedContract, object userState = null) {
                    Exception mException = null;
                    byte[] mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.getBritevanContractFilePDF(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, tnCommodityMergedContract);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.getBritevanContractFilePDF(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, tnCommodityMergedContract);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.getBritevanContractFilePDFCompleted != null))
                        {
                            this.getBritevanContractFilePDFCompleted(this, new getBritevanContractFilePDFCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
        
        /// <summary>
        /// Calls GetProbableShortageReport with a ShortageDeliveryEntity and returns the string
        /// through GetProbableShortageReportCompleted; a failure gives a null string plus the
        /// error.
        /// </summary>
        public void GetProbableShortageReportAsync(Model.ShortageDeliveryEntity objShortageDeliveryEntity, object userState = null) {
                    Exception mException = null;
                    string mResult = null;

                    try
                    {
                        if (this.TwoTier)
                        {
                            SolvoRa.Report.ReportService.MyService proxy = new SolvoRa.Report.ReportService.MyService(CurrentUserObj);
                            mResult = proxy.GetProbableShortageReport(objShortageDeliveryEntity);
                        }
                        else
                        {
                            MyServiceClient client = ServiceFactory.CreateMyReportsClient();
                            mResult = client.GetProbableShortageReport(objShortageDeliveryEntity);
                        }
                    }
                    catch (System.Exception _Exception)
                    {
                        mException = _Exception;
                    }

                    // Queued once per call, whether the request succeeded or failed, so a handler
                    // can expect one event for each request it started.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if ((this.GetProbableShortageReportCompleted != null))
                        {
                            this.GetProbableShortageReportCompleted(this, new GetProbableShortageReportCompletedEventArgs(new object[] { mResult }, mException, false, userState));
                        }
                    }));
        }
    }
}
