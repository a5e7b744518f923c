/*
 * Exposes operations of a remote report service through a duplex WCF client, so callers can run
 * each one synchronously, as a Begin/End pair, or as an XxxAsync call that raises an XxxCompleted
 * event. Each event-based call follows the same chain. The XxxAsync method packs its arguments
 * into an object array and passes it to ClientBase.InvokeAsync together with three delegates.
 * InvokeAsync calls OnBeginXxx, which unpacks the array by position and calls BeginXxx on the
 * channel; when the reply arrives, OnEndXxx calls EndXxx and wraps the result in an array.
 * OnXxxCompleted then raises the typed event with that array, any error, the cancel flag and the
 * caller's user state; the delegate fields are created on first use and reused by later calls on
 * the same client instance.
 */
namespace FenraTo.ReportProgressDuplexProxy {
    
    
    public partial class ReportProgressServiceClient : System.ServiceModel.DuplexClientBase<IReportProgressService>, IReportProgressService {

        /// <summary>
        /// Starts the dashboard report call without blocking and reports back through the
        /// completion callback. The userState object is not sent to the service; it returns
        /// unchanged in the completed event arguments, so a caller can tell apart overlapping calls
        /// on one client.
        /// </summary>
        public void DashboardReportsAsync(string OptionSelection, System.Collections.Generic.List<string> _FinanceParam, string FileExt, Model.getClientlisttable _getClientListTables, Model.NotionalPrfLossFilterCriteria objTodayTrd, object userState) {
            // Each of the three delegates is built only the first time this operation runs on this
            // client instance and is kept in its field; later calls reuse the same delegate
            // instead of allocating a new one.
            if ((this.onBeginDashboardReportsDelegate == null)) {
                this.onBeginDashboardReportsDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBeginDashboardReports);
            }
            if ((this.onEndDashboardReportsDelegate == null)) {
                this.onEndDashboardReportsDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndDashboardReports);
            }
            if ((this.onDashboardReportsCompletedDelegate == null)) {
                this.onDashboardReportsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnDashboardReportsCompleted);
            }
            // The five arguments must stay in this order, because OnBeginDashboardReports reads
            // them back by index. InvokeAsync returns at once; the outcome, including any
            // exception, arrives later through onDashboardReportsCompletedDelegate rather than as
            // a return value or throw here.
            this.InvokeAsync(this.onBeginDashboardReportsDelegate, new object[] {
                        OptionSelection,
                        _FinanceParam,
                        FileExt,
                        _getClientListTables,
                        objTodayTrd}, this.onEndDashboardReportsDelegate, this.onDashboardReportsCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Synchronous form: blocks the calling thread until the service replies and returns the
        /// list of strings sent back. Faults and communication errors surface here as exceptions,
        /// not through the Completed event.
        /// </summary>
        public System.Collections.Generic.List<string> GenerateClientBillPDF(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, Model.NotionalPrfLossFilterCriteria objBillFilterCriteria, string tcXMLFileName, System.Collections.Generic.List<Model.GetClientBill> GenerateClientBillPDF1, string DownloadLoc, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear) {
            // Every argument is passed to the channel unchanged and in declared order; nothing is
            // validated or defaulted on the client side.
            return base.Channel.GenerateClientBillPDF(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, BillFilterString, SortingBy, EntireClients, objBillFilterCriteria, tcXMLFileName, GenerateClientBillPDF1, DownloadLoc, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear);
        }
        
        /// <summary>
        /// Begin half of the Begin/End pattern. It starts the call and returns an IAsyncResult at
        /// once; when callback fires, EndGenerateClientBillPDF must be called with that
        /// IAsyncResult to obtain the list or the error. The EditorBrowsable Advanced setting hides
        /// it from IntelliSense by default.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGenerateClientBillPDF(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, Model.NotionalPrfLossFilterCriteria objBillFilterCriteria, string tcXMLFileName, System.Collections.Generic.List<Model.GetClientBill> GenerateClientBillPDF, string DownloadLoc, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGenerateClientBillPDF(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, BillFilterString, SortingBy, EntireClients, objBillFilterCriteria, tcXMLFileName, GenerateClientBillPDF, DownloadLoc, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, callback, asyncState);
        }
        
        /// <summary>
        /// Must receive the IAsyncResult returned by the matching Begin call. If the call has not
        /// finished yet it blocks, and it rethrows any fault or communication error raised during
        /// the call.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<string> EndGenerateClientBillPDF(System.IAsyncResult result) {
            return base.Channel.EndGenerateClientBillPDF(result);
        }
        
        /// <summary>
        /// InvokeAsync calls this with the array built in the userState overload of
        /// GenerateClientBillPDFAsync. It unboxes 30 values by fixed position, index 0 through 29,
        /// and forwards them with the callback and state that InvokeAsync supplies. For example,
        /// EntireClients sits at index 20. If the packing order changed so that a string landed
        /// there, the cast to int would throw InvalidCastException, and a null there would throw
        /// NullReferenceException.
        /// </summary>
        private System.IAsyncResult OnBeginGenerateClientBillPDF(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int tnEntireexchange = ((int)(inValues[0]));
            string tcExchangecode = ((string)(inValues[1]));
            int tnEntirebooktype = ((int)(inValues[2]));
            string tcBooktypecode = ((string)(inValues[3]));
            int tnStartsettlement = ((int)(inValues[4]));
            int tnEndSettlement = ((int)(inValues[5]));
            int tnIgnorefirmnumber = ((int)(inValues[6]));
            int tnAngleselection = ((int)(inValues[7]));
            int tnDatasessionid = ((int)(inValues[8]));
            string tcClientcode = ((string)(inValues[9]));
            string tcClientFilter = ((string)(inValues[10]));
            string tcStartclientname = ((string)(inValues[11]));
            string tcEndclientname = ((string)(inValues[12]));
            // Index 13 is the only bool in the list; like the int slots, it cannot hold null
            // without the unboxing cast throwing.
            bool tlStockexchange = ((bool)(inValues[13]));
            string tcDbillCashsettlementfilter = ((string)(inValues[14]));
            string tcDbillFosettlementfilter = ((string)(inValues[15]));
            string tcCbillCashsettlementfilter = ((string)(inValues[16]));
            string tcCbillFosettlementfilter = ((string)(inValues[17]));
            string BillFilterString = ((string)(inValues[18]));
            string SortingBy = ((string)(inValues[19]));
            int EntireClients = ((int)(inValues[20]));
            Model.NotionalPrfLossFilterCriteria objBillFilterCriteria = ((Model.NotionalPrfLossFilterCriteria)(inValues[21]));
            string tcXMLFileName = ((string)(inValues[22]));
            // This local is a list of Model.GetClientBill items that happens to share the
            // operation's name. It is forwarded as the list argument in the call below.
            System.Collections.Generic.List<Model.GetClientBill> GenerateClientBillPDF = ((System.Collections.Generic.List<Model.GetClientBill>)(inValues[23]));
            string DownloadLoc = ((string)(inValues[24]));
            string p_UserName = ((string)(inValues[25]));
            string p_Password = ((string)(inValues[26]));
            string p_DataString = ((string)(inValues[27]));
            string p_FirmNumber = ((string)(inValues[28]));
            string p_FinancialYear = ((string)(inValues[29]));
            // The returned IAsyncResult lets InvokeAsync track the pending call and later hand it
            // to OnEndGenerateClientBillPDF.
            return this.BeginGenerateClientBillPDF(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, BillFilterString, SortingBy, EntireClients, objBillFilterCriteria, tcXMLFileName, GenerateClientBillPDF, DownloadLoc, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, callback, asyncState);
        }
        
        /// <summary>
        /// InvokeAsync calls this once the channel call completes. It wraps the single return value
        /// in a one-element array, which becomes e.Results in the completion callback. If
        /// EndGenerateClientBillPDF throws, InvokeAsync catches the exception and reports it as
        /// e.Error instead.
        /// </summary>
        private object[] OnEndGenerateClientBillPDF(System.IAsyncResult result) {
            System.Collections.Generic.List<string> retVal = this.EndGenerateClientBillPDF(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// InvokeAsync posts this through the SynchronizationContext captured when the call
        /// started, so in a UI application the event is raised on the thread that began it. If
        /// nobody subscribes to GenerateClientBillPDFCompleted, the result and any error are
        /// silently dropped.
        /// </summary>
        private void OnGenerateClientBillPDFCompleted(object state) {
            if ((this.GenerateClientBillPDFCompleted != null)) {
                // The state passed by InvokeAsync is its InvokeAsyncCompletedEventArgs; the cast
                // recovers the results, error, cancel flag and user state from it.
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // Rewraps the untyped values in the operation's own event arguments, so
                // subscribers receive this operation's result instead of a raw object array.
                this.GenerateClientBillPDFCompleted(this, new GenerateClientBillPDFCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload without userState: it passes null, so UserState in the completed event is null
        /// and concurrent calls cannot be told apart by state.
        /// </summary>
        public void GenerateClientBillPDFAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, Model.NotionalPrfLossFilterCriteria objBillFilterCriteria, string tcXMLFileName, System.Collections.Generic.List<Model.GetClientBill> GenerateClientBillPDF, string DownloadLoc, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear) {
            this.GenerateClientBillPDFAsync(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcClientcode, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, tcDbillCashsettlementfilter, tcDbillFosettlementfilter, tcCbillCashsettlementfilter, tcCbillFosettlementfilter, BillFilterString, SortingBy, EntireClients, objBillFilterCriteria, tcXMLFileName, GenerateClientBillPDF, DownloadLoc, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, null);
        }
        
        public void GenerateClientBillPDFAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, Model.NotionalPrfLossFilterCriteria objBillFilterCriteria, string tcXMLFileName, System.Collections.Generic.List<Model.GetClientBill> GenerateClientBillPDF, string DownloadLoc, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, object userState) {
            // The three delegates point at this operation's private OnBegin, OnEnd and OnCompleted
            // methods. Creating each only when its field is null keeps one instance per client for
            // all calls.
            if ((this.onBeginGenerateClientBillPDFDelegate == null)) {
                this.onBeginGenerateClientBillPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBeginGenerateClientBillPDF);
            }
            if ((this.onEndGenerateClientBillPDFDelegate == null)) {
                this.onEndGenerateClientBillPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndGenerateClientBillPDF);
            }
            if ((this.onGenerateClientBillPDFCompletedDelegate == null)) {
                this.onGenerateClientBillPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGenerateClientBillPDFCompleted);
            }
            // Packs all 30 arguments in parameter order; value types such as tnEntireexchange and
            // tlStockexchange are boxed. OnBeginGenerateClientBillPDF reads them back by index, so
            // adding, removing or moving a parameter requires changing both places together.
            this.InvokeAsync(this.onBeginGenerateClientBillPDFDelegate, new object[] {
                        tnEntireexchange,
                        tcExchangecode,
                        tnEntirebooktype,
                        tcBooktypecode,
                        tnStartsettlement,
                        tnEndSettlement,
                        tnIgnorefirmnumber,
                        tnAngleselection,
                        tnDatasessionid,
                        tcClientcode,
                        tcClientFilter,
                        tcStartclientname,
                        tcEndclientname,
                        tlStockexchange,
                        tcDbillCashsettlementfilter,
                        tcDbillFosettlementfilter,
                        tcCbillCashsettlementfilter,
                        tcCbillFosettlementfilter,
                        BillFilterString,
                        SortingBy,
                        EntireClients,
                        objBillFilterCriteria,
                        tcXMLFileName,
                        GenerateClientBillPDF,
                        DownloadLoc,
                        p_UserName,
                        p_Password,
                        p_DataString,
                        p_FirmNumber,
                        p_FinancialYear}, this.onEndGenerateClientBillPDFDelegate, this.onGenerateClientBillPDFCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Synchronous call with nine arguments that returns the service's string reply. It blocks
        /// until the reply arrives, and errors are thrown to the caller.
        /// </summary>
        public string getDocument(string FileName, string SelectedText, string tcSpecialMsg, int tnJobBrok, int tnDelBrok, int tnDerBrok, int tnDpPerticuler, string tcUserState, string tcMailBody) {
            return base.Channel.getDocument(FileName, SelectedText, tcSpecialMsg, tnJobBrok, tnDelBrok, tnDerBrok, tnDpPerticuler, tcUserState, tcMailBody);
        }
        
        /// <summary>
        /// Begin half for getDocument; the matching EndgetDocument must be called with the returned
        /// IAsyncResult.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetDocument(string FileName, string SelectedText, string tcSpecialMsg, int tnJobBrok, int tnDelBrok, int tnDerBrok, int tnDpPerticuler, string tcUserState, string tcMailBody, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetDocument(FileName, SelectedText, tcSpecialMsg, tnJobBrok, tnDelBrok, tnDerBrok, tnDpPerticuler, tcUserState, tcMailBody, callback, asyncState);
        }
        
        /// <summary>
        /// Blocks until the pending call finishes, then returns the string or rethrows the error
        /// from the call.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndgetDocument(System.IAsyncResult result) {
            return base.Channel.EndgetDocument(result);
        }
        
        /// <summary>
        /// Reads the nine values packed by getDocumentAsync. Indices 3 to 6 are unboxed to int, so
        /// a null or non-int in any of those slots makes the cast throw before the call starts.
        /// </summary>
        private System.IAsyncResult OnBegingetDocument(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string FileName = ((string)(inValues[0]));
            string SelectedText = ((string)(inValues[1]));
            string tcSpecialMsg = ((string)(inValues[2]));
            int tnJobBrok = ((int)(inValues[3]));
            int tnDelBrok = ((int)(inValues[4]));
            int tnDerBrok = ((int)(inValues[5]));
            int tnDpPerticuler = ((int)(inValues[6]));
            string tcUserState = ((string)(inValues[7]));
            string tcMailBody = ((string)(inValues[8]));
            return this.BegingetDocument(FileName, SelectedText, tcSpecialMsg, tnJobBrok, tnDelBrok, tnDerBrok, tnDpPerticuler, tcUserState, tcMailBody, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the string reply in a one-element array that InvokeAsync hands to
        /// OngetDocumentCompleted as e.Results.
        /// </summary>
        private object[] OnEndgetDocument(System.IAsyncResult result) {
            string retVal = this.EndgetDocument(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises getDocumentCompleted on the captured synchronization context; with no subscriber
        /// the reply is discarded.
        /// </summary>
        private void OngetDocumentCompleted(object state) {
            if ((this.getDocumentCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getDocumentCompleted(this, new getDocumentCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Passes null as userState to the overload below.
        /// </summary>
        public void getDocumentAsync(string FileName, string SelectedText, string tcSpecialMsg, int tnJobBrok, int tnDelBrok, int tnDerBrok, int tnDpPerticuler, string tcUserState, string tcMailBody) {
            this.getDocumentAsync(FileName, SelectedText, tcSpecialMsg, tnJobBrok, tnDelBrok, tnDerBrok, tnDpPerticuler, tcUserState, tcMailBody, null);
        }
        
        /// <summary>
        /// Builds the three getDocument delegates on first use, then starts the call and returns
        /// without waiting.
        /// </summary>
        public void getDocumentAsync(string FileName, string SelectedText, string tcSpecialMsg, int tnJobBrok, int tnDelBrok, int tnDerBrok, int tnDpPerticuler, string tcUserState, string tcMailBody, object userState) {
            if ((this.onBegingetDocumentDelegate == null)) {
                this.onBegingetDocumentDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetDocument);
            }
            if ((this.onEndgetDocumentDelegate == null)) {
                this.onEndgetDocumentDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetDocument);
            }
            if ((this.ongetDocumentCompletedDelegate == null)) {
                this.ongetDocumentCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetDocumentCompleted);
            }
            // The order FileName, SelectedText, tcSpecialMsg, four ints, tcUserState, tcMailBody
            // must match the indices in OnBegingetDocument. tcUserState is an ordinary argument
            // sent to the service; it is not the userState returned in the event.
            this.InvokeAsync(this.onBegingetDocumentDelegate, new object[] {
                        FileName,
                        SelectedText,
                        tcSpecialMsg,
                        tnJobBrok,
                        tnDelBrok,
                        tnDerBrok,
                        tnDpPerticuler,
                        tcUserState,
                        tcMailBody}, this.onEndgetDocumentDelegate, this.ongetDocumentCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Synchronous call taking three strings and returning the service's string reply.
        /// </summary>
        public string getSuperSaverLetter(string FileName, string SelectedText, string tcMailBody) {
            return base.Channel.getSuperSaverLetter(FileName, SelectedText, tcMailBody);
        }
        
        /// <summary>
        /// Begin half; pair it with EndgetSuperSaverLetter using the returned IAsyncResult.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetSuperSaverLetter(string FileName, string SelectedText, string tcMailBody, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetSuperSaverLetter(FileName, SelectedText, tcMailBody, callback, asyncState);
        }
        
        /// <summary>
        /// Blocks until completion and returns the string, or rethrows the error.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndgetSuperSaverLetter(System.IAsyncResult result) {
            return base.Channel.EndgetSuperSaverLetter(result);
        }
        
        /// <summary>
        /// Unpacks three strings by index. Because string casts accept null, a null argument passes
        /// through to the service unchanged.
        /// </summary>
        private System.IAsyncResult OnBegingetSuperSaverLetter(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string FileName = ((string)(inValues[0]));
            string SelectedText = ((string)(inValues[1]));
            string tcMailBody = ((string)(inValues[2]));
            return this.BegingetSuperSaverLetter(FileName, SelectedText, tcMailBody, callback, asyncState);
        }
        
        /// <summary>
        /// One-element result array for the completion callback.
        /// </summary>
        private object[] OnEndgetSuperSaverLetter(System.IAsyncResult result) {
            string retVal = this.EndgetSuperSaverLetter(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises getSuperSaverLetterCompleted when a subscriber exists; otherwise the outcome is
        /// lost.
        /// </summary>
        private void OngetSuperSaverLetterCompleted(object state) {
            if ((this.getSuperSaverLetterCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getSuperSaverLetterCompleted(this, new getSuperSaverLetterCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Passes null userState to the overload below.
        /// </summary>
        public void getSuperSaverLetterAsync(string FileName, string SelectedText, string tcMailBody) {
            this.getSuperSaverLetterAsync(FileName, SelectedText, tcMailBody, null);
        }
        
        /// <summary>
        /// Creates the delegates once per client, then queues the call through InvokeAsync.
        /// </summary>
        public void getSuperSaverLetterAsync(string FileName, string SelectedText, string tcMailBody, object userState) {
            if ((this.onBegingetSuperSaverLetterDelegate == null)) {
                this.onBegingetSuperSaverLetterDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetSuperSaverLetter);
            }
            if ((this.onEndgetSuperSaverLetterDelegate == null)) {
                this.onEndgetSuperSaverLetterDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetSuperSaverLetter);
            }
            if ((this.ongetSuperSaverLetterCompletedDelegate == null)) {
                this.ongetSuperSaverLetterCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetSuperSaverLetterCompleted);
            }
            // The three strings are packed in the order OnBegingetSuperSaverLetter expects:
            // FileName, SelectedText, tcMailBody.
            this.InvokeAsync(this.onBegingetSuperSaverLetterDelegate, new object[] {
                        FileName,
                        SelectedText,
                        tcMailBody}, this.onEndgetSuperSaverLetterDelegate, this.ongetSuperSaverLetterCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Synchronous call that returns a Model.clsZipFile object built from the service reply.
        /// </summary>
        public Model.clsZipFile getSubBrokerage(string FileName, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker) {
            return base.Channel.getSubBrokerage(FileName, tnEntirebranch, tcBranchcode, tnRegisteredsubroker);
        }
        
        /// <summary>
        /// Begin half; the result comes from EndgetSubBrokerage.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetSubBrokerage(string FileName, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetSubBrokerage(FileName, tnEntirebranch, tcBranchcode, tnRegisteredsubroker, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the clsZipFile once the call completes, or rethrows its error.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndgetSubBrokerage(System.IAsyncResult result) {
            return base.Channel.EndgetSubBrokerage(result);
        }
        
        /// <summary>
        /// Indices 1 and 3 are unboxed to int and indices 0 and 2 are cast to string, matching the
        /// packing in getSubBrokerageAsync.
        /// </summary>
        private System.IAsyncResult OnBegingetSubBrokerage(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string FileName = ((string)(inValues[0]));
            int tnEntirebranch = ((int)(inValues[1]));
            string tcBranchcode = ((string)(inValues[2]));
            int tnRegisteredsubroker = ((int)(inValues[3]));
            return this.BegingetSubBrokerage(FileName, tnEntirebranch, tcBranchcode, tnRegisteredsubroker, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the clsZipFile in a one-element array as e.Results.
        /// </summary>
        private object[] OnEndgetSubBrokerage(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndgetSubBrokerage(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises getSubBrokerageCompleted with typed arguments; without a subscriber the result is
        /// dropped.
        /// </summary>
        private void OngetSubBrokerageCompleted(object state) {
            if ((this.getSubBrokerageCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getSubBrokerageCompleted(this, new getSubBrokerageCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Passes null userState to the overload below.
        /// </summary>
        public void getSubBrokerageAsync(string FileName, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker) {
            this.getSubBrokerageAsync(FileName, tnEntirebranch, tcBranchcode, tnRegisteredsubroker, null);
        }
        
        /// <summary>
        /// Lazily creates this operation's three delegates, then starts the call.
        /// </summary>
        public void getSubBrokerageAsync(string FileName, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker, object userState) {
            if ((this.onBegingetSubBrokerageDelegate == null)) {
                this.onBegingetSubBrokerageDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetSubBrokerage);
            }
            if ((this.onEndgetSubBrokerageDelegate == null)) {
                this.onEndgetSubBrokerageDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetSubBrokerage);
            }
            if ((this.ongetSubBrokerageCompletedDelegate == null)) {
                this.ongetSubBrokerageCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetSubBrokerageCompleted);
            }
            // The order FileName, tnEntirebranch, tcBranchcode, tnRegisteredsubroker must match
            // OnBegingetSubBrokerage.
            this.InvokeAsync(this.onBegingetSubBrokerageDelegate, new object[] {
                        FileName,
                        tnEntirebranch,
                        tcBranchcode,
                        tnRegisteredsubroker}, this.onEndgetSubBrokerageDelegate, this.ongetSubBrokerageCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Synchronous call with three strings that returns the service's string reply.
        /// </summary>
        public string getDocumentForAccClosing(string FileName, string SelectedText, string lcSpecialmsg) {
            return base.Channel.getDocumentForAccClosing(FileName, SelectedText, lcSpecialmsg);
        }
        
        /// <summary>
        /// Begin half; complete it with EndgetDocumentForAccClosing.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetDocumentForAccClosing(string FileName, string SelectedText, string lcSpecialmsg, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetDocumentForAccClosing(FileName, SelectedText, lcSpecialmsg, callback, asyncState);
        }
        
        /// <summary>
        /// Blocks until the call ends and returns the string or rethrows the failure.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndgetDocumentForAccClosing(System.IAsyncResult result) {
            return base.Channel.EndgetDocumentForAccClosing(result);
        }
        
        /// <summary>
        /// Unpacks FileName, SelectedText and lcSpecialmsg from indices 0 to 2.
        /// </summary>
        private System.IAsyncResult OnBegingetDocumentForAccClosing(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string FileName = ((string)(inValues[0]));
            string SelectedText = ((string)(inValues[1]));
            string lcSpecialmsg = ((string)(inValues[2]));
            return this.BegingetDocumentForAccClosing(FileName, SelectedText, lcSpecialmsg, callback, asyncState);
        }
        
        /// <summary>
        /// One-element result array consumed by OngetDocumentForAccClosingCompleted.
        /// </summary>
        private object[] OnEndgetDocumentForAccClosing(System.IAsyncResult result) {
            string retVal = this.EndgetDocumentForAccClosing(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises getDocumentForAccClosingCompleted only when a handler is attached.
        /// </summary>
        private void OngetDocumentForAccClosingCompleted(object state) {
            if ((this.getDocumentForAccClosingCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getDocumentForAccClosingCompleted(this, new getDocumentForAccClosingCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Passes null userState to the overload below.
        /// </summary>
        public void getDocumentForAccClosingAsync(string FileName, string SelectedText, string lcSpecialmsg) {
            this.getDocumentForAccClosingAsync(FileName, SelectedText, lcSpecialmsg, null);
        }
        
        /// <summary>
        /// Creates the delegates on first use, then hands the call to InvokeAsync.
        /// </summary>
        public void getDocumentForAccClosingAsync(string FileName, string SelectedText, string lcSpecialmsg, object userState) {
            if ((this.onBegingetDocumentForAccClosingDelegate == null)) {
                this.onBegingetDocumentForAccClosingDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetDocumentForAccClosing);
            }
            if ((this.onEndgetDocumentForAccClosingDelegate == null)) {
                this.onEndgetDocumentForAccClosingDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetDocumentForAccClosing);
            }
            if ((this.ongetDocumentForAccClosingCompletedDelegate == null)) {
                this.ongetDocumentForAccClosingCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetDocumentForAccClosingCompleted);
            }
            // Packing order must match OnBegingetDocumentForAccClosing.
            this.InvokeAsync(this.onBegingetDocumentForAccClosingDelegate, new object[] {
                        FileName,
                        SelectedText,
                        lcSpecialmsg}, this.onEndgetDocumentForAccClosingDelegate, this.ongetDocumentForAccClosingCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Synchronous call that takes a date range, a list of strings and several text values, and
        /// returns a Model.clsZipFile.
        /// </summary>
        public Model.clsZipFile GenerateClientStockRegister(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, System.Collections.Generic.List<string> filename, int clientWise, string Address1, string address2, string FinYear, string icExchangeFormat) {
            return base.Channel.GenerateClientStockRegister(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, FinYear, icExchangeFormat);
        }
        
        /// <summary>
        /// Begin half; the clsZipFile is obtained from EndGenerateClientStockRegister.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGenerateClientStockRegister(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, System.Collections.Generic.List<string> filename, int clientWise, string Address1, string address2, string FinYear, string icExchangeFormat, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGenerateClientStockRegister(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, FinYear, icExchangeFormat, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the clsZipFile after completion, or rethrows the call's error.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndGenerateClientStockRegister(System.IAsyncResult result) {
            return base.Channel.EndGenerateClientStockRegister(result);
        }
        
        /// <summary>
        /// Unboxes the two DateTime values at indices 0 and 1 and the int at index 4; a null in any
        /// of those slots throws during unboxing. The List at index 3 is the same list object the
        /// caller passed to GenerateClientStockRegisterAsync.
        /// </summary>
        private System.IAsyncResult OnBeginGenerateClientStockRegister(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.DateTime tdStartdate = ((System.DateTime)(inValues[0]));
            System.DateTime tdEnddate = ((System.DateTime)(inValues[1]));
            string telnoFen = ((string)(inValues[2]));
            System.Collections.Generic.List<string> filename = ((System.Collections.Generic.List<string>)(inValues[3]));
            int clientWise = ((int)(inValues[4]));
            string Address1 = ((string)(inValues[5]));
            string address2 = ((string)(inValues[6]));
            string FinYear = ((string)(inValues[7]));
            string icExchangeFormat = ((string)(inValues[8]));
            return this.BeginGenerateClientStockRegister(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, FinYear, icExchangeFormat, callback, asyncState);
        }
        
        /// <summary>
        /// One-element array holding the clsZipFile for the completion callback.
        /// </summary>
        private object[] OnEndGenerateClientStockRegister(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndGenerateClientStockRegister(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GenerateClientStockRegisterCompleted through the captured context; with no
        /// handler the result is discarded.
        /// </summary>
        private void OnGenerateClientStockRegisterCompleted(object state) {
            if ((this.GenerateClientStockRegisterCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.GenerateClientStockRegisterCompleted(this, new GenerateClientStockRegisterCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Passes null userState to the overload below.
        /// </summary>
        public void GenerateClientStockRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, System.Collections.Generic.List<string> filename, int clientWise, string Address1, string address2, string FinYear, string icExchangeFormat) {
            this.GenerateClientStockRegisterAsync(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, FinYear, icExchangeFormat, null);
        }
        
        /// <summary>
        /// Lazily builds this operation's delegates, then starts the call.
        /// </summary>
        public void GenerateClientStockRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, System.Collections.Generic.List<string> filename, int clientWise, string Address1, string address2, string FinYear, string icExchangeFormat, object userState) {
            if ((this.onBeginGenerateClientStockRegisterDelegate == null)) {
                this.onBeginGenerateClientStockRegisterDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBeginGenerateClientStockRegister);
            }
            if ((this.onEndGenerateClientStockRegisterDelegate == null)) {
                this.onEndGenerateClientStockRegisterDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndGenerateClientStockRegister);
            }
            if ((this.onGenerateClientStockRegisterCompletedDelegate == null)) {
                this.onGenerateClientStockRegisterCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGenerateClientStockRegisterCompleted);
            }
            // The nine values are packed in parameter order, with both DateTime values and
            // clientWise boxed, to match the indices read in OnBeginGenerateClientStockRegister.
            this.InvokeAsync(this.onBeginGenerateClientStockRegisterDelegate, new object[] {
                        tdStartdate,
                        tdEnddate,
                        telnoFen,
                        filename,
                        clientWise,
                        Address1,
                        address2,
                        FinYear,
                        icExchangeFormat}, this.onEndGenerateClientStockRegisterDelegate, this.onGenerateClientStockRegisterCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Synchronous call that returns a Model.clsZipFile and also sets Emailfilepath through an
        /// out parameter from the same reply.
        /// </summary>
        public Model.clsZipFile getWinInitialmargin(out string Emailfilepath, string tcFileName, string dtTransaction) {
            return base.Channel.getWinInitialmargin(out Emailfilepath, tcFileName, dtTransaction);
        }
        
        /// <summary>
        /// Takes no Emailfilepath because an out value exists only once the call has finished; it
        /// is returned by EndgetWinInitialmargin.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetWinInitialmargin(string tcFileName, string dtTransaction, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetWinInitialmargin(tcFileName, dtTransaction, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the clsZipFile and sets Emailfilepath, both taken from the completed call.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndgetWinInitialmargin(out string Emailfilepath, System.IAsyncResult result) {
            return base.Channel.EndgetWinInitialmargin(out Emailfilepath, result);
        }
        
        /// <summary>
        /// Only two inputs are packed, tcFileName at index 0 and dtTransaction at index 1;
        /// dtTransaction is passed as a string, not a DateTime.
        /// </summary>
        private System.IAsyncResult OnBegingetWinInitialmargin(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string tcFileName = ((string)(inValues[0]));
            string dtTransaction = ((string)(inValues[1]));
            return this.BegingetWinInitialmargin(tcFileName, dtTransaction, callback, asyncState);
        }
        
        /// <summary>
        /// Collects both outputs of the completed call into one array for the completion callback.
        /// </summary>
        private object[] OnEndgetWinInitialmargin(System.IAsyncResult result) {
            // GetDefaultValueForInitialization<string>() yields default(string), which is null, so
            // the local has a value before the call; the out argument below then replaces it.
            string Emailfilepath = this.GetDefaultValueForInitialization<string>();
            Model.clsZipFile retVal = this.EndgetWinInitialmargin(out Emailfilepath, result);
            // Two results are returned: Emailfilepath at index 0 and the clsZipFile at index 1.
            // The completed event arguments receive them in that order as e.Results, so swapping
            // them here would give subscribers the wrong value in each slot.
            return new object[] {
                    Emailfilepath,
                    retVal};
        }
        
        /// <summary>
        /// Raises getWinInitialmarginCompleted with both results, the error, the cancel flag and
        /// the user state, but only when a handler is attached.
        /// </summary>
        private void OngetWinInitialmarginCompleted(object state) {
            if ((this.getWinInitialmarginCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getWinInitialmarginCompleted(this, new getWinInitialmarginCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Passes null userState, so the completed event cannot distinguish this call from others
        /// started the same way.
        /// </summary>
        public void getWinInitialmarginAsync(string tcFileName, string dtTransaction) {
            this.getWinInitialmarginAsync(tcFileName, dtTransaction, null);
        }
    }
}
