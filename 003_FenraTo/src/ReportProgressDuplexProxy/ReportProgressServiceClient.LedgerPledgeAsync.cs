/*
 * Exposes remote report and ledger operations of a duplex service to callers in up to three forms,
 * each forwarding to the proxy's typed channel. The first form is a blocking call. The second is a
 * Begin/End pair. The third is an event-based *Async method that packs its arguments into an
 * object array and hands ClientBase.InvokeAsync three delegates: an OnBegin helper that unpacks
 * the array and calls Begin, an OnEnd helper that calls End and packs any outputs into a new
 * array, and an On*Completed helper that raises the matching event. Each operation keeps its own
 * trio of lazily created delegate fields, reused across calls on the same client. The array
 * positions written by each *Async method must match those read by its OnBegin helper, and the
 * output order from OnEnd is what the completed event args receive as Results.
 */
namespace FenraTo.ReportProgressDuplexProxy {

    /// <summary>
    /// Represents a duplex client for the ReportProgressService web service.
    /// </summary>
    public partial class ReportProgressServiceClient : System.ServiceModel.DuplexClientBase<IReportProgressService>, IReportProgressService {
        
        /// <summary>
        /// Begins an asynchronous call to the getWinInitialmargin method.
        /// </summary>
        public void getWinInitialmarginAsync(string tcFileName, string dtTransaction, object userState) {
            // Each of the three delegate fields is built only when it is still null and then kept
            // for every later call on this client instance. A plain null check rather than a lock
            // guards this, so two first calls racing may each build a wrapper. Both wrappers point
            // at the same helper method, so either one works.
            if ((this.onBegingetWinInitialmarginDelegate == null)) {
                this.onBegingetWinInitialmarginDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetWinInitialmargin);
            }
            if ((this.onEndgetWinInitialmarginDelegate == null)) {
                this.onEndgetWinInitialmarginDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetWinInitialmargin);
            }
            if ((this.ongetWinInitialmarginCompletedDelegate == null)) {
                this.ongetWinInitialmarginCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetWinInitialmarginCompleted);
            }
            // InvokeAsync runs the begin delegate with this array, runs the end delegate when the
            // call finishes, and posts the completed callback through the synchronization context
            // captured here, so a call started on a UI thread reports back on that thread.
            // Position 0 holds tcFileName and position 1 holds dtTransaction, which is the order
            // the begin helper must read them in. userState is carried through unchanged to the
            // completed event args.
            base.InvokeAsync(this.onBegingetWinInitialmarginDelegate, new object[] {
                        tcFileName,
                        dtTransaction}, this.onEndgetWinInitialmarginDelegate, this.ongetWinInitialmarginCompletedDelegate, userState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getLedgerPdf method.
        /// </summary>
        public void getLedgerPdf(System.Collections.Generic.List<string> _FileList, System.Collections.Generic.List<string> _Param, byte[] bytesFin, byte[] bytesFinCri) {
            // Forwards straight to the typed channel with no extra handling, so anything the
            // channel throws reaches this caller directly instead of being captured in an event's
            // Error.
            base.Channel.getLedgerPdf(_FileList, _Param, bytesFin, bytesFinCri);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getLedgerPdf method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public global::System.IAsyncResult BegingetLedgerPdf(System.Collections.Generic.List<string> _FileList, System.Collections.Generic.List<string> _Param, byte[] bytesFin, byte[] bytesFinCri, global::System.AsyncCallback callback, object asyncState) {
            // The returned IAsyncResult is the handle the caller must later pass to
            // EndgetLedgerPdf. That End call is where completion is observed and where errors from
            // the call surface.
            return base.Channel.BegingetLedgerPdf(_FileList, _Param, bytesFin, bytesFinCri, callback, asyncState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getLedgerPdf method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetLedgerPdf(global::System.IAsyncResult result) {
            // Under the standard Begin/End pattern this blocks if the call has not finished yet
            // and rethrows any failure from it. OnEndgetLedgerPdf relies on that to turn a failure
            // into the completed event's Error.
            base.Channel.EndgetLedgerPdf(result);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private global::System.IAsyncResult OnBegingetLedgerPdf(object[] inValues, global::System.AsyncCallback callback, object asyncState) {
            // The casts read by position the array built in getLedgerPdfAsync: file list at 0,
            // parameter list at 1, bytesFin at 2, bytesFinCri at 3. Because the two lists share a
            // type, as do the two byte arrays, a swapped order would not throw. The values would
            // just reach the wrong parameters.
            System.Collections.Generic.List<string> _FileList = ((System.Collections.Generic.List<string>)(inValues[0]));
            System.Collections.Generic.List<string> _Param = ((System.Collections.Generic.List<string>)(inValues[1]));
            byte[] bytesFin = ((byte[])(inValues[2]));
            byte[] bytesFinCri = ((byte[])(inValues[3]));
            // callback and asyncState come from ClientBase, not from the user, and must be passed
            // through unchanged so that ClientBase can route completion to the end delegate.
            return this.BegingetLedgerPdf(_FileList, _Param, bytesFin, bytesFinCri, callback, asyncState);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private object[] OnEndgetLedgerPdf(global::System.IAsyncResult result) {
            // The operation has no return value or out parameters, so null is returned as the
            // results. The completed helper then builds plain AsyncCompletedEventArgs that carry
            // no result array.
            this.EndgetLedgerPdf(result);
            return null;
        }
        
        /// <summary>
        /// Called when getLedgerPdfAsync has completed successfully or has been canceled, or if an exception has occurred.
        /// </summary>
        private void OngetLedgerPdfCompleted(object state) {
            // When nothing is subscribed to getLedgerPdfCompleted, the outcome, including any
            // Error from the End call, is dropped without notice.
            if ((this.getLedgerPdfCompleted != null)) {
                // ClientBase passes its own InvokeAsyncCompletedEventArgs as the
                // SendOrPostCallback state, which is why this cast holds.
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // Only Error, Cancelled and UserState are copied into the event. Results is
                // ignored because OnEndgetLedgerPdf always returns null.
                this.getLedgerPdfCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getLedgerPdf method.
        /// </summary>
        public void getLedgerPdfAsync(System.Collections.Generic.List<string> _FileList, System.Collections.Generic.List<string> _Param, byte[] bytesFin, byte[] bytesFinCri) {
            // Delegates to the overload below with a null userState, so a handler cannot tell
            // overlapping getLedgerPdf calls apart by their state.
            this.getLedgerPdfAsync(_FileList, _Param, bytesFin, bytesFinCri, null);
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getLedgerPdf method.
        /// </summary>
        public void getLedgerPdfAsync(System.Collections.Generic.List<string> _FileList, System.Collections.Generic.List<string> _Param, byte[] bytesFin, byte[] bytesFinCri, object userState) {
            // Same lazy, once-per-instance creation of the begin, end and completed delegates as
            // for getWinInitialmargin, using the fields dedicated to getLedgerPdf.
            if ((this.onBegingetLedgerPdfDelegate == null)) {
                this.onBegingetLedgerPdfDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetLedgerPdf);
            }
            if ((this.onEndgetLedgerPdfDelegate == null)) {
                this.onEndgetLedgerPdfDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetLedgerPdf);
            }
            if ((this.ongetLedgerPdfCompletedDelegate == null)) {
                this.ongetLedgerPdfCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetLedgerPdfCompleted);
            }
            // Element order here (file list, param list, bytesFin, bytesFinCri) must stay in step
            // with the indices 0 to 3 read in OnBegingetLedgerPdf.
            base.InvokeAsync(this.onBegingetLedgerPdfDelegate, new object[] {
                        _FileList,
                        _Param,
                        bytesFin,
                        bytesFinCri}, this.onEndgetLedgerPdfDelegate, this.ongetLedgerPdfCompletedDelegate, userState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getWindowRptdemattrans method.
        /// </summary>
        public Model.clsZipFile getWindowRptdemattrans(out string Emailfilepath, string tcExchangecode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnConfirmationStment, string p_OutputType0, string p_OutputType1, string p_OutputType2, bool lnEmail) {
            // Returns the zip file result and sets Emailfilepath through the out parameter, both
            // taken from the same channel call.
            return base.Channel.getWindowRptdemattrans(out Emailfilepath, tcExchangecode, tdStartdate, tdEnddate, tnConfirmationStment, p_OutputType0, p_OutputType1, p_OutputType2, lnEmail);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getWindowRptdemattrans method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public global::System.IAsyncResult BegingetWindowRptdemattrans(string tcExchangecode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnConfirmationStment, string p_OutputType0, string p_OutputType1, string p_OutputType2, bool lnEmail, global::System.AsyncCallback callback, object asyncState) {
            // Emailfilepath is absent from the Begin signature because it is an output. It only
            // comes back from EndgetWindowRptdemattrans together with the zip file.
            return base.Channel.BegingetWindowRptdemattrans(tcExchangecode, tdStartdate, tdEnddate, tnConfirmationStment, p_OutputType0, p_OutputType1, p_OutputType2, lnEmail, callback, asyncState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getWindowRptdemattrans method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndgetWindowRptdemattrans(out string Emailfilepath, global::System.IAsyncResult result) {
            // The single End call yields both outputs: the zip file as the return value and the
            // email path through the out parameter.
            return base.Channel.EndgetWindowRptdemattrans(out Emailfilepath, result);
        }

        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private global::System.IAsyncResult OnBegingetWindowRptdemattrans(object[] inValues, global::System.AsyncCallback callback, object asyncState) {
            // Eight positions are read. The DateTime at 1 and 2, the int at 3 and the bool at 7
            // are unboxed, so a null or differently typed entry there throws. The three
            // output-type strings at 4, 5 and 6 share a type, so swapping them would pass silently
            // into the wrong parameters.
            string tcExchangecode = ((string)(inValues[0]));
            System.DateTime tdStartdate = ((System.DateTime)(inValues[1]));
            System.DateTime tdEnddate = ((System.DateTime)(inValues[2]));
            int tnConfirmationStment = ((int)(inValues[3]));
            string p_OutputType0 = ((string)(inValues[4]));
            string p_OutputType1 = ((string)(inValues[5]));
            string p_OutputType2 = ((string)(inValues[6]));
            bool lnEmail = ((bool)(inValues[7]));
            // The unpacked values go to the public Begin method, which forwards them to the
            // channel, so the event-based path and the Begin/End path end in the same channel
            // call.
            return this.BegingetWindowRptdemattrans(tcExchangecode, tdStartdate, tdEnddate, tnConfirmationStment, p_OutputType0, p_OutputType1, p_OutputType2, lnEmail, callback, asyncState);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private object[] OnEndgetWindowRptdemattrans(global::System.IAsyncResult result) {
            // Emailfilepath must be declared before the End call because C# requires a local to be
            // passed as an out argument.
            string Emailfilepath;
            Model.clsZipFile retVal = this.EndgetWindowRptdemattrans(out Emailfilepath, result);
            // Result order is fixed: Emailfilepath at index 0, the zip file at index 1. This array
            // arrives as e.Results in OngetWindowRptdemattransCompleted, so any reader of those
            // results must use these positions.
            return new object[] {
                    Emailfilepath,
                    retVal};
        }
        
        /// <summary>
        /// Called when getWindowRptdemattransAsync has completed successfully or has been canceled, or if an exception has occurred.
        /// </summary>
        private void OngetWindowRptdemattransCompleted(object state) {
            // With no subscriber, both outputs and any error from this call are discarded.
            if ((this.getWindowRptdemattransCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // The results array from OnEndgetWindowRptdemattrans is passed whole into
                // getWindowRptdemattransCompletedEventArgs along with the error, cancellation flag
                // and user state.
                this.getWindowRptdemattransCompleted(this, new getWindowRptdemattransCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getWindowRptdemattrans method.
        /// </summary>
        public void getWindowRptdemattransAsync(string tcExchangecode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnConfirmationStment, string p_OutputType0, string p_OutputType1, string p_OutputType2, bool lnEmail) {
            // Overload that fills userState with null and otherwise forwards every argument in the
            // same order.
            this.getWindowRptdemattransAsync(tcExchangecode, tdStartdate, tdEnddate, tnConfirmationStment, p_OutputType0, p_OutputType1, p_OutputType2, lnEmail, null);
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getWindowRptdemattrans method.
        /// </summary>
        public void getWindowRptdemattransAsync(string tcExchangecode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnConfirmationStment, string p_OutputType0, string p_OutputType1, string p_OutputType2, bool lnEmail, object userState) {
            // Lazily creates the three getWindowRptdemattrans delegates once per client instance,
            // as the other *Async methods do.
            if ((this.onBegingetWindowRptdemattransDelegate == null)) {
                this.onBegingetWindowRptdemattransDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetWindowRptdemattrans);
            }
            if ((this.onEndgetWindowRptdemattransDelegate == null)) {
                this.onEndgetWindowRptdemattransDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetWindowRptdemattrans);
            }
            if ((this.ongetWindowRptdemattransCompletedDelegate == null)) {
                this.ongetWindowRptdemattransCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetWindowRptdemattransCompleted);
            }
            // The eight inputs are packed as exchange code, start date, end date, confirmation
            // statement int, the three output-type strings and the email flag.
            // OnBegingetWindowRptdemattrans reads them back at indices 0 to 7 in this same order.
            base.InvokeAsync(this.onBegingetWindowRptdemattransDelegate, new object[] {
                        tcExchangecode,
                        tdStartdate,
                        tdEnddate,
                        tnConfirmationStment,
                        p_OutputType0,
                        p_OutputType1,
                        p_OutputType2,
                        lnEmail}, this.onEndgetWindowRptdemattransDelegate, this.ongetWindowRptdemattransCompletedDelegate, userState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getClientPledgePDF method.
        /// </summary>
        public string getClientPledgePDF(string tcFilename, string selectedText, System.DateTime tdTransDate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear) {
            // Returns the string the service produces for a client pledge PDF. All eight inputs,
            // including the user name and password strings, are passed through to the channel as
            // given.
            return base.Channel.getClientPledgePDF(tcFilename, selectedText, tdTransDate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getClientPledgePDF method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public global::System.IAsyncResult BegingetClientPledgePDF(string tcFilename, string selectedText, System.DateTime tdTransDate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, global::System.AsyncCallback callback, object asyncState) {
            // The Begin form takes the same eight inputs plus the APM callback and state. The
            // string result is only available from EndgetClientPledgePDF.
            return base.Channel.BegingetClientPledgePDF(tcFilename, selectedText, tdTransDate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, callback, asyncState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getClientPledgePDF method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndgetClientPledgePDF(global::System.IAsyncResult result) {
            // Blocks until the call finishes if it has not already, then returns the string or
            // rethrows the call's failure.
            return base.Channel.EndgetClientPledgePDF(result);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private global::System.IAsyncResult OnBegingetClientPledgePDF(object[] inValues, global::System.AsyncCallback callback, object asyncState) {
            // Of the eight values only index 2 is a DateTime and is unboxed; the other seven are
            // strings. Mixing up the string positions, for example putting the user name at 4 and
            // the password at 3, would not throw and would send each value to the wrong parameter.
            string tcFilename = ((string)(inValues[0]));
            string selectedText = ((string)(inValues[1]));
            System.DateTime tdTransDate = ((System.DateTime)(inValues[2]));
            string p_UserName = ((string)(inValues[3]));
            string p_Password = ((string)(inValues[4]));
            string p_DataString = ((string)(inValues[5]));
            string p_FirmNumber = ((string)(inValues[6]));
            string p_FinancialYear = ((string)(inValues[7]));
            // Hands the unpacked values to the public Begin method, which in turn calls the
            // channel.
            return this.BegingetClientPledgePDF(tcFilename, selectedText, tdTransDate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, callback, asyncState);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private object[] OnEndgetClientPledgePDF(global::System.IAsyncResult result) {
            // The one output is the return string, so the results array has a single element at
            // index 0.
            string retVal = this.EndgetClientPledgePDF(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Called when getClientPledgePDFAsync has completed successfully or has been canceled, or if an exception has occurred.
        /// </summary>
        private void OngetClientPledgePDFCompleted(object state) {
            // Skips raising the event entirely when no handler is attached, so the returned string
            // is lost in that case.
            if ((this.getClientPledgePDFCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // getClientPledgePDFCompletedEventArgs receives the one-element results array
                // built in OnEndgetClientPledgePDF.
                this.getClientPledgePDFCompleted(this, new getClientPledgePDFCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getClientPledgePDF method.
        /// </summary>
        public void getClientPledgePDFAsync(string tcFilename, string selectedText, System.DateTime tdTransDate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear) {
            // Forwards with a null userState.
            this.getClientPledgePDFAsync(tcFilename, selectedText, tdTransDate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, null);
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getClientPledgePDF method.
        /// </summary>
        public void getClientPledgePDFAsync(string tcFilename, string selectedText, System.DateTime tdTransDate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, object userState) {
            // Lazily creates the three getClientPledgePDF delegates, once per client instance.
            if ((this.onBegingetClientPledgePDFDelegate == null)) {
                this.onBegingetClientPledgePDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetClientPledgePDF);
            }
            if ((this.onEndgetClientPledgePDFDelegate == null)) {
                this.onEndgetClientPledgePDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetClientPledgePDF);
            }
            if ((this.ongetClientPledgePDFCompletedDelegate == null)) {
                this.ongetClientPledgePDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetClientPledgePDFCompleted);
            }
            // Order must match indices 0 to 7 in OnBegingetClientPledgePDF: filename, selected
            // text, date, user name, password, data string, firm number, financial year.
            base.InvokeAsync(this.onBegingetClientPledgePDFDelegate, new object[] {
                        tcFilename,
                        selectedText,
                        tdTransDate,
                        p_UserName,
                        p_Password,
                        p_DataString,
                        p_FirmNumber,
                        p_FinancialYear}, this.onEndgetClientPledgePDFDelegate, this.ongetClientPledgePDFCompletedDelegate, userState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getDrCrDup method.
        /// </summary>
        public Model.clsZipFile getDrCrDup(out string Emailfilepath, string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, bool tlEmail) {
            // Synchronous form that returns a zip file and sets Emailfilepath from the same call.
            return base.Channel.getDrCrDup(out Emailfilepath, tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tlEmail);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getDrCrDup method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public global::System.IAsyncResult BegingetDrCrDup(string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, bool tlEmail, global::System.AsyncCallback callback, object asyncState) {
            // Takes five inputs. The out value is omitted here and delivered by EndgetDrCrDup.
            return base.Channel.BegingetDrCrDup(tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tlEmail, callback, asyncState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getDrCrDup method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndgetDrCrDup(out string Emailfilepath, global::System.IAsyncResult result) {
            // Returns the zip file and sets Emailfilepath once the call finishes, rethrowing its
            // failure if it failed.
            return base.Channel.EndgetDrCrDup(out Emailfilepath, result);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private global::System.IAsyncResult OnBegingetDrCrDup(object[] inValues, global::System.AsyncCallback callback, object asyncState) {
            // Reads five positions: filename 0, selection 1, from date 2, to date 3, email flag 4.
            // The two DateTimes and the bool are unboxed and throw on a null or mistyped entry.
            string tcFileName = ((string)(inValues[0]));
            string ccboDrCrSelection = ((string)(inValues[1]));
            System.DateTime dtpFromDate = ((System.DateTime)(inValues[2]));
            System.DateTime dtpToDate = ((System.DateTime)(inValues[3]));
            bool tlEmail = ((bool)(inValues[4]));
            return this.BegingetDrCrDup(tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tlEmail, callback, asyncState);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private object[] OnEndgetDrCrDup(global::System.IAsyncResult result) {
            // Declares the out target so that the End call can fill it.
            string Emailfilepath;
            Model.clsZipFile retVal = this.EndgetDrCrDup(out Emailfilepath, result);
            // Packs Emailfilepath at index 0 and the zip file at index 1, the same layout used by
            // getWindowRptdemattrans and getSebiMtf.
            return new object[] {
                    Emailfilepath,
                    retVal};
        }
        
        /// <summary>
        /// Called when getDrCrDupAsync has completed successfully or has been canceled, or if an exception has occurred.
        /// </summary>
        private void OngetDrCrDupCompleted(object state) {
            // With no subscriber to getDrCrDupCompleted, results and errors are dropped.
            if ((this.getDrCrDupCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // Passes the two-element results array on to getDrCrDupCompletedEventArgs.
                this.getDrCrDupCompleted(this, new getDrCrDupCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getDrCrDup method.
        /// </summary>
        public void getDrCrDupAsync(string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, bool tlEmail) {
            // Null userState overload.
            this.getDrCrDupAsync(tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tlEmail, null);
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getDrCrDup method.
        /// </summary>
        public void getDrCrDupAsync(string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, bool tlEmail, object userState) {
            // Lazily creates the three getDrCrDup delegates, once per client instance.
            if ((this.onBegingetDrCrDupDelegate == null)) {
                this.onBegingetDrCrDupDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetDrCrDup);
            }
            if ((this.onEndgetDrCrDupDelegate == null)) {
                this.onEndgetDrCrDupDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetDrCrDup);
            }
            if ((this.ongetDrCrDupCompletedDelegate == null)) {
                this.ongetDrCrDupCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetDrCrDupCompleted);
            }
            // Packs the five inputs in the order OnBegingetDrCrDup expects: indices 0 to 4.
            base.InvokeAsync(this.onBegingetDrCrDupDelegate, new object[] {
                        tcFileName,
                        ccboDrCrSelection,
                        dtpFromDate,
                        dtpToDate,
                        tlEmail}, this.onEndgetDrCrDupDelegate, this.ongetDrCrDupCompletedDelegate, userState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getClientATGS method.
        /// </summary>
        public Model.clsZipFile getClientATGS(out string Emailfilepath, string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, string tcBasis, bool tlEmail) {
            // Same shape as getDrCrDup with an extra tcBasis string between the dates and the
            // email flag.
            return base.Channel.getClientATGS(out Emailfilepath, tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tcBasis, tlEmail);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getClientATGS method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public global::System.IAsyncResult BegingetClientATGS(string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, string tcBasis, bool tlEmail, global::System.AsyncCallback callback, object asyncState) {
            // Begin form of getClientATGS. The zip file and email path both come back from
            // EndgetClientATGS.
            return base.Channel.BegingetClientATGS(tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tcBasis, tlEmail, callback, asyncState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getClientATGS method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndgetClientATGS(out string Emailfilepath, global::System.IAsyncResult result) {
            // Returns both outputs once the call finishes.
            return base.Channel.EndgetClientATGS(out Emailfilepath, result);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private global::System.IAsyncResult OnBegingetClientATGS(object[] inValues, global::System.AsyncCallback callback, object asyncState) {
            // Six positions are read. Compared with OnBegingetDrCrDup, tcBasis is inserted at
            // index 4, so the email flag moves from index 4 to index 5. Reusing the getDrCrDup
            // layout here would try to unbox the tcBasis string as a bool and throw.
            string tcFileName = ((string)(inValues[0]));
            string ccboDrCrSelection = ((string)(inValues[1]));
            System.DateTime dtpFromDate = ((System.DateTime)(inValues[2]));
            System.DateTime dtpToDate = ((System.DateTime)(inValues[3]));
            string tcBasis = ((string)(inValues[4]));
            bool tlEmail = ((bool)(inValues[5]));
            // Forwards the unpacked values to the public Begin method.
            return this.BegingetClientATGS(tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tcBasis, tlEmail, callback, asyncState);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private object[] OnEndgetClientATGS(global::System.IAsyncResult result) {
            // Local out target for the End call.
            string Emailfilepath;
            Model.clsZipFile retVal = this.EndgetClientATGS(out Emailfilepath, result);
            // Emailfilepath goes at index 0 and the zip file at index 1. This is the layout handed
            // to getClientATGSCompletedEventArgs.
            return new object[] {
                    Emailfilepath,
                    retVal};
        }
        
        /// <summary>
        /// Called when getClientATGSAsync has completed successfully or has been canceled, or if an exception has occurred.
        /// </summary>
        private void OngetClientATGSCompleted(object state) {
            // Raises nothing, and so loses the outcome, when no handler is attached.
            if ((this.getClientATGSCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // Copies the results array, error, cancellation flag and user state into
                // getClientATGSCompletedEventArgs.
                this.getClientATGSCompleted(this, new getClientATGSCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getClientATGS method.
        /// </summary>
        public void getClientATGSAsync(string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, string tcBasis, bool tlEmail) {
            // Null userState overload.
            this.getClientATGSAsync(tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tcBasis, tlEmail, null);
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getClientATGS method.
        /// </summary>
        public void getClientATGSAsync(string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, string tcBasis, bool tlEmail, object userState) {
            // Lazily creates the three getClientATGS delegates, once per client instance.
            if ((this.onBegingetClientATGSDelegate == null)) {
                this.onBegingetClientATGSDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetClientATGS);
            }
            if ((this.onEndgetClientATGSDelegate == null)) {
                this.onEndgetClientATGSDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetClientATGS);
            }
            if ((this.ongetClientATGSCompletedDelegate == null)) {
                this.ongetClientATGSCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetClientATGSCompleted);
            }
            // Order must match indices 0 to 5 in OnBegingetClientATGS, with tcBasis at 4 and
            // tlEmail at 5.
            base.InvokeAsync(this.onBegingetClientATGSDelegate, new object[] {
                        tcFileName,
                        ccboDrCrSelection,
                        dtpFromDate,
                        dtpToDate,
                        tcBasis,
                        tlEmail}, this.onEndgetClientATGSDelegate, this.ongetClientATGSCompletedDelegate, userState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getSebiMtf method.
        /// </summary>
        public Model.clsZipFile getSebiMtf(out string Emailfilepath, string tcFileName, System.DateTime dtpFromDate, System.DateTime dtpToDate, System.DateTime dtMkt, string tcProduct, bool tlEmail, string OptionType) {
            // Returns a zip file and sets Emailfilepath. The inputs include three dates and end
            // with OptionType after the email flag.
            return base.Channel.getSebiMtf(out Emailfilepath, tcFileName, dtpFromDate, dtpToDate, dtMkt, tcProduct, tlEmail, OptionType);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getSebiMtf method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public global::System.IAsyncResult BegingetSebiMtf(string tcFileName, System.DateTime dtpFromDate, System.DateTime dtpToDate, System.DateTime dtMkt, string tcProduct, bool tlEmail, string OptionType, global::System.AsyncCallback callback, object asyncState) {
            // Begin form with the seven inputs. The outputs come from EndgetSebiMtf.
            return base.Channel.BegingetSebiMtf(tcFileName, dtpFromDate, dtpToDate, dtMkt, tcProduct, tlEmail, OptionType, callback, asyncState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the getSebiMtf method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndgetSebiMtf(out string Emailfilepath, global::System.IAsyncResult result) {
            // Returns both outputs once the call finishes, or rethrows its failure.
            return base.Channel.EndgetSebiMtf(out Emailfilepath, result);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private global::System.IAsyncResult OnBegingetSebiMtf(object[] inValues, global::System.AsyncCallback callback, object asyncState) {
            // The three DateTimes sit at indices 1, 2 and 3, so from date, to date and market date
            // can be swapped without any cast failing. tlEmail is at 5, and OptionType follows at
            // 6, after the bool rather than before it.
            string tcFileName = ((string)(inValues[0]));
            System.DateTime dtpFromDate = ((System.DateTime)(inValues[1]));
            System.DateTime dtpToDate = ((System.DateTime)(inValues[2]));
            System.DateTime dtMkt = ((System.DateTime)(inValues[3]));
            string tcProduct = ((string)(inValues[4]));
            bool tlEmail = ((bool)(inValues[5]));
            string OptionType = ((string)(inValues[6]));
            // Forwards to the public Begin method.
            return this.BegingetSebiMtf(tcFileName, dtpFromDate, dtpToDate, dtMkt, tcProduct, tlEmail, OptionType, callback, asyncState);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private object[] OnEndgetSebiMtf(global::System.IAsyncResult result) {
            // Local out target for the End call.
            string Emailfilepath;
            Model.clsZipFile retVal = this.EndgetSebiMtf(out Emailfilepath, result);
            // Same two-element layout as the other zip-returning operations: email path at 0, zip
            // file at 1.
            return new object[] {
                    Emailfilepath,
                    retVal};
        }
        
        /// <summary>
        /// Called when getSebiMtfAsync has completed successfully or has been canceled, or if an exception has occurred.
        /// </summary>
        private void OngetSebiMtfCompleted(object state) {
            // With no subscriber, the outcome is discarded.
            if ((this.getSebiMtfCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // Passes the results array into getSebiMtfCompletedEventArgs.
                this.getSebiMtfCompleted(this, new getSebiMtfCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getSebiMtf method.
        /// </summary>
        public void getSebiMtfAsync(string tcFileName, System.DateTime dtpFromDate, System.DateTime dtpToDate, System.DateTime dtMkt, string tcProduct, bool tlEmail, string OptionType) {
            // Null userState overload.
            this.getSebiMtfAsync(tcFileName, dtpFromDate, dtpToDate, dtMkt, tcProduct, tlEmail, OptionType, null);
        }
        
        /// <summary>
        /// Begins an asynchronous call to the getSebiMtf method.
        /// </summary>
        public void getSebiMtfAsync(string tcFileName, System.DateTime dtpFromDate, System.DateTime dtpToDate, System.DateTime dtMkt, string tcProduct, bool tlEmail, string OptionType, object userState) {
            // Lazily creates the three getSebiMtf delegates, once per client instance.
            if ((this.onBegingetSebiMtfDelegate == null)) {
                this.onBegingetSebiMtfDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetSebiMtf);
            }
            if ((this.onEndgetSebiMtfDelegate == null)) {
                this.onEndgetSebiMtfDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetSebiMtf);
            }
            if ((this.ongetSebiMtfCompletedDelegate == null)) {
                this.ongetSebiMtfCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetSebiMtfCompleted);
            }
            // Order must match OnBegingetSebiMtf: filename, from date, to date, market date,
            // product, email flag, option type, at indices 0 to 6.
            base.InvokeAsync(this.onBegingetSebiMtfDelegate, new object[] {
                        tcFileName,
                        dtpFromDate,
                        dtpToDate,
                        dtMkt,
                        tcProduct,
                        tlEmail,
                        OptionType}, this.onEndgetSebiMtfDelegate, this.ongetSebiMtfCompletedDelegate, userState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the CheckDuplexService method.
        /// </summary>
        public void CheckDuplexService(string vParam) {
            // Sends one string to the service through the channel and returns nothing to the
            // caller.
            base.Channel.CheckDuplexService(vParam);
        }
        
        /// <summary>
        /// An alias for the default implementation of the CheckDuplexService method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public global::System.IAsyncResult BeginCheckDuplexService(string vParam, global::System.AsyncCallback callback, object asyncState) {
            // Begin form taking only vParam plus the APM callback and state.
            return base.Channel.BeginCheckDuplexService(vParam, callback, asyncState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the CheckDuplexService method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndCheckDuplexService(global::System.IAsyncResult result) {
            // Completes the call and surfaces any failure. There is no result to return.
            base.Channel.EndCheckDuplexService(result);
        }

        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private global::System.IAsyncResult OnBeginCheckDuplexService(object[] inValues, global::System.AsyncCallback callback, object asyncState) {
            // A single string is read from index 0, so only a non-string entry there would fail
            // the cast.
            string vParam = ((string)(inValues[0]));
            return this.BeginCheckDuplexService(vParam, callback, asyncState);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private object[] OnEndCheckDuplexService(global::System.IAsyncResult result) {
            // No outputs exist, so null is returned and the completed event carries no results.
            this.EndCheckDuplexService(result);
            return null;
        }
        
        /// <summary>
        /// Called when CheckDuplexServiceAsync has completed successfully or has been canceled, or if an exception has occurred.
        /// </summary>
        private void OnCheckDuplexServiceCompleted(object state) {
            // If CheckDuplexServiceCompleted has no handler, any error from the call goes
            // unreported.
            if ((this.CheckDuplexServiceCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // Uses plain AsyncCompletedEventArgs, as getLedgerPdf does, since there is no
                // result to carry.
                this.CheckDuplexServiceCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Begins an asynchronous call to the CheckDuplexService method.
        /// </summary>
        public void CheckDuplexServiceAsync(string vParam) {
            // Null userState overload.
            this.CheckDuplexServiceAsync(vParam, null);
        }
        
        /// <summary>
        /// Begins an asynchronous call to the CheckDuplexService method.
        /// </summary>
        public void CheckDuplexServiceAsync(string vParam, object userState) {
            // Lazily creates the three CheckDuplexService delegates, once per client instance.
            if ((this.onBeginCheckDuplexServiceDelegate == null)) {
                this.onBeginCheckDuplexServiceDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBeginCheckDuplexService);
            }
            if ((this.onEndCheckDuplexServiceDelegate == null)) {
                this.onEndCheckDuplexServiceDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndCheckDuplexService);
            }
            if ((this.onCheckDuplexServiceCompletedDelegate == null)) {
                this.onCheckDuplexServiceCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCheckDuplexServiceCompleted);
            }
            // A one-element array holding vParam at index 0, the position
            // OnBeginCheckDuplexService reads.
            base.InvokeAsync(this.onBeginCheckDuplexServiceDelegate, new object[] {
                        vParam}, this.onEndCheckDuplexServiceDelegate, this.onCheckDuplexServiceCompletedDelegate, userState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the PoaBenimpo method.
        /// </summary>
        public void PoaBenimpo(System.DateTime tdValuedate, string tcDepository, string tcFilename, string tcPoacode, string strOptionName, string strPOAFileType, int inignoreholidays, int innsdledpm, string lccmainfilename, int lnPersonalFee, string cMarginFileName, string tcMailMarginFileName, int inintraday, int nIgnoreinactive, int inindp37file, int nIgnorenonpoa, int inIncludesaturday, int SpeedECSV, int SHCILNSDLPledge) {
            // Forwards all nineteen inputs straight to the channel. Most of them are ints or
            // strings, so the compiler only catches ordering mistakes between arguments of
            // different types.
            base.Channel.PoaBenimpo(tdValuedate, tcDepository, tcFilename, tcPoacode, strOptionName, strPOAFileType, inignoreholidays, innsdledpm, lccmainfilename, lnPersonalFee, cMarginFileName, tcMailMarginFileName, inintraday, nIgnoreinactive, inindp37file, nIgnorenonpoa, inIncludesaturday, SpeedECSV, SHCILNSDLPledge);
        }
        
        /// <summary>
        /// An alias for the default implementation of the PoaBenimpo method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public global::System.IAsyncResult BeginPoaBenimpo(System.DateTime tdValuedate, string tcDepository, string tcFilename, string tcPoacode, string strOptionName, string strPOAFileType, int inignoreholidays, int innsdledpm, string lccmainfilename, int lnPersonalFee, string cMarginFileName, string tcMailMarginFileName, int inintraday, int nIgnoreinactive, int inindp37file, int nIgnorenonpoa, int inIncludesaturday, int SpeedECSV, int SHCILNSDLPledge, global::System.AsyncCallback callback, object asyncState) {
            // Begin form carrying the same nineteen inputs followed by the APM callback and state.
            return base.Channel.BeginPoaBenimpo(tdValuedate, tcDepository, tcFilename, tcPoacode, strOptionName, strPOAFileType, inignoreholidays, innsdledpm, lccmainfilename, lnPersonalFee, cMarginFileName, tcMailMarginFileName, inintraday, nIgnoreinactive, inindp37file, nIgnorenonpoa, inIncludesaturday, SpeedECSV, SHCILNSDLPledge, callback, asyncState);
        }
        
        /// <summary>
        /// An alias for the default implementation of the PoaBenimpo method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndPoaBenimpo(global::System.IAsyncResult result) {
            // Finishes the call and surfaces any failure. There is no return value.
            base.Channel.EndPoaBenimpo(result);
        }

        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private global::System.IAsyncResult OnBeginPoaBenimpo(object[] inValues, global::System.AsyncCallback callback, object asyncState) {
            // Reads nineteen positions. Index 0 is the only DateTime. Strings sit at 1 to 5, 8, 10
            // and 11. Ints sit at 6, 7, 9 and 12 to 18, and each int is unboxed, so a null or a
            // non-int entry there throws. Adjacent ints, such as indices 12 to 18, can be swapped
            // without any error.
            System.DateTime tdValuedate = ((System.DateTime)(inValues[0]));
            string tcDepository = ((string)(inValues[1]));
            string tcFilename = ((string)(inValues[2]));
            string tcPoacode = ((string)(inValues[3]));
            string strOptionName = ((string)(inValues[4]));
            string strPOAFileType = ((string)(inValues[5]));
            int inignoreholidays = ((int)(inValues[6]));
            int innsdledpm = ((int)(inValues[7]));
            string lccmainfilename = ((string)(inValues[8]));
            int lnPersonalFee = ((int)(inValues[9]));
            string cMarginFileName = ((string)(inValues[10]));
            string tcMailMarginFileName = ((string)(inValues[11]));
            int inintraday = ((int)(inValues[12]));
            int nIgnoreinactive = ((int)(inValues[13]));
            int inindp37file = ((int)(inValues[14]));
            int nIgnorenonpoa = ((int)(inValues[15]));
            int inIncludesaturday = ((int)(inValues[16]));
            int SpeedECSV = ((int)(inValues[17]));
            int SHCILNSDLPledge = ((int)(inValues[18]));
            // Hands all nineteen values, in declaration order, to the public Begin method.
            return this.BeginPoaBenimpo(tdValuedate, tcDepository, tcFilename, tcPoacode, strOptionName, strPOAFileType, inignoreholidays, innsdledpm, lccmainfilename, lnPersonalFee, cMarginFileName, tcMailMarginFileName, inintraday, nIgnoreinactive, inindp37file, nIgnorenonpoa, inIncludesaturday, SpeedECSV, SHCILNSDLPledge, callback, asyncState);
        }
        
        /// <summary>
        /// Asynchronous operation helper method.
        /// </summary>
        private object[] OnEndPoaBenimpo(global::System.IAsyncResult result) {
            // There are no outputs, so null is returned.
            this.EndPoaBenimpo(result);
            return null;
        }
        
        /// <summary>
        /// Called when PoaBenimpoAsync has completed successfully or has been canceled, or if an exception has occurred.
        /// </summary>
        private void OnPoaBenimpoCompleted(object state) {
            // Without a handler on PoaBenimpoCompleted the completion, including any error, is
            // dropped.
            if ((this.PoaBenimpoCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // Builds AsyncCompletedEventArgs from the error, cancellation flag and user state
                // only, since no results exist for this operation.
                this.PoaBenimpoCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
    }
}
