/*
 * Client operations for the report progress service, each offered three ways over one duplex
 * channel: a blocking call, a Begin/End pair, and an event-based Async call. An Async call packs
 * its arguments into an object array and passes InvokeAsync three cached delegates. The begin
 * delegate unpacks the array by position and starts the Begin call. The end delegate finishes the
 * call and packs any return or out values into a result array, and the completion callback raises
 * the operation's Completed event on the context captured at the start. For each operation, the
 * positions used to pack the array and to unpack it must match.
 */
namespace FenraTo.ReportProgressDuplexProxy {
    
    
    public partial class ReportProgressServiceClient : System.ServiceModel.DuplexClientBase<FenraTo.ReportProgressDuplexProxy.IReportProgressService>, FenraTo.ReportProgressDuplexProxy.IReportProgressService {
        
        /// <summary>
        /// Passes a null user state, so if several of these calls overlap, their Completed events
        /// cannot be told apart by UserState.
        /// </summary>
        public void PoaBenimpoAsync(System.DateTime tdValuedate, string tcDepository, string tcFilename, string tcPoacode, string strOptionName, string strPOAFileType, int inignoreholidays, int innsdledpm, string lccmainfilename, int lnPersonalFee, string cMarginFileName, string tcMailMarginFileName, int inintraday, int nIgnoreinactive, int inindp37file, int nIgnorenonpoa, int inIncludesaturday, int SpeedECSV, int SHCILNSDLPledge) {
            this.PoaBenimpoAsync(tdValuedate, tcDepository, tcFilename, tcPoacode, strOptionName, strPOAFileType, inignoreholidays, innsdledpm, lccmainfilename, lnPersonalFee, cMarginFileName, tcMailMarginFileName, inintraday, nIgnoreinactive, inindp37file, nIgnorenonpoa, inIncludesaturday, SpeedECSV, SHCILNSDLPledge, null);
        }

