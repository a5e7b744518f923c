/*
 * Exposes report-producing service operations to client code through a duplex WCF client.
 * Operations come as a blocking call on the channel, a Begin/End pair over the channel's
 * asynchronous contract methods, and an event-based Async method. The event-based path runs
 * through ClientBase.InvokeAsync. The Async method packs its arguments into an object array, and
 * the OnBegin helper unpacks them by position and calls Begin. The OnEnd helper then calls End and
 * packs any result, and the OnCompleted helper raises the matching Completed event. Only
 * DashboardReports hands a result to its event; every other OnEnd helper here returns null.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ServiceModel;


namespace FenraTo.ReportProgressDuplexProxy
{
    public partial class ReportProgressServiceClient : System.ServiceModel.DuplexClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>, FenraTo.ReportProgressDuplexProxy.IReportProgressService
    {

        /// <summary>
        /// InvokeAsync calls this adapter with the array built in GeneratePdfAsync. It turns the
        /// seventeen positional values, indexes 0 to 16, back into typed arguments and starts the
        /// operation through BeginGeneratePdf. It passes InvokeAsync's own callback and state
        /// through, so completion returns to the client base's handling rather than directly to the
        /// caller.
        /// </summary>
        private System.IAsyncResult OnBeginGeneratePdf(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            // Each index must match the position used when GeneratePdfAsync built the array: 0 is
            // FileName, 4 is pMCSFormat, 12 is p_UserName and 16 is p_FinancialYear. Changing one
            // side without the other shifts values into the wrong parameters, or throws
            // InvalidCastException where a string lands in an int slot.
            string FileName = ((string)(inValues[0]));
            string Date = ((string)(inValues[1]));
            System.Collections.Generic.List<string> DataFile = ((System.Collections.Generic.List<string>)(inValues[2]));
            string AlterNateColor = ((string)(inValues[3]));
            // Int arguments arrive boxed in the object array and are unboxed here. Unboxing needs
            // the box to hold exactly an int, which is the case because GeneratePdfAsync stores
            // its int parameters unchanged.
            int pMCSFormat = ((int)(inValues[4]));
            System.Collections.Generic.List<string> Parameters = ((System.Collections.Generic.List<string>)(inValues[5]));
            string vFinanceBalFilePath = ((string)(inValues[6]));
            int tnGSTContract = ((int)(inValues[7]));
            string tcExchange = ((string)(inValues[8]));
            int tnOriginalCopy = ((int)(inValues[9]));
            int tnSingleHeader = ((int)(inValues[10]));
            string tcDigitalprovider = ((string)(inValues[11]));
            string p_UserName = ((string)(inValues[12]));
            string p_Password = ((string)(inValues[13]));
            string p_DataString = ((string)(inValues[14]));
            string p_FirmNumber = ((string)(inValues[15]));
            string p_FinancialYear = ((string)(inValues[16]));
            // The callback and asyncState are those InvokeAsync supplied. When the channel
            // finishes, the client base regains control and goes on to call OnEndGeneratePdf.
            return this.BeginGeneratePdf(FileName, Date, DataFile, AlterNateColor, pMCSFormat, Parameters, vFinanceBalFilePath, tnGSTContract, tcExchange, tnOriginalCopy, tnSingleHeader, tcDigitalprovider, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, callback, asyncState);
        }

        /// <summary>
        /// InvokeAsync calls this once the operation finishes. Calling EndGeneratePdf completes the
        /// call and rethrows any fault raised by the service or channel, which the client base then
        /// reports as the completed event's Error.
        /// </summary>
        private object[] OnEndGeneratePdf(System.IAsyncResult result)
        {
            this.EndGeneratePdf(result);
            // Null means there are no result values, and OnGeneratePdfCompleted builds plain
            // AsyncCompletedEventArgs that never read Results.
            return null;
        }

        /// <summary>
        /// Runs as the SendOrPostCallback that InvokeAsync posts to the synchronization context
        /// captured when the call started. In an application with a UI context, handlers therefore
        /// run on the thread that called GeneratePdfAsync.
        /// </summary>
        private void OnGeneratePdfCompleted(object state)
        {
            // With no subscriber the outcome is discarded, including any Error. A caller that
            // needs failures must attach a handler before the call completes.
            if ((this.GeneratePdfCompleted != null))
            {
                // The state passed by the client base is its InvokeAsyncCompletedEventArgs. It is
                // unwrapped so Error, Cancelled and the caller's UserState can be copied into the
                // public event arguments.
                System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // Results is not forwarded because this operation has none. The userState given to
                // the full GeneratePdfAsync overload comes back here as UserState, which lets a
                // handler tell overlapping calls apart.
                this.GeneratePdfCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// This overload starts the call with a null userState, so handlers receive null in
        /// UserState and cannot tell such calls apart by it.
        /// </summary>
        public void GeneratePdfAsync(string FileName, string Date, System.Collections.Generic.List<string> DataFile, string AlterNateColor, int pMCSFormat, System.Collections.Generic.List<string> Parameters, string vFinanceBalFilePath, int tnGSTContract, string tcExchange, int tnOriginalCopy, int tnSingleHeader, string tcDigitalprovider, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear)
        {
            this.GeneratePdfAsync(FileName, Date, DataFile, AlterNateColor, pMCSFormat, Parameters, vFinanceBalFilePath, tnGSTContract, tcExchange, tnOriginalCopy, tnSingleHeader, tcDigitalprovider, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, null);
        }

        /// <summary>
        /// Returns as soon as the call is handed to InvokeAsync. The outcome arrives only through
        /// GeneratePdfCompleted, with userState carried unchanged to that event.
        /// </summary>
        public void GeneratePdfAsync(string FileName, string Date, System.Collections.Generic.List<string> DataFile, string AlterNateColor, int pMCSFormat, System.Collections.Generic.List<string> Parameters, string vFinanceBalFilePath, int tnGSTContract, string tcExchange, int tnOriginalCopy, int tnSingleHeader, string tcDigitalprovider, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, object userState)
        {
            // Each delegate field is filled on first use and then reused by every later Async call
            // on this client instance, instead of a new delegate being built per call.
            if ((this.onBeginGeneratePdfDelegate == null))
            {
                this.onBeginGeneratePdfDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.BeginOperationDelegate(this.OnBeginGeneratePdf);
            }
            if ((this.onEndGeneratePdfDelegate == null))
            {
                this.onEndGeneratePdfDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.EndOperationDelegate(this.OnEndGeneratePdf);
            }
            if ((this.onGeneratePdfCompletedDelegate == null))
            {
                this.onGeneratePdfCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGeneratePdfCompleted);
            }
            // The array order here is what OnBeginGeneratePdf reads back by index, and the int
            // arguments are boxed as they are stored. InvokeAsync calls the begin delegate now,
            // the end delegate when the channel finishes, then posts the completion delegate with
            // userState.
            base.InvokeAsync(this.onBeginGeneratePdfDelegate, new object[] {
                        FileName,
                        Date,
                        DataFile,
                        AlterNateColor,
                        pMCSFormat,
                        Parameters,
                        vFinanceBalFilePath,
                        tnGSTContract,
                        tcExchange,
                        tnOriginalCopy,
                        tnSingleHeader,
                        tcDigitalprovider,
                        p_UserName,
                        p_Password,
                        p_DataString,
                        p_FirmNumber,
                        p_FinancialYear}, this.onEndGeneratePdfDelegate, this.onGeneratePdfCompletedDelegate, userState);
        }

        /// <summary>
        /// In the blocking form, the call goes straight to the channel and returns only when the
        /// channel call returns. Communication or service faults reach the caller as exceptions.
        /// </summary>
        public void GenerateConfirationPDF(string FileName, string TxnDate, string ShowOSDetails, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss)
        {
            base.Channel.GenerateConfirationPDF(FileName, TxnDate, ShowOSDetails, objNotionalProfitLoss);
        }

        /// <summary>
        /// Starts the operation on the channel's asynchronous contract method and returns its
        /// IAsyncResult, which must later be passed to EndGenerateConfirationPDF.
        /// EditorBrowsable(Advanced) keeps this member out of default code-completion lists in
        /// editors that honour the attribute.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGenerateConfirationPDF(string FileName, string TxnDate, string ShowOSDetails, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BeginGenerateConfirationPDF(FileName, TxnDate, ShowOSDetails, objNotionalProfitLoss, callback, asyncState);
        }

        /// <summary>
        /// Blocks until the operation started by BeginGenerateConfirationPDF ends, then rethrows
        /// any fault from it. It must receive the same IAsyncResult that Begin returned.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndGenerateConfirationPDF(System.IAsyncResult result)
        {
            base.Channel.EndGenerateConfirationPDF(result);
        }

        /// <summary>
        /// Unpacks the four values that GenerateConfirationPDFAsync stored at indexes 0 to 3, in
        /// the same order, and starts the call with the client base's callback and state.
        /// </summary>
        private System.IAsyncResult OnBeginGenerateConfirationPDF(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            string FileName = ((string)(inValues[0]));
            string TxnDate = ((string)(inValues[1]));
            string ShowOSDetails = ((string)(inValues[2]));
            // A reference cast: a null stored in the array passes the cast unchanged and reaches
            // BeginGenerateConfirationPDF as null.
            Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss = ((Model.NotionalPrfLossFilterCriteria)(inValues[3]));
            return this.BeginGenerateConfirationPDF(FileName, TxnDate, ShowOSDetails, objNotionalProfitLoss, callback, asyncState);
        }

        /// <summary>
        /// Ending the call here is what surfaces a fault as the event's Error. Null is returned
        /// because the operation yields no value.
        /// </summary>
        private object[] OnEndGenerateConfirationPDF(System.IAsyncResult result)
        {
            this.EndGenerateConfirationPDF(result);
            return null;
        }

        /// <summary>
        /// Raises GenerateConfirationPDFCompleted only when a handler is attached, copying Error,
        /// Cancelled and UserState from the client base's completion arguments.
        /// </summary>
        private void OnGenerateConfirationPDFCompleted(object state)
        {
            if ((this.GenerateConfirationPDFCompleted != null))
            {
                System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.GenerateConfirationPDFCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Starts the call with a null userState through the full overload.
        /// </summary>
        public void GenerateConfirationPDFAsync(string FileName, string TxnDate, string ShowOSDetails, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss)
        {
            this.GenerateConfirationPDFAsync(FileName, TxnDate, ShowOSDetails, objNotionalProfitLoss, null);
        }

        /// <summary>
        /// Uses the same cached-delegate setup and InvokeAsync hand-off as GeneratePdfAsync, with a
        /// four-element argument array. It returns before the service replies.
        /// </summary>
        public void GenerateConfirationPDFAsync(string FileName, string TxnDate, string ShowOSDetails, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState)
        {
            if ((this.onBeginGenerateConfirationPDFDelegate == null))
            {
                this.onBeginGenerateConfirationPDFDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.BeginOperationDelegate(this.OnBeginGenerateConfirationPDF);
            }
            if ((this.onEndGenerateConfirationPDFDelegate == null))
            {
                this.onEndGenerateConfirationPDFDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.EndOperationDelegate(this.OnEndGenerateConfirationPDF);
            }
            if ((this.onGenerateConfirationPDFCompletedDelegate == null))
            {
                this.onGenerateConfirationPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGenerateConfirationPDFCompleted);
            }
            // The order FileName, TxnDate, ShowOSDetails, objNotionalProfitLoss must stay aligned
            // with indexes 0 to 3 in OnBeginGenerateConfirationPDF.
            base.InvokeAsync(this.onBeginGenerateConfirationPDFDelegate, new object[] {
                        FileName,
                        TxnDate,
                        ShowOSDetails,
                        objNotionalProfitLoss}, this.onEndGenerateConfirationPDFDelegate, this.onGenerateConfirationPDFCompletedDelegate, userState);
        }

        /// <summary>
        /// In the blocking form, both filter objects are forwarded directly to the channel, and the
        /// method returns when the channel call returns.
        /// </summary>
        public void GetFinanceDematReportPDF(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria)
        {
            base.Channel.GetFinanceDematReportPDF(objFinanceFilterCriteria, objFinanceGridCriteria);
        }

        /// <summary>
        /// Starts the call for callers using the Begin/End pattern directly. The caller keeps the
        /// returned IAsyncResult and later passes it to EndGetFinanceDematReportPDF.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetFinanceDematReportPDF(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BeginGetFinanceDematReportPDF(objFinanceFilterCriteria, objFinanceGridCriteria, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndGetFinanceDematReportPDF(System.IAsyncResult result)
        {
            base.Channel.EndGetFinanceDematReportPDF(result);
        }

        /// <summary>
        /// Index 0 holds the FinanceFilterCriteria and index 1 the FinancialGridFilter, in the
        /// order GetFinanceDematReportPDFAsync packs them.
        /// </summary>
        private System.IAsyncResult OnBeginGetFinanceDematReportPDF(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            Model.FinanceFilterCriteria objFinanceFilterCriteria = ((Model.FinanceFilterCriteria)(inValues[0]));
            Model.FinancialGridFilter objFinanceGridCriteria = ((Model.FinancialGridFilter)(inValues[1]));
            return this.BeginGetFinanceDematReportPDF(objFinanceFilterCriteria, objFinanceGridCriteria, callback, asyncState);
        }

        /// <summary>
        /// Finishing the call here turns a channel or service fault into the Error seen by
        /// handlers. The null return means there are no results.
        /// </summary>
        private object[] OnEndGetFinanceDematReportPDF(System.IAsyncResult result)
        {
            this.EndGetFinanceDematReportPDF(result);
            return null;
        }

        /// <summary>
        /// The event is raised only when a handler is attached. Its arguments carry Error,
        /// Cancelled and UserState but no results.
        /// </summary>
        private void OnGetFinanceDematReportPDFCompleted(object state)
        {
            if ((this.GetFinanceDematReportPDFCompleted != null))
            {
                System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.GetFinanceDematReportPDFCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Starts the call with a null userState.
        /// </summary>
        public void GetFinanceDematReportPDFAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria)
        {
            this.GetFinanceDematReportPDFAsync(objFinanceFilterCriteria, objFinanceGridCriteria, null);
        }

        /// <summary>
        /// The three delegates are cached on first use, then the two filters are packed and handed
        /// to InvokeAsync. The method returns before the service answers.
        /// </summary>
        public void GetFinanceDematReportPDFAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, object userState)
        {
            if ((this.onBeginGetFinanceDematReportPDFDelegate == null))
            {
                this.onBeginGetFinanceDematReportPDFDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.BeginOperationDelegate(this.OnBeginGetFinanceDematReportPDF);
            }
            if ((this.onEndGetFinanceDematReportPDFDelegate == null))
            {
                this.onEndGetFinanceDematReportPDFDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.EndOperationDelegate(this.OnEndGetFinanceDematReportPDF);
            }
            if ((this.onGetFinanceDematReportPDFCompletedDelegate == null))
            {
                this.onGetFinanceDematReportPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetFinanceDematReportPDFCompleted);
            }
            base.InvokeAsync(this.onBeginGetFinanceDematReportPDFDelegate, new object[] {
                        objFinanceFilterCriteria,
                        objFinanceGridCriteria}, this.onEndGetFinanceDematReportPDFDelegate, this.onGetFinanceDematReportPDFCompletedDelegate, userState);
        }

        /// <summary>
        /// In the blocking form, the int tnOriginalCopy and bool tlDebitNote go to the channel as
        /// given, alongside the three strings.
        /// </summary>
        public void getInvoicenumberPDF(string tcXMLFileName, string tcXMLClientFileName, int tnOriginalCopy, bool tlDebitNote, string tcPrintStr)
        {
            base.Channel.getInvoicenumberPDF(tcXMLFileName, tcXMLClientFileName, tnOriginalCopy, tlDebitNote, tcPrintStr);
        }

        /// <summary>
        /// The returned IAsyncResult is the token that EndgetInvoicenumberPDF needs to finish this
        /// call.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetInvoicenumberPDF(string tcXMLFileName, string tcXMLClientFileName, int tnOriginalCopy, bool tlDebitNote, string tcPrintStr, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BegingetInvoicenumberPDF(tcXMLFileName, tcXMLClientFileName, tnOriginalCopy, tlDebitNote, tcPrintStr, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetInvoicenumberPDF(System.IAsyncResult result)
        {
            base.Channel.EndgetInvoicenumberPDF(result);
        }

        /// <summary>
        /// Reads the five values that getInvoicenumberPDFAsync packs; index 2 is unboxed as int and
        /// index 3 as bool.
        /// </summary>
        private System.IAsyncResult OnBegingetInvoicenumberPDF(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            string tcXMLFileName = ((string)(inValues[0]));
            string tcXMLClientFileName = ((string)(inValues[1]));
            int tnOriginalCopy = ((int)(inValues[2]));
            // Unboxing needs the exact boxed type. A bool must be stored at index 3, or
            // InvalidCastException is thrown before the service is contacted.
            bool tlDebitNote = ((bool)(inValues[3]));
            string tcPrintStr = ((string)(inValues[4]));
            return this.BegingetInvoicenumberPDF(tcXMLFileName, tcXMLClientFileName, tnOriginalCopy, tlDebitNote, tcPrintStr, callback, asyncState);
        }

        /// <summary>
        /// Ends the call so faults surface as the event's Error. It returns null because there is
        /// no value to pass on.
        /// </summary>
        private object[] OnEndgetInvoicenumberPDF(System.IAsyncResult result)
        {
            this.EndgetInvoicenumberPDF(result);
            return null;
        }

        /// <summary>
        /// A handler must be attached for the outcome to be seen. Otherwise completion, including
        /// any error, is dropped.
        /// </summary>
        private void OngetInvoicenumberPDFCompleted(object state)
        {
            if ((this.getInvoicenumberPDFCompleted != null))
            {
                System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getInvoicenumberPDFCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Starts the call with a null userState.
        /// </summary>
        public void getInvoicenumberPDFAsync(string tcXMLFileName, string tcXMLClientFileName, int tnOriginalCopy, bool tlDebitNote, string tcPrintStr)
        {
            this.getInvoicenumberPDFAsync(tcXMLFileName, tcXMLClientFileName, tnOriginalCopy, tlDebitNote, tcPrintStr, null);
        }

        /// <summary>
        /// Starts the call and returns at once. The outcome is reported through
        /// getInvoicenumberPDFCompleted with the given userState.
        /// </summary>
        public void getInvoicenumberPDFAsync(string tcXMLFileName, string tcXMLClientFileName, int tnOriginalCopy, bool tlDebitNote, string tcPrintStr, object userState)
        {
            if ((this.onBegingetInvoicenumberPDFDelegate == null))
            {
                this.onBegingetInvoicenumberPDFDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.BeginOperationDelegate(this.OnBegingetInvoicenumberPDF);
            }
            if ((this.onEndgetInvoicenumberPDFDelegate == null))
            {
                this.onEndgetInvoicenumberPDFDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.EndOperationDelegate(this.OnEndgetInvoicenumberPDF);
            }
            if ((this.ongetInvoicenumberPDFCompletedDelegate == null))
            {
                this.ongetInvoicenumberPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetInvoicenumberPDFCompleted);
            }
            // The five values are packed in the order OnBegingetInvoicenumberPDF unpacks them.
            // tnOriginalCopy and tlDebitNote are boxed as int and bool.
            base.InvokeAsync(this.onBegingetInvoicenumberPDFDelegate, new object[] {
                        tcXMLFileName,
                        tcXMLClientFileName,
                        tnOriginalCopy,
                        tlDebitNote,
                        tcPrintStr}, this.onEndgetInvoicenumberPDFDelegate, this.ongetInvoicenumberPDFCompletedDelegate, userState);
        }

        /// <summary>
        /// The blocking form takes seventeen parameters, including three DateTime values and the
        /// user, password, data, firm and financial-year strings, and forwards them in order to the
        /// channel.
        /// </summary>
        public void getWeeklyLedgerPDF(string tcClientXMLFile, string tcClientCode, string tcClientcodefilter, System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, string FileLocation)
        {
            base.Channel.getWeeklyLedgerPDF(tcClientXMLFile, tcClientCode, tcClientcodefilter, tdStartDate, tdEndDate, PreFinancialYear, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, FileLocation);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetWeeklyLedgerPDF(string tcClientXMLFile, string tcClientCode, string tcClientcodefilter, System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, string FileLocation, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BegingetWeeklyLedgerPDF(tcClientXMLFile, tcClientCode, tcClientcodefilter, tdStartDate, tdEndDate, PreFinancialYear, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, FileLocation, callback, asyncState);
        }

        /// <summary>
        /// Blocks until the weekly ledger operation completes and rethrows any fault that ended it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetWeeklyLedgerPDF(System.IAsyncResult result)
        {
            base.Channel.EndgetWeeklyLedgerPDF(result);
        }

        /// <summary>
        /// Unpacks seventeen values in the order getWeeklyLedgerPDFAsync wrote them. Indexes 0 to 2
        /// are strings, 3 and 4 the start and end DateTime, 9 the transaction DateTime, and 16
        /// FileLocation.
        /// </summary>
        private System.IAsyncResult OnBegingetWeeklyLedgerPDF(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            string tcClientXMLFile = ((string)(inValues[0]));
            string tcClientCode = ((string)(inValues[1]));
            string tcClientcodefilter = ((string)(inValues[2]));
            // DateTime is a value type, so it is boxed in the array and unboxed here. When the
            // array comes from getWeeklyLedgerPDFAsync, these slots cannot hold null, because its
            // DateTime parameters cannot be null.
            System.DateTime tdStartDate = ((System.DateTime)(inValues[3]));
            System.DateTime tdEndDate = ((System.DateTime)(inValues[4]));
            string PreFinancialYear = ((string)(inValues[5]));
            int tnVirtualLedger = ((int)(inValues[6]));
            int tnPrintonlybounced = ((int)(inValues[7]));
            int tnPrintonlyFailures = ((int)(inValues[8]));
            System.DateTime tdTransactiondate = ((System.DateTime)(inValues[9]));
            int tnIgnoreeconfirm = ((int)(inValues[10]));
            string p_UserName = ((string)(inValues[11]));
            string p_Password = ((string)(inValues[12]));
            string p_DataString = ((string)(inValues[13]));
            string p_FirmNumber = ((string)(inValues[14]));
            string p_FinancialYear = ((string)(inValues[15]));
            string FileLocation = ((string)(inValues[16]));
            // Starts the channel call with InvokeAsync's callback, so completion flows back
            // through OnEndgetWeeklyLedgerPDF.
            return this.BegingetWeeklyLedgerPDF(tcClientXMLFile, tcClientCode, tcClientcodefilter, tdStartDate, tdEndDate, PreFinancialYear, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, FileLocation, callback, asyncState);
        }

        /// <summary>
        /// Ending the call surfaces any fault. It returns null because the operation has no result.
        /// </summary>
        private object[] OnEndgetWeeklyLedgerPDF(System.IAsyncResult result)
        {
            this.EndgetWeeklyLedgerPDF(result);
            return null;
        }

        /// <summary>
        /// Raises getWeeklyLedgerPDFCompleted only when a handler is attached, passing Error,
        /// Cancelled and UserState.
        /// </summary>
        private void OngetWeeklyLedgerPDFCompleted(object state)
        {
            if ((this.getWeeklyLedgerPDFCompleted != null))
            {
                System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getWeeklyLedgerPDFCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Starts the weekly ledger call with a null userState.
        /// </summary>
        public void getWeeklyLedgerPDFAsync(string tcClientXMLFile, string tcClientCode, string tcClientcodefilter, System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, string FileLocation)
        {
            this.getWeeklyLedgerPDFAsync(tcClientXMLFile, tcClientCode, tcClientcodefilter, tdStartDate, tdEndDate, PreFinancialYear, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, FileLocation, null);
        }

        /// <summary>
        /// Fills the three cached delegates on first use, packs the arguments and hands them to
        /// InvokeAsync, which returns before the service answers.
        /// </summary>
        public void getWeeklyLedgerPDFAsync(string tcClientXMLFile, string tcClientCode, string tcClientcodefilter, System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, string FileLocation, object userState)
        {
            if ((this.onBegingetWeeklyLedgerPDFDelegate == null))
            {
                this.onBegingetWeeklyLedgerPDFDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.BeginOperationDelegate(this.OnBegingetWeeklyLedgerPDF);
            }
            if ((this.onEndgetWeeklyLedgerPDFDelegate == null))
            {
                this.onEndgetWeeklyLedgerPDFDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.EndOperationDelegate(this.OnEndgetWeeklyLedgerPDF);
            }
            if ((this.ongetWeeklyLedgerPDFCompletedDelegate == null))
            {
                this.ongetWeeklyLedgerPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetWeeklyLedgerPDFCompleted);
            }
            // The order must match OnBegingetWeeklyLedgerPDF: for example, tdTransactiondate is
            // the tenth element, at index 9, and FileLocation the last, at index 16.
            base.InvokeAsync(this.onBegingetWeeklyLedgerPDFDelegate, new object[] {
                        tcClientXMLFile,
                        tcClientCode,
                        tcClientcodefilter,
                        tdStartDate,
                        tdEndDate,
                        PreFinancialYear,
                        tnVirtualLedger,
                        tnPrintonlybounced,
                        tnPrintonlyFailures,
                        tdTransactiondate,
                        tnIgnoreeconfirm,
                        p_UserName,
                        p_Password,
                        p_DataString,
                        p_FirmNumber,
                        p_FinancialYear,
                        FileLocation}, this.onEndgetWeeklyLedgerPDFDelegate, this.ongetWeeklyLedgerPDFCompletedDelegate, userState);
        }

        /// <summary>
        /// The blocking form takes twenty-one arguments and forwards them in order to the channel.
        /// </summary>
        public void getSttcalculationPDF(string tcOptionType, string tcSegment, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchOperation, string tcXMLFileName)
        {
            base.Channel.getSttcalculationPDF(tcOptionType, tcSegment, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchOperation, tcXMLFileName);
        }

        /// <summary>
        /// Starts the call; the returned IAsyncResult must be passed to EndgetSttcalculationPDF.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetSttcalculationPDF(string tcOptionType, string tcSegment, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchOperation, string tcXMLFileName, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BegingetSttcalculationPDF(tcOptionType, tcSegment, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchOperation, tcXMLFileName, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetSttcalculationPDF(System.IAsyncResult result)
        {
            base.Channel.EndgetSttcalculationPDF(result);
        }

        /// <summary>
        /// Unpacks twenty-one values at indexes 0 to 20. The ints sit at 2, 3, 4, 7, 9, 11 and 12,
        /// and the DateTime values at 13 and 14, matching the slots getSttcalculationPDFAsync
        /// fills.
        /// </summary>
        private System.IAsyncResult OnBegingetSttcalculationPDF(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            string tcOptionType = ((string)(inValues[0]));
            string tcSegment = ((string)(inValues[1]));
            int tnAngleSelection = ((int)(inValues[2]));
            int tnClientAngleSelection = ((int)(inValues[3]));
            int tnSortingOrder = ((int)(inValues[4]));
            string tcClientfilter = ((string)(inValues[5]));
            string tcSubstring = ((string)(inValues[6]));
            int tnEntireexchange = ((int)(inValues[7]));
            string tcExchcode = ((string)(inValues[8]));
            int tnEntireBooktype = ((int)(inValues[9]));
            string tcBooktypecode = ((string)(inValues[10]));
            int tnStartVallan = ((int)(inValues[11]));
            int tnEndVallan = ((int)(inValues[12]));
            System.DateTime tdStartdate = ((System.DateTime)(inValues[13]));
            System.DateTime tdEnddate = ((System.DateTime)(inValues[14]));
            string tcStartclientcode = ((string)(inValues[15]));
            string tcEndclientcode = ((string)(inValues[16]));
            string tcStartclientname = ((string)(inValues[17]));
            string tcEndclientname = ((string)(inValues[18]));
            string tcExchOperation = ((string)(inValues[19]));
            string tcXMLFileName = ((string)(inValues[20]));
            // Hands the unpacked arguments to BegingetSttcalculationPDF with InvokeAsync's
            // callback and state.
            return this.BegingetSttcalculationPDF(tcOptionType, tcSegment, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchOperation, tcXMLFileName, callback, asyncState);
        }

        /// <summary>
        /// Ends the call so faults become the event's Error. It returns null because there is no
        /// result.
        /// </summary>
        private object[] OnEndgetSttcalculationPDF(System.IAsyncResult result)
        {
            this.EndgetSttcalculationPDF(result);
            return null;
        }

        /// <summary>
        /// The event is raised only if a handler is attached.
        /// </summary>
        private void OngetSttcalculationPDFCompleted(object state)
        {
            if ((this.getSttcalculationPDFCompleted != null))
            {
                System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getSttcalculationPDFCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Starts the call with a null userState.
        /// </summary>
        public void getSttcalculationPDFAsync(string tcOptionType, string tcSegment, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchOperation, string tcXMLFileName)
        {
            this.getSttcalculationPDFAsync(tcOptionType, tcSegment, tnAngleSelection, tnClientAngleSelection, tnSortingOrder, tcClientfilter, tcSubstring, tnEntireexchange, tcExchcode, tnEntireBooktype, tcBooktypecode, tnStartVallan, tnEndVallan, tdStartdate, tdEnddate, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcExchOperation, tcXMLFileName, null);
        }

        /// <summary>
        /// Returns as soon as InvokeAsync has the call. getSttcalculationPDFCompleted reports the
        /// outcome with userState.
        /// </summary>
        public void getSttcalculationPDFAsync(string tcOptionType, string tcSegment, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchOperation, string tcXMLFileName, object userState)
        {
            if ((this.onBegingetSttcalculationPDFDelegate == null))
            {
                this.onBegingetSttcalculationPDFDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.BeginOperationDelegate(this.OnBegingetSttcalculationPDF);
            }
            if ((this.onEndgetSttcalculationPDFDelegate == null))
            {
                this.onEndgetSttcalculationPDFDelegate = new System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.EndOperationDelegate(this.OnEndgetSttcalculationPDF);
            }
            if ((this.ongetSttcalculationPDFCompletedDelegate == null))
            {
                this.ongetSttcalculationPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetSttcalculationPDFCompleted);
            }
            // There are twenty-one elements; the last, tcXMLFileName, is read back at index 20 in
            // OnBegingetSttcalculationPDF.
            base.InvokeAsync(this.onBegingetSttcalculationPDFDelegate, new object[] {
                        tcOptionType,
                        tcSegment,
                        tnAngleSelection,
                        tnClientAngleSelection,
                        tnSortingOrder,
                        tcClientfilter,
                        tcSubstring,
                        tnEntireexchange,
                        tcExchcode,
                        tnEntireBooktype,
                        tcBooktypecode,
                        tnStartVallan,
                        tnEndVallan,
                        tdStartdate,
                        tdEnddate,
                        tcStartclientcode,
                        tcEndclientcode,
                        tcStartclientname,
                        tcEndclientname,
                        tcExchOperation,
                        tcXMLFileName}, this.onEndgetSttcalculationPDFDelegate, this.ongetSttcalculationPDFCompletedDelegate, userState);
        }

        /// <summary>
        /// Unlike the other operations here, this one returns a string. The blocking form passes
        /// that string back straight from the channel.
        /// </summary>
        public string DashboardReports(string OptionSelection, System.Collections.Generic.List<string> _FinanceParam, string FileExt, Model.getClientlisttable _getClientListTables, Model.NotionalPrfLossFilterCriteria objTodayTrd)
        {
            return base.Channel.DashboardReports(OptionSelection, _FinanceParam, FileExt, _getClientListTables, objTodayTrd);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginDashboardReports(string OptionSelection, System.Collections.Generic.List<string> _FinanceParam, string FileExt, Model.getClientlisttable _getClientListTables, Model.NotionalPrfLossFilterCriteria objTodayTrd, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BeginDashboardReports(OptionSelection, _FinanceParam, FileExt, _getClientListTables, objTodayTrd, callback, asyncState);
        }

        /// <summary>
        /// Finishes the call and yields its string result, or rethrows the fault that ended the
        /// call.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndDashboardReports(System.IAsyncResult result)
        {
            return base.Channel.EndDashboardReports(result);
        }

        /// <summary>
        /// Unpacks five values: the option string at 0, the parameter list at 1, the file extension
        /// at 2, then the client list table and the notional profit-loss filter at 3 and 4.
        /// </summary>
        private System.IAsyncResult OnBeginDashboardReports(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            string OptionSelection = ((string)(inValues[0]));
            System.Collections.Generic.List<string> _FinanceParam = ((System.Collections.Generic.List<string>)(inValues[1]));
            string FileExt = ((string)(inValues[2]));
            Model.getClientlisttable _getClientListTables = ((Model.getClientlisttable)(inValues[3]));
            Model.NotionalPrfLossFilterCriteria objTodayTrd = ((Model.NotionalPrfLossFilterCriteria)(inValues[4]));
            return this.BeginDashboardReports(OptionSelection, _FinanceParam, FileExt, _getClientListTables, objTodayTrd, callback, asyncState);
        }

        /// <summary>
        /// This is the only end helper here that returns results. The string from
        /// EndDashboardReports becomes the single element of the array, so the completion
        /// arguments' Results holds it at index 0.
        /// </summary>
        private object[] OnEndDashboardReports(System.IAsyncResult result)
        {
            string retVal = this.EndDashboardReports(result);
            return new object[] {
                    retVal};
        }

        /// <summary>
        /// Raises DashboardReportsCompleted only when a handler is attached.
        /// </summary>
        private void OnDashboardReportsCompleted(object state)
        {
            if ((this.DashboardReportsCompleted != null))
            {
                System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // Builds DashboardReportsCompletedEventArgs, not plain AsyncCompletedEventArgs, so
                // the Results array from OnEndDashboardReports reaches handlers along with Error,
                // Cancelled and UserState.
                this.DashboardReportsCompleted(this, new FenraTo.ReportProgressDuplexProxy.DashboardReportsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Starts the dashboard report call with a null userState. The string result arrives
        /// through DashboardReportsCompleted.
        /// </summary>
        public void DashboardReportsAsync(string OptionSelection, System.Collections.Generic.List<string> _FinanceParam, string FileExt, Model.getClientlisttable _getClientListTables, Model.NotionalPrfLossFilterCriteria objTodayTrd)
        {
            this.DashboardReportsAsync(OptionSelection, _FinanceParam, FileExt, _getClientListTables, objTodayTrd, null);
        }
    }
}
