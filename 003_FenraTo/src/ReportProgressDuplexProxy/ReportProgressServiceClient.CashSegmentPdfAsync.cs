namespace FenraTo.ReportProgressDuplexProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class ReportProgressServiceClient : System.ServiceModel.DuplexClientBase<IReportProgressService>, IReportProgressService {

        /// <remarks/>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getOdinMarginUploadExportCompleted;

        /// <remarks/>
        public event System.EventHandler<getVelvoroLettersCompletedEventArgs> getVelvoroLettersCompleted;

        /// <remarks/>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> DuplexMethodCompleted;

        public void getCashSegmentDetailsPDF(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf, string tcSpecialMessage) {
            base.Channel.getCashSegmentDetailsPDF(tcClientFile, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnReportOutput, IncludeCharges, tnExcludeOptionsbf, tcSpecialMessage);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetCashSegmentDetailsPDF(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf, string tcSpecialMessage, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetCashSegmentDetailsPDF(tcClientFile, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnReportOutput, IncludeCharges, tnExcludeOptionsbf, tcSpecialMessage, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetCashSegmentDetailsPDF(System.IAsyncResult result) {
            base.Channel.EndgetCashSegmentDetailsPDF(result);
        }

        private System.IAsyncResult OnBegingetCashSegmentDetailsPDF(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string tcClientFile = ((string)(inValues[0]));
            int tnEntireExchange = ((int)(inValues[1]));
            string tcEXchangeCode = ((string)(inValues[2]));
            int tnEntirebooktype = ((int)(inValues[3]));
            string tcBooktypeCode = ((string)(inValues[4]));
            int tnStartsettlement = ((int)(inValues[5]));
            int tnEndsettlement = ((int)(inValues[6]));
            System.DateTime tdStartdate = ((System.DateTime)(inValues[7]));
            System.DateTime tdEnddate = ((System.DateTime)(inValues[8]));
            int tnIgnorefirmnumber = ((int)(inValues[9]));
            int tnAngleselection = ((int)(inValues[10]));
            int tnDatasessionid = ((int)(inValues[11]));
            string tcBackend = ((string)(inValues[12]));
            string tcMainstring = ((string)(inValues[13]));
            string tcSubstring = ((string)(inValues[14]));
            int tnIgnoreexchange = ((int)(inValues[15]));
            string tchavingfilter = ((string)(inValues[16]));
            string tcTransactiontype = ((string)(inValues[17]));
            bool tlIgnorebroughtforward = ((bool)(inValues[18]));
            string tcClientfilter = ((string)(inValues[19]));
            int tnIgnoreExtra = ((int)(inValues[20]));
            int tnMarkethistory = ((int)(inValues[21]));
            System.DateTime tdMarketdate = ((System.DateTime)(inValues[22]));
            string tcFirmFilter = ((string)(inValues[23]));
            string tcProductfilter = ((string)(inValues[24]));
            string tcScripFilter = ((string)(inValues[25]));
            string OptType = ((string)(inValues[26]));
            int EntireClients = ((int)(inValues[27]));
            string tnReportOutput = ((string)(inValues[28]));
            bool IncludeCharges = ((bool)(inValues[29]));
            int tnExcludeOptionsbf = ((int)(inValues[30]));
            string tcSpecialMessage = ((string)(inValues[31]));
            return this.BegingetCashSegmentDetailsPDF(tcClientFile, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnReportOutput, IncludeCharges, tnExcludeOptionsbf, tcSpecialMessage, callback, asyncState);
        }

        private object[] OnEndgetCashSegmentDetailsPDF(System.IAsyncResult result) {
            this.EndgetCashSegmentDetailsPDF(result);
            return null;
        }

        private void OngetCashSegmentDetailsPDFCompleted(object state) {
            if ((this.getCashSegmentDetailsPDFCompletedHandler != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getCashSegmentDetailsPDFCompletedHandler(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        public void getCashSegmentDetailsPDFAsync(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf, string tcSpecialMessage) {
            this.getCashSegmentDetailsPDFAsync(tcClientFile, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tlIgnorebroughtforward, tcClientfilter, tnIgnoreExtra, tnMarkethistory, tdMarketdate, tcFirmFilter, tcProductfilter, tcScripFilter, OptType, EntireClients, tnReportOutput, IncludeCharges, tnExcludeOptionsbf, tcSpecialMessage, null);
        }

        public void getCashSegmentDetailsPDFAsync(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf, string tcSpecialMessage, object userState) {
            if ((this.onBegingetCashSegmentDetailsPDFDelegate == null)) {
                this.onBegingetCashSegmentDetailsPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetCashSegmentDetailsPDF);
            }
            if ((this.onEndgetCashSegmentDetailsPDFDelegate == null)) {
                this.onEndgetCashSegmentDetailsPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetCashSegmentDetailsPDF);
            }
            if ((this.ongetCashSegmentDetailsPDFCompletedDelegate == null)) {
                this.ongetCashSegmentDetailsPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetCashSegmentDetailsPDFCompleted);
            }
            base.InvokeAsync(this.onBegingetCashSegmentDetailsPDFDelegate, new object[] {
                        tcClientFile,
                        tnEntireExchange,
                        tcEXchangeCode,
                        tnEntirebooktype,
                        tcBooktypeCode,
                        tnStartsettlement,
                        tnEndsettlement,
                        tdStartdate,
                        tdEnddate,
                        tnIgnorefirmnumber,
                        tnAngleselection,
                        tnDatasessionid,
                        tcBackend,
                        tcMainstring,
                        tcSubstring,
                        tnIgnoreexchange,
                        tchavingfilter,
                        tcTransactiontype,
                        tlIgnorebroughtforward,
                        tcClientfilter,
                        tnIgnoreExtra,
                        tnMarkethistory,
                        tdMarketdate,
                        tcFirmFilter,
                        tcProductfilter,
                        tcScripFilter,
                        OptType,
                        EntireClients,
                        tnReportOutput,
                        IncludeCharges,
                        tnExcludeOptionsbf,
                        tcSpecialMessage,
                    }, this.onEndgetCashSegmentDetailsPDFDelegate, this.ongetCashSegmentDetailsPDFCompletedDelegate, userState);
        }

        public void getClientTransDtlsPDF(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            base.Channel.getClientTransDtlsPDF(tcClientFile, objNotionalProfitLoss);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetClientTransDtlsPDF(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetClientTransDtlsPDF(tcClientFile, objNotionalProfitLoss, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetClientTransDtlsPDF(System.IAsyncResult result) {
            base.Channel.EndgetClientTransDtlsPDF(result);
        }

        private System.IAsyncResult OnBegingetClientTransDtlsPDF(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string tcClientFile = ((string)(inValues[0]));
            Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss = ((Model.NotionalPrfLossFilterCriteria)(inValues[1]));
            return this.BegingetClientTransDtlsPDF(tcClientFile, objNotionalProfitLoss, callback, asyncState);
        }

        private object[] OnEndgetClientTransDtlsPDF(System.IAsyncResult result) {
            this.EndgetClientTransDtlsPDF(result);
            return null;
        }

        private void OngetClientTransDtlsPDFCompleted(object state) {
            if ((this.getClientTransDtlsPDFCompletedHandler != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getClientTransDtlsPDFCompletedHandler(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        public void getClientTransDtlsPDFAsync(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            this.getClientTransDtlsPDFAsync(tcClientFile, objNotionalProfitLoss, null);
        }

        public void getClientTransDtlsPDFAsync(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState) {
            if ((this.onBegingetClientTransDtlsPDFDelegate == null)) {
                this.onBegingetClientTransDtlsPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetClientTransDtlsPDF);
            }
            if ((this.onEndgetClientTransDtlsPDFDelegate == null)) {
                this.onEndgetClientTransDtlsPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetClientTransDtlsPDF);
            }
            if ((this.ongetClientTransDtlsPDFCompletedDelegate == null)) {
                this.ongetClientTransDtlsPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetClientTransDtlsPDFCompleted);
            }
            base.InvokeAsync(this.onBegingetClientTransDtlsPDFDelegate, new object[] {
                        tcClientFile,
                        objNotionalProfitLoss,}, this.onEndgetClientTransDtlsPDFDelegate, this.ongetClientTransDtlsPDFCompletedDelegate, userState);
        }

        public void getNotionalProfitLossPDF(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            base.Channel.getNotionalProfitLossPDF(tcClientFile, objNotionalProfitLoss);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetNotionalProfitLossPDF(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetNotionalProfitLossPDF(tcClientFile, objNotionalProfitLoss, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetNotionalProfitLossPDF(System.IAsyncResult result) {
            base.Channel.EndgetNotionalProfitLossPDF(result);
        }

        private System.IAsyncResult OnBegingetNotionalProfitLossPDF(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string tcClientFile = ((string)(inValues[0]));
            Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss = ((Model.NotionalPrfLossFilterCriteria)(inValues[1]));
            return this.BegingetNotionalProfitLossPDF(tcClientFile, objNotionalProfitLoss, callback, asyncState);
        }

        private object[] OnEndgetNotionalProfitLossPDF(System.IAsyncResult result) {
            this.EndgetNotionalProfitLossPDF(result);
            return null;
        }

        private void OngetNotionalProfitLossPDFCompleted(object state) {
            if ((this.getNotionalProfitLossPDFCompletedHandler != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getNotionalProfitLossPDFCompletedHandler(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        public void getNotionalProfitLossPDFAsync(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            this.getNotionalProfitLossPDFAsync(tcClientFile, objNotionalProfitLoss, null);
        }

        public void getNotionalProfitLossPDFAsync(string tcClientFile, Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState) {
            if ((this.onBegingetNotionalProfitLossPDFDelegate == null)) {
                this.onBegingetNotionalProfitLossPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetNotionalProfitLossPDF);
            }
            if ((this.onEndgetNotionalProfitLossPDFDelegate == null)) {
                this.onEndgetNotionalProfitLossPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetNotionalProfitLossPDF);
            }
            if ((this.ongetNotionalProfitLossPDFCompletedDelegate == null)) {
                this.ongetNotionalProfitLossPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetNotionalProfitLossPDFCompleted);
            }
            base.InvokeAsync(this.onBegingetNotionalProfitLossPDFDelegate, new object[] {
                        tcClientFile,
                        objNotionalProfitLoss,}, this.onEndgetNotionalProfitLossPDFDelegate, this.ongetNotionalProfitLossPDFCompletedDelegate, userState);
        }

        public void getCashSegmentCostBasisPDF(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcSubstring, string tchavingfilter, string tcFirmFilter, int tnMarkethistory, System.DateTime tdMarketdate, int EntireClients, string FileExt, string OptType, string OptionName, string tcProductfilter, int tnShowpendingtrades) {
            base.Channel.getCashSegmentCostBasisPDF(tcClientFile, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcSubstring, tchavingfilter, tcFirmFilter, tnMarkethistory, tdMarketdate, EntireClients, FileExt, OptType, OptionName, tcProductfilter, tnShowpendingtrades);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetCashSegmentCostBasisPDF(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcSubstring, string tchavingfilter, string tcFirmFilter, int tnMarkethistory, System.DateTime tdMarketdate, int EntireClients, string FileExt, string OptType, string OptionName, string tcProductfilter, int tnShowpendingtrades, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetCashSegmentCostBasisPDF(tcClientFile, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcSubstring, tchavingfilter, tcFirmFilter, tnMarkethistory, tdMarketdate, EntireClients, FileExt, OptType, OptionName, tcProductfilter, tnShowpendingtrades, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetCashSegmentCostBasisPDF(System.IAsyncResult result) {
            base.Channel.EndgetCashSegmentCostBasisPDF(result);
        }

        private System.IAsyncResult OnBegingetCashSegmentCostBasisPDF(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string tcClientFile = ((string)(inValues[0]));
            int tnEntireExchange = ((int)(inValues[1]));
            string tcEXchangeCode = ((string)(inValues[2]));
            int tnEntirebooktype = ((int)(inValues[3]));
            string tcBooktypeCode = ((string)(inValues[4]));
            int tnStartsettlement = ((int)(inValues[5]));
            int tnEndsettlement = ((int)(inValues[6]));
            System.DateTime tdStartdate = ((System.DateTime)(inValues[7]));
            System.DateTime tdEnddate = ((System.DateTime)(inValues[8]));
            int tnIgnorefirmnumber = ((int)(inValues[9]));
            int tnAngleselection = ((int)(inValues[10]));
            int tnDatasessionid = ((int)(inValues[11]));
            string tcBackend = ((string)(inValues[12]));
            string tcClientfilter = ((string)(inValues[13]));
            string tcSubstring = ((string)(inValues[14]));
            string tchavingfilter = ((string)(inValues[15]));
            string tcFirmFilter = ((string)(inValues[16]));
            int tnMarkethistory = ((int)(inValues[17]));
            System.DateTime tdMarketdate = ((System.DateTime)(inValues[18]));
            int EntireClients = ((int)(inValues[19]));
            string FileExt = ((string)(inValues[20]));
            string OptType = ((string)(inValues[21]));
            string OptionName = ((string)(inValues[22]));
            string tcProductfilter = ((string)(inValues[23]));
            int tnShowpendingtrades = ((int)(inValues[24]));
            return this.BegingetCashSegmentCostBasisPDF(tcClientFile, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcSubstring, tchavingfilter, tcFirmFilter, tnMarkethistory, tdMarketdate, EntireClients, FileExt, OptType, OptionName, tcProductfilter, tnShowpendingtrades, callback, asyncState);
        }

        private object[] OnEndgetCashSegmentCostBasisPDF(System.IAsyncResult result) {
            this.EndgetCashSegmentCostBasisPDF(result);
            return null;
        }

        private void OngetCashSegmentCostBasisPDFCompleted(object state) {
            if ((this.getCashSegmentCostBasisPDFCompletedHandler != null)) {
                System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IReportProgressService>.InvokeAsyncCompletedEventArgs)(state));
                this.getCashSegmentCostBasisPDFCompletedHandler(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        public void getCashSegmentCostBasisPDFAsync(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcSubstring, string tchavingfilter, string tcFirmFilter, int tnMarkethistory, System.DateTime tdMarketdate, int EntireClients, string FileExt, string OptType, string OptionName, string tcProductfilter, int tnShowpendingtrades) {
            this.getCashSegmentCostBasisPDFAsync(tcClientFile, tnEntireExchange, tcEXchangeCode, tnEntirebooktype, tcBooktypeCode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcClientfilter, tcSubstring, tchavingfilter, tcFirmFilter, tnMarkethistory, tdMarketdate, EntireClients, FileExt, OptType, OptionName, tcProductfilter, tnShowpendingtrades, null);
        }

        public void getCashSegmentCostBasisPDFAsync(string tcClientFile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcSubstring, string tchavingfilter, string tcFirmFilter, int tnMarkethistory, System.DateTime tdMarketdate, int EntireClients, string FileExt, string OptType, string OptionName, string tcProductfilter, int tnShowpendingtrades, object userState) {
            if ((this.onBegingetCashSegmentCostBasisPDFDelegate == null)) {
                this.onBegingetCashSegmentCostBasisPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.BeginOperationDelegate(this.OnBegingetCashSegmentCostBasisPDF);
            }
            if ((this.onEndgetCashSegmentCostBasisPDFDelegate == null)) {
                this.onEndgetCashSegmentCostBasisPDFDelegate = new System.ServiceModel.ClientBase<IReportProgressService>.EndOperationDelegate(this.OnEndgetCashSegmentCostBasisPDF);
            }
            if ((this.ongetCashSegmentCostBasisPDFCompletedDelegate == null)) {
                this.ongetCashSegmentCostBasisPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetCashSegmentCostBasisPDFCompleted);
            }
            base.InvokeAsync(this.onBegingetCashSegmentCostBasisPDFDelegate, new object[] {
                        tcClientFile,
                        tnEntireExchange,
                        tcEXchangeCode,
                        tnEntirebooktype,
                        tcBooktypeCode,
                        tnStartsettlement,
                        tnEndsettlement,
                        tdStartdate,
                        tdEnddate,
                        tnIgnorefirmnumber,
                        tnAngleselection,
                        tnDatasessionid,
                        tcBackend,
                        tcClientfilter,
                        tcSubstring,
                        tchavingfilter,
                        tcFirmFilter,
                        tnMarkethistory,
                        tdMarketdate,
                        EntireClients,
                        FileExt,
                        OptType,
                        OptionName,
                        tcProductfilter,
                        tnShowpendingtrades,}, this.onEndgetCashSegmentCostBasisPDFDelegate, this.ongetCashSegmentCostBasisPDFCompletedDelegate, userState);
        }

        public void GeneratePdf(string FileName, string Date, System.Collections.Generic.List<string> DataFile, string AlterNateColor, int pMCSFormat, System.Collections.Generic.List<string> Parameters, string vFinanceBalFilePath, int tnGSTContract, string tcExchange, int tnOriginalCopy, int tnSingleHeader, string tcDigitalprovider, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear) {
            base.Channel.GeneratePdf(FileName, Date, DataFile, AlterNateColor, pMCSFormat, Parameters, vFinanceBalFilePath, tnGSTContract, tcExchange, tnOriginalCopy, tnSingleHeader, tcDigitalprovider, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGeneratePdf(string FileName, string Date, System.Collections.Generic.List<string> DataFile, string AlterNateColor, int pMCSFormat, System.Collections.Generic.List<string> Parameters, string vFinanceBalFilePath, int tnGSTContract, string tcExchange, int tnOriginalCopy, int tnSingleHeader, string tcDigitalprovider, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGeneratePdf(FileName, Date, DataFile, AlterNateColor, pMCSFormat, Parameters, vFinanceBalFilePath, tnGSTContract, tcExchange, tnOriginalCopy, tnSingleHeader, tcDigitalprovider, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndGeneratePdf(System.IAsyncResult result) {
            base.Channel.EndGeneratePdf(result);
        }
    }
}