        /// <summary>
        /// Each of the three delegates is built on the first call and kept in a field, so later
        /// calls reuse the same instances instead of allocating new ones.
        /// </summary>
        public void PoaBenimpoAsync(System.DateTime tdValuedate, string tcDepository, string tcFilename, string tcPoacode, string strOptionName, string strPOAFileType, int inignoreholidays, int innsdledpm, string lccmainfilename, int lnPersonalFee, string cMarginFileName, string tcMailMarginFileName, int inintraday, int nIgnoreinactive, int inindp37file, int nIgnorenonpoa, int inIncludesaturday, int SpeedECSV, int SHCILNSDLPledge, object userState) {
            if ((this.onBeginPoaBenimpoDelegate == null)) {
                this.onBeginPoaBenimpoDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBeginPoaBenimpo);
            }
            if ((this.onEndPoaBenimpoDelegate == null)) {
                this.onEndPoaBenimpoDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndPoaBenimpo);
            }
            if ((this.onPoaBenimpoCompletedDelegate == null)) {
                this.onPoaBenimpoCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnPoaBenimpoCompleted);
            }
            // The nineteen values go into the array in parameter order, and the begin delegate
            // reads them back only by index. Adding, removing or reordering a parameter here must
            // be matched wherever this array is unpacked, or values land in the wrong slots.
            this.InvokeAsync(this.onBeginPoaBenimpoDelegate, new object[] {
                        tdValuedate,
                        tcDepository,
                        tcFilename,
                        tcPoacode,
                        strOptionName,
                        strPOAFileType,
                        inignoreholidays,
                        innsdledpm,
                        lccmainfilename,
                        lnPersonalFee,
                        cMarginFileName,
                        tcMailMarginFileName,
                        inintraday,
                        nIgnoreinactive,
                        inindp37file,
                        nIgnorenonpoa,
                        inIncludesaturday,
                        SpeedECSV,
                        SHCILNSDLPledge}, this.onEndPoaBenimpoDelegate, this.onPoaBenimpoCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Blocking call that waits on the channel until the service replies. A service fault or
        /// communication failure is thrown here as an exception.
        /// </summary>
        public void Myportfoliotransfer(int tnTrfsettlement, int tnOnlyPortclient, string tcExportcriteria, string tcExchangecode, string tcMethod, int tnInternalcodecompare, bool tlOnlyFile) {
            base.Channel.Myportfoliotransfer(tnTrfsettlement, tnOnlyPortclient, tcExportcriteria, tcExchangecode, tcMethod, tnInternalcodecompare, tlOnlyFile);
        }
        
        /// <summary>
        /// Starts the operation without blocking. The callback runs when the call finishes, and
        /// asyncState comes back through the returned IAsyncResult. The attribute marks this as an
        /// advanced member, so editors may hide it from completion lists.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginMyportfoliotransfer(int tnTrfsettlement, int tnOnlyPortclient, string tcExportcriteria, string tcExchangecode, string tcMethod, int tnInternalcodecompare, bool tlOnlyFile, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginMyportfoliotransfer(tnTrfsettlement, tnOnlyPortclient, tcExportcriteria, tcExchangecode, tcMethod, tnInternalcodecompare, tlOnlyFile, callback, asyncState);
        }
        
        /// <summary>
        /// Needs the IAsyncResult returned by the matching Begin call. Any fault or channel error
        /// from the asynchronous call is thrown here, not in Begin.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndMyportfoliotransfer(System.IAsyncResult result) {
            base.Channel.EndMyportfoliotransfer(result);
        }
        
        /// <summary>
        /// Begin delegate for InvokeAsync, which unpacks the array built by
        /// MyportfoliotransferAsync. Indices 0 to 6 follow that array's order. A mismatch either
        /// throws on an unboxing cast or silently swaps same-typed values; for example, indices 2
        /// and 3 are both strings, so swapping them raises no error.
        /// </summary>
        private System.IAsyncResult OnBeginMyportfoliotransfer(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int tnTrfsettlement = ((int)(inValues[0]));
            int tnOnlyPortclient = ((int)(inValues[1]));
            string tcExportcriteria = ((string)(inValues[2]));
            string tcExchangecode = ((string)(inValues[3]));
            string tcMethod = ((string)(inValues[4]));
            int tnInternalcodecompare = ((int)(inValues[5]));
            // Unboxing needs a boxed bool at index 6; a null or any other type there throws
            // InvalidCastException or NullReferenceException.
            bool tlOnlyFile = ((bool)(inValues[6]));
            return this.BeginMyportfoliotransfer(tnTrfsettlement, tnOnlyPortclient, tcExportcriteria, tcExchangecode, tcMethod, tnInternalcodecompare, tlOnlyFile, callback, asyncState);
        }
        
        /// <summary>
        /// End delegate for an operation that returns nothing. It returns null because there is no
        /// result to pack, and OnMyportfoliotransferCompleted never reads Results.
        /// </summary>
        private object[] OnEndMyportfoliotransfer(System.IAsyncResult result) {
            this.EndMyportfoliotransfer(result);
            return null;
        }
        
        /// <summary>
        /// Runs when InvokeAsync posts the completion to the synchronization context captured when
        /// the call began, so a UI-thread subscriber is called back on that thread. With no
        /// subscriber, the outcome, including any error, is discarded.
        /// </summary>
        private void OnMyportfoliotransferCompleted(object state) {
            if ((this.MyportfoliotransferCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                // Forwards only Error, Cancelled and UserState. A subscriber must check Error
                // itself before treating the transfer as done.
                this.MyportfoliotransferCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Overload without user state; it forwards null as userState.
        /// </summary>
        public void MyportfoliotransferAsync(int tnTrfsettlement, int tnOnlyPortclient, string tcExportcriteria, string tcExchangecode, string tcMethod, int tnInternalcodecompare, bool tlOnlyFile) {
            this.MyportfoliotransferAsync(tnTrfsettlement, tnOnlyPortclient, tcExportcriteria, tcExchangecode, tcMethod, tnInternalcodecompare, tlOnlyFile, null);
        }

        /// <summary>
        /// The delegate fields are filled on the first call and reused afterwards, the same pattern
        /// every Async method in this class follows.
        /// </summary>
        public void MyportfoliotransferAsync(int tnTrfsettlement, int tnOnlyPortclient, string tcExportcriteria, string tcExchangecode, string tcMethod, int tnInternalcodecompare, bool tlOnlyFile, object userState) {
            if ((this.onBeginMyportfoliotransferDelegate == null)) {
                this.onBeginMyportfoliotransferDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBeginMyportfoliotransfer);
            }
            if ((this.onEndMyportfoliotransferDelegate == null)) {
                this.onEndMyportfoliotransferDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndMyportfoliotransfer);
            }
            if ((this.onMyportfoliotransferCompletedDelegate == null)) {
                this.onMyportfoliotransferCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnMyportfoliotransferCompleted);
            }
            // Seven values, at indices 0 to 6, in the order OnBeginMyportfoliotransfer reads them.
            // userState is not in the array; it travels separately and returns as UserState on the
            // Completed event.
            this.InvokeAsync(this.onBeginMyportfoliotransferDelegate, new object[] {
                        tnTrfsettlement,
                        tnOnlyPortclient,
                        tcExportcriteria,
                        tcExchangecode,
                        tcMethod,
                        tnInternalcodecompare,
                        tlOnlyFile}, this.onEndMyportfoliotransferDelegate, this.onMyportfoliotransferCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Sends the whole parameter object as one argument and waits for the reply. There is no
        /// return value, so success is signalled only by the absence of an exception.
        /// </summary>
        public void GetMasterFileTransmissionUpdate(Model.MasterFileTransmissionPara vMasterFileTransmissionPara) {
            base.Channel.GetMasterFileTransmissionUpdate(vMasterFileTransmissionPara);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetMasterFileTransmissionUpdate(Model.MasterFileTransmissionPara vMasterFileTransmissionPara, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetMasterFileTransmissionUpdate(vMasterFileTransmissionPara, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndGetMasterFileTransmissionUpdate(System.IAsyncResult result) {
            base.Channel.EndGetMasterFileTransmissionUpdate(result);
        }
        
        /// <summary>
        /// Single-slot array: index 0 holds the parameter object and is cast back to its model
        /// type. An element of any other type makes the cast throw.
        /// </summary>
        private System.IAsyncResult OnBeginGetMasterFileTransmissionUpdate(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Model.MasterFileTransmissionPara vMasterFileTransmissionPara = ((Model.MasterFileTransmissionPara)(inValues[0]));
            return this.BeginGetMasterFileTransmissionUpdate(vMasterFileTransmissionPara, callback, asyncState);
        }
        
        /// <summary>
        /// Nothing to return, so the result array is null, and the completion handler below
        /// forwards no results.
        /// </summary>
        private object[] OnEndGetMasterFileTransmissionUpdate(System.IAsyncResult result) {
            this.EndGetMasterFileTransmissionUpdate(result);
            return null;
        }
        
        /// <summary>
        /// Raises the event only when a handler is attached. The args carry error, cancel flag and
        /// user state but no data.
        /// </summary>
        private void OnGetMasterFileTransmissionUpdateCompleted(object state) {
            if ((this.GetMasterFileTransmissionUpdateCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.GetMasterFileTransmissionUpdateCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Overload without user state; it passes null on.
        /// </summary>
        public void GetMasterFileTransmissionUpdateAsync(Model.MasterFileTransmissionPara vMasterFileTransmissionPara) {
            this.GetMasterFileTransmissionUpdateAsync(vMasterFileTransmissionPara, null);
        }

        /// <summary>
        /// Creates and caches the begin, end and completion delegates on first use, then starts the
        /// call.
        /// </summary>
        public void GetMasterFileTransmissionUpdateAsync(Model.MasterFileTransmissionPara vMasterFileTransmissionPara, object userState) {
            if ((this.onBeginGetMasterFileTransmissionUpdateDelegate == null)) {
                this.onBeginGetMasterFileTransmissionUpdateDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBeginGetMasterFileTransmissionUpdate);
            }
            if ((this.onEndGetMasterFileTransmissionUpdateDelegate == null)) {
                this.onEndGetMasterFileTransmissionUpdateDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndGetMasterFileTransmissionUpdate);
            }
            if ((this.onGetMasterFileTransmissionUpdateCompletedDelegate == null)) {
                this.onGetMasterFileTransmissionUpdateCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetMasterFileTransmissionUpdateCompleted);
            }
            // One value at index 0, matching the single read in
            // OnBeginGetMasterFileTransmissionUpdate.
            this.InvokeAsync(this.onBeginGetMasterFileTransmissionUpdateDelegate, new object[] {
                        vMasterFileTransmissionPara}, this.onEndGetMasterFileTransmissionUpdateDelegate, this.onGetMasterFileTransmissionUpdateCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Sends a file name and a parameter object and waits. The operation returns nothing, so a
        /// caller learns of failure only through an exception.
        /// </summary>
        public void getNBFCLedgerStockPDF(string tcFileName, Model.ModBankSumParamSC _Param) {
            base.Channel.getNBFCLedgerStockPDF(tcFileName, _Param);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetNBFCLedgerStockPDF(string tcFileName, Model.ModBankSumParamSC _Param, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetNBFCLedgerStockPDF(tcFileName, _Param, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetNBFCLedgerStockPDF(System.IAsyncResult result) {
            base.Channel.EndgetNBFCLedgerStockPDF(result);
        }
        
        /// <summary>
        /// Index 0 is the file name string and index 1 the parameter object, in the same order
        /// getNBFCLedgerStockPDFAsync packs them.
        /// </summary>
        private System.IAsyncResult OnBegingetNBFCLedgerStockPDF(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string tcFileName = ((string)(inValues[0]));
            Model.ModBankSumParamSC _Param = ((Model.ModBankSumParamSC)(inValues[1]));
            return this.BegingetNBFCLedgerStockPDF(tcFileName, _Param, callback, asyncState);
        }
        
        /// <summary>
        /// Void operation, so the end delegate returns null rather than an empty array.
        /// </summary>
        private object[] OnEndgetNBFCLedgerStockPDF(System.IAsyncResult result) {
            this.EndgetNBFCLedgerStockPDF(result);
            return null;
        }
        
        /// <summary>
        /// Forwards only error, cancel flag and user state to subscribers, because there is no
        /// result to pass.
        /// </summary>
        private void OngetNBFCLedgerStockPDFCompleted(object state) {
            if ((this.getNBFCLedgerStockPDFCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getNBFCLedgerStockPDFCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        public void getNBFCLedgerStockPDFAsync(string tcFileName, Model.ModBankSumParamSC _Param) {
            this.getNBFCLedgerStockPDFAsync(tcFileName, _Param, null);
        }

        /// <summary>
        /// Builds the three delegates once, then hands the two packed arguments and userState to
        /// InvokeAsync.
        /// </summary>
        public void getNBFCLedgerStockPDFAsync(string tcFileName, Model.ModBankSumParamSC _Param, object userState) {
            if ((this.onBegingetNBFCLedgerStockPDFDelegate == null)) {
                this.onBegingetNBFCLedgerStockPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetNBFCLedgerStockPDF);
            }
            if ((this.onEndgetNBFCLedgerStockPDFDelegate == null)) {
                this.onEndgetNBFCLedgerStockPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetNBFCLedgerStockPDF);
            }
            if ((this.ongetNBFCLedgerStockPDFCompletedDelegate == null)) {
                this.ongetNBFCLedgerStockPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetNBFCLedgerStockPDFCompleted);
            }
            this.InvokeAsync(this.onBegingetNBFCLedgerStockPDFDelegate, new object[] {
                        tcFileName,
                        _Param}, this.onEndgetNBFCLedgerStockPDFDelegate, this.ongetNBFCLedgerStockPDFCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Blocking call that returns the service's reply as a clsZipFile.
        /// </summary>
        public Model.clsZipFile getNotinalPLEmail(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return base.Channel.getNotinalPLEmail(objNotionalProfitLoss);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetNotinalPLEmail(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetNotinalPLEmail(objNotionalProfitLoss, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndgetNotinalPLEmail(System.IAsyncResult result) {
            return base.Channel.EndgetNotinalPLEmail(result);
        }
        
        /// <summary>
        /// Index 0 holds the filter criteria, cast back to its model type before the Begin call.
        /// </summary>
        private System.IAsyncResult OnBegingetNotinalPLEmail(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss = ((Model.NotionalPrfLossFilterCriteria)(inValues[0]));
            return this.BegingetNotinalPLEmail(objNotionalProfitLoss, callback, asyncState);
        }
        
        /// <summary>
        /// End delegate for an operation with a result. The returned clsZipFile becomes the only
        /// element of the array, which InvokeAsync delivers as Results to the completion handler.
        /// </summary>
        private object[] OnEndgetNotinalPLEmail(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndgetNotinalPLEmail(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Unlike the void operations, this passes e.Results to a dedicated args type so
        /// subscribers can reach the returned clsZipFile; they should check Error first.
        /// </summary>
        private void OngetNotinalPLEmailCompleted(object state) {
            if ((this.getNotinalPLEmailCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getNotinalPLEmailCompleted(this, new getNotinalPLEmailCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void getNotinalPLEmailAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            this.getNotinalPLEmailAsync(objNotionalProfitLoss, null);
        }

        /// <summary>
        /// Caches the three delegates on first call and starts the call with one packed argument.
        /// </summary>
        public void getNotinalPLEmailAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState) {
            if ((this.onBegingetNotinalPLEmailDelegate == null)) {
                this.onBegingetNotinalPLEmailDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetNotinalPLEmail);
            }
            if ((this.onEndgetNotinalPLEmailDelegate == null)) {
                this.onEndgetNotinalPLEmailDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetNotinalPLEmail);
            }
            if ((this.ongetNotinalPLEmailCompletedDelegate == null)) {
                this.ongetNotinalPLEmailCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetNotinalPLEmailCompleted);
            }
            this.InvokeAsync(this.onBegingetNotinalPLEmailDelegate, new object[] {
                        objNotionalProfitLoss}, this.onEndgetNotinalPLEmailDelegate, this.ongetNotinalPLEmailCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Takes the same filter criteria type as getNotinalPLEmail and also returns a clsZipFile,
        /// but calls a separate service operation.
        /// </summary>
        public Model.clsZipFile GetTxnClientEmail(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return base.Channel.GetTxnClientEmail(objNotionalProfitLoss);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetTxnClientEmail(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTxnClientEmail(objNotionalProfitLoss, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndGetTxnClientEmail(System.IAsyncResult result) {
            return base.Channel.EndGetTxnClientEmail(result);
        }
        
        /// <summary>
        /// Reads the single argument at index 0, matching the one-element array built by
        /// GetTxnClientEmailAsync.
        /// </summary>
        private System.IAsyncResult OnBeginGetTxnClientEmail(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss = ((Model.NotionalPrfLossFilterCriteria)(inValues[0]));
            return this.BeginGetTxnClientEmail(objNotionalProfitLoss, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the returned clsZipFile as element 0 of the result array that becomes e.Results.
        /// </summary>
        private object[] OnEndGetTxnClientEmail(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndGetTxnClientEmail(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Hands e.Results to GetTxnClientEmailCompletedEventArgs so the zip result can be read
        /// from the event.
        /// </summary>
        private void OnGetTxnClientEmailCompleted(object state) {
            if ((this.GetTxnClientEmailCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.GetTxnClientEmailCompleted(this, new GetTxnClientEmailCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void GetTxnClientEmailAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            this.GetTxnClientEmailAsync(objNotionalProfitLoss, null);
        }

        /// <summary>
        /// Caches the delegates on first use, then starts the call through InvokeAsync.
        /// </summary>
        public void GetTxnClientEmailAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState) {
            if ((this.onBeginGetTxnClientEmailDelegate == null)) {
                this.onBeginGetTxnClientEmailDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBeginGetTxnClientEmail);
            }
            if ((this.onEndGetTxnClientEmailDelegate == null)) {
                this.onEndGetTxnClientEmailDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndGetTxnClientEmail);
            }
            if ((this.onGetTxnClientEmailCompletedDelegate == null)) {
                this.onGetTxnClientEmailCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTxnClientEmailCompleted);
            }
            this.InvokeAsync(this.onBeginGetTxnClientEmailDelegate, new object[] {
                        objNotionalProfitLoss}, this.onEndGetTxnClientEmailDelegate, this.onGetTxnClientEmailCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Returns a clsZipFile and also fills lcMessage through an out parameter. Both come from
        /// the reply, so both are only valid after the call returns without an exception.
        /// </summary>
        public Model.clsZipFile BEFS_LinkDataUpload(out string lcMessage, string lcFileName, string lcMemberCode) {
            return base.Channel.BEFS_LinkDataUpload(out lcMessage, lcFileName, lcMemberCode);
        }
        
        /// <summary>
        /// Takes only the two inputs; the out message does not exist until the call ends, so it is
        /// returned by the End method instead.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginBEFS_LinkDataUpload(string lcFileName, string lcMemberCode, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginBEFS_LinkDataUpload(lcFileName, lcMemberCode, callback, asyncState);
        }
        
        /// <summary>
        /// The out message comes first here and the IAsyncResult second; both outputs are read from
        /// the completed call.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndBEFS_LinkDataUpload(out string lcMessage, System.IAsyncResult result) {
            return base.Channel.EndBEFS_LinkDataUpload(out lcMessage, result);
        }
        
        /// <summary>
        /// Two inputs at indices 0 and 1. lcMessage is absent from this array because it is an
        /// output only.
        /// </summary>
        private System.IAsyncResult OnBeginBEFS_LinkDataUpload(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string lcFileName = ((string)(inValues[0]));
            string lcMemberCode = ((string)(inValues[1]));
            return this.BeginBEFS_LinkDataUpload(lcFileName, lcMemberCode, callback, asyncState);
        }
        
        private object[] OnEndBEFS_LinkDataUpload(System.IAsyncResult result) {
            // GetDefaultValueForInitialization supplies a default value so the local is definitely
            // assigned; the out call on the next line overwrites it.
            string lcMessage = this.GetDefaultValueForInitialization<string>();
            Model.clsZipFile retVal = this.EndBEFS_LinkDataUpload(out lcMessage, result);
            // Result order is message at index 0 and zip at index 1. Whatever reads e.Results must
            // use this order, and swapping the two would put the string where the clsZipFile is
            // expected.
            return new object[] {
                    lcMessage,
                    retVal};
        }
        
        /// <summary>
        /// Passes the two-element Results array to BEFS_LinkDataUploadCompletedEventArgs, which
        /// exposes both the message and the zip to subscribers.
        /// </summary>
        private void OnBEFS_LinkDataUploadCompleted(object state) {
            if ((this.BEFS_LinkDataUploadCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.BEFS_LinkDataUploadCompleted(this, new BEFS_LinkDataUploadCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void BEFS_LinkDataUploadAsync(string lcFileName, string lcMemberCode) {
            this.BEFS_LinkDataUploadAsync(lcFileName, lcMemberCode, null);
        }

        /// <summary>
        /// Creates the three delegates on the first call only, then starts the upload with the file
        /// name and member code packed in that order.
        /// </summary>
        public void BEFS_LinkDataUploadAsync(string lcFileName, string lcMemberCode, object userState) {
            if ((this.onBeginBEFS_LinkDataUploadDelegate == null)) {
                this.onBeginBEFS_LinkDataUploadDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBeginBEFS_LinkDataUpload);
            }
            if ((this.onEndBEFS_LinkDataUploadDelegate == null)) {
                this.onEndBEFS_LinkDataUploadDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndBEFS_LinkDataUpload);
            }
            if ((this.onBEFS_LinkDataUploadCompletedDelegate == null)) {
                this.onBEFS_LinkDataUploadCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnBEFS_LinkDataUploadCompleted);
            }
            this.InvokeAsync(this.onBeginBEFS_LinkDataUploadDelegate, new object[] {
                        lcFileName,
                        lcMemberCode}, this.onEndBEFS_LinkDataUploadDelegate, this.onBEFS_LinkDataUploadCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Sends a file name and a form name and waits. Nothing is returned.
        /// </summary>
        public void getOdinMarginUploadExport(string fileName, string loadedForm) {
            base.Channel.getOdinMarginUploadExport(fileName, loadedForm);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetOdinMarginUploadExport(string fileName, string loadedForm, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetOdinMarginUploadExport(fileName, loadedForm, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetOdinMarginUploadExport(System.IAsyncResult result) {
            base.Channel.EndgetOdinMarginUploadExport(result);
        }
        
        /// <summary>
        /// Index 0 is fileName and index 1 is loadedForm. Both are strings, so a swapped order
        /// would not throw and would go to the service unnoticed.
        /// </summary>
        private System.IAsyncResult OnBegingetOdinMarginUploadExport(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string fileName = ((string)(inValues[0]));
            string loadedForm = ((string)(inValues[1]));
            return this.BegingetOdinMarginUploadExport(fileName, loadedForm, callback, asyncState);
        }
        
        /// <summary>
        /// Void operation, so the end delegate returns null.
        /// </summary>
        private object[] OnEndgetOdinMarginUploadExport(System.IAsyncResult result) {
            this.EndgetOdinMarginUploadExport(result);
            return null;
        }
        
        /// <summary>
        /// Forwards error, cancel flag and user state only.
        /// </summary>
        private void OngetOdinMarginUploadExportCompleted(object state) {
            if ((this.getOdinMarginUploadExportCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getOdinMarginUploadExportCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        public void getOdinMarginUploadExportAsync(string fileName, string loadedForm) {
            this.getOdinMarginUploadExportAsync(fileName, loadedForm, null);
        }

        /// <summary>
        /// Caches the three delegates, then starts the call with fileName at index 0 and loadedForm
        /// at index 1.
        /// </summary>
        public void getOdinMarginUploadExportAsync(string fileName, string loadedForm, object userState) {
            if ((this.onBegingetOdinMarginUploadExportDelegate == null)) {
                this.onBegingetOdinMarginUploadExportDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetOdinMarginUploadExport);
            }
            if ((this.onEndgetOdinMarginUploadExportDelegate == null)) {
                this.onEndgetOdinMarginUploadExportDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetOdinMarginUploadExport);
            }
            if ((this.ongetOdinMarginUploadExportCompletedDelegate == null)) {
                this.ongetOdinMarginUploadExportCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetOdinMarginUploadExportCompleted);
            }
            this.InvokeAsync(this.onBegingetOdinMarginUploadExportDelegate, new object[] {
                        fileName,
                        loadedForm}, this.onEndgetOdinMarginUploadExportDelegate, this.ongetOdinMarginUploadExportCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Sends three lists and three strings and returns a string. All list contents are
        /// serialized into the one request, so their size drives the message size.
        /// </summary>
        public string getVelvoroLetters(System.Collections.Generic.List<Model.AgeingAcrossYearSC> lstDataLst, System.Collections.Generic.List<Model.ModelMarRiskMonitor> lstRiskMonitor, System.Collections.Generic.List<Model.Mtmreport> lstMarginMoney, string tcOptionName, string lcSelectedText, string lcSelection) {
            return base.Channel.getVelvoroLetters(lstDataLst, lstRiskMonitor, lstMarginMoney, tcOptionName, lcSelectedText, lcSelection);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetVelvoroLetters(System.Collections.Generic.List<Model.AgeingAcrossYearSC> lstDataLst, System.Collections.Generic.List<Model.ModelMarRiskMonitor> lstRiskMonitor, System.Collections.Generic.List<Model.Mtmreport> lstMarginMoney, string tcOptionName, string lcSelectedText, string lcSelection, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetVelvoroLetters(lstDataLst, lstRiskMonitor, lstMarginMoney, tcOptionName, lcSelectedText, lcSelection, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndgetVelvoroLetters(System.IAsyncResult result) {
            return base.Channel.EndgetVelvoroLetters(result);
        }
        
        /// <summary>
        /// Indices 0 to 2 are the three lists and 3 to 5 the strings. A list in the wrong slot
        /// fails its cast, but the three strings can be swapped without any error.
        /// </summary>
        private System.IAsyncResult OnBegingetVelvoroLetters(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.Collections.Generic.List<Model.AgeingAcrossYearSC> lstDataLst = ((System.Collections.Generic.List<Model.AgeingAcrossYearSC>)(inValues[0]));
            System.Collections.Generic.List<Model.ModelMarRiskMonitor> lstRiskMonitor = ((System.Collections.Generic.List<Model.ModelMarRiskMonitor>)(inValues[1]));
            System.Collections.Generic.List<Model.Mtmreport> lstMarginMoney = ((System.Collections.Generic.List<Model.Mtmreport>)(inValues[2]));
            string tcOptionName = ((string)(inValues[3]));
            string lcSelectedText = ((string)(inValues[4]));
            string lcSelection = ((string)(inValues[5]));
            return this.BegingetVelvoroLetters(lstDataLst, lstRiskMonitor, lstMarginMoney, tcOptionName, lcSelectedText, lcSelection, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the returned string as element 0 of the result array.
        /// </summary>
        private object[] OnEndgetVelvoroLetters(System.IAsyncResult result) {
            string retVal = this.EndgetVelvoroLetters(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Passes e.Results to getVelvoroLettersCompletedEventArgs so subscribers can read the
        /// returned string once Error is null.
        /// </summary>
        private void OngetVelvoroLettersCompleted(object state) {
            if ((this.getVelvoroLettersCompleted != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getVelvoroLettersCompleted(this, new getVelvoroLettersCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void getVelvoroLettersAsync(System.Collections.Generic.List<Model.AgeingAcrossYearSC> lstDataLst, System.Collections.Generic.List<Model.ModelMarRiskMonitor> lstRiskMonitor, System.Collections.Generic.List<Model.Mtmreport> lstMarginMoney, string tcOptionName, string lcSelectedText, string lcSelection) {
            this.getVelvoroLettersAsync(lstDataLst, lstRiskMonitor, lstMarginMoney, tcOptionName, lcSelectedText, lcSelection, null);
        }

        /// <summary>
        /// Caches the three delegates on first call, then packs the six arguments in parameter
        /// order.
        /// </summary>
        public void getVelvoroLettersAsync(System.Collections.Generic.List<Model.AgeingAcrossYearSC> lstDataLst, System.Collections.Generic.List<Model.ModelMarRiskMonitor> lstRiskMonitor, System.Collections.Generic.List<Model.Mtmreport> lstMarginMoney, string tcOptionName, string lcSelectedText, string lcSelection, object userState) {
            if ((this.onBegingetVelvoroLettersDelegate == null)) {
                this.onBegingetVelvoroLettersDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetVelvoroLetters);
            }
            if ((this.onEndgetVelvoroLettersDelegate == null)) {
                this.onEndgetVelvoroLettersDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetVelvoroLetters);
            }
            if ((this.ongetVelvoroLettersCompletedDelegate == null)) {
                this.ongetVelvoroLettersCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetVelvoroLettersCompleted);
            }
            // The order here must match the indices OnBegingetVelvoroLetters reads: lists first at
            // 0 to 2, then strings at 3 to 5.
            this.InvokeAsync(this.onBegingetVelvoroLettersDelegate, new object[] {
                        lstDataLst,
                        lstRiskMonitor,
                        lstMarginMoney,
                        tcOptionName,
                        lcSelectedText,
                        lcSelection}, this.onEndgetVelvoroLettersDelegate, this.ongetVelvoroLettersCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Blocking form of the duplex operation. It sends the list of strings and waits for the
        /// call to return.
        /// </summary>
        public void DuplexMethod(System.Collections.Generic.List<string> lcParam) {
            base.Channel.DuplexMethod(lcParam);
        }
        
        /// <summary>
        /// Starts the duplex operation without blocking; asyncState comes back through the returned
        /// IAsyncResult.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginDuplexMethod(System.Collections.Generic.List<string> lcParam, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDuplexMethod(lcParam, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndDuplexMethod(System.IAsyncResult result) {
            base.Channel.EndDuplexMethod(result);
        }
        
        /// <summary>
        /// Begin delegate that DuplexMethodAsync caches in onBeginDuplexMethodDelegate. Index 0
        /// must hold a List&lt;string&gt;, matching the one-element array that method packs.
        /// </summary>
        private System.IAsyncResult OnBeginDuplexMethod(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.Collections.Generic.List<string> lcParam = ((System.Collections.Generic.List<string>)(inValues[0]));
            return this.BeginDuplexMethod(lcParam, callback, asyncState);
        }
        
        /// <summary>
        /// End delegate that DuplexMethodAsync caches. It returns null because the operation has no
        /// result, and OnDuplexMethodCompleted never reads Results.
        /// </summary>
        private object[] OnEndDuplexMethod(System.IAsyncResult result) {
            this.EndDuplexMethod(result);
            return null;
        }
    }
}
