namespace FenraTo.DuplexProxy {
    [System.Diagnostics.DebuggerStepThrough]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class DuplexServiceClient : System.ServiceModel.DuplexClientBase<DuplexService>, DuplexService {
        
        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginMarginclientdigitallistDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndMarginclientdigitallistDelegate;
        
        private System.Threading.SendOrPostCallback onMarginclientdigitallistCompletedDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginMarginexcircallPDFDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndMarginexcircallPDFDelegate;
        
        private System.Threading.SendOrPostCallback onMarginexcircallPDFCompletedDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginCreateMarginBillDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndCreateMarginBillDelegate;
        
        private System.Threading.SendOrPostCallback onCreateMarginBillCompletedDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginSendMarginStatusMailDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndSendMarginStatusMailDelegate;
        
        private System.Threading.SendOrPostCallback onSendMarginStatusMailCompletedDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginderivativescontractPDFDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndderivativescontractPDFDelegate;
        
        private System.Threading.SendOrPostCallback onderivativescontractPDFCompletedDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginderivativescontractFinalPDFDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndderivativescontractFinalPDFDelegate;
        
        private System.Threading.SendOrPostCallback onderivativescontractFinalPDFCompletedDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginSendContractReportMailDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndSendContractReportMailDelegate;
        
        private System.Threading.SendOrPostCallback onSendContractReportMailCompletedDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginDownloadFileDelegate;
        
        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndDownloadFileDelegate;
        
        private System.Threading.SendOrPostCallback onDownloadFileCompletedDelegate;
        
        public DuplexServiceClient(System.ServiceModel.InstanceContext callbackInstance) : 
                base(callbackInstance) {
        }
        
        public DuplexServiceClient(System.ServiceModel.InstanceContext callbackInstance, string endpointConfigurationName) : 
                base(callbackInstance, endpointConfigurationName) {
        }
        
        public DuplexServiceClient(System.ServiceModel.InstanceContext callbackInstance, string endpointConfigurationName, string remoteAddress) : 
                base(callbackInstance, endpointConfigurationName, remoteAddress) {
        }
        
        public DuplexServiceClient(System.ServiceModel.InstanceContext callbackInstance, string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(callbackInstance, endpointConfigurationName, remoteAddress) {
        }
        
        public DuplexServiceClient(System.ServiceModel.InstanceContext callbackInstance, System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(callbackInstance, binding, remoteAddress) {
        }
        
        public event System.EventHandler<MarginclientdigitallistCompletedEventArgs> MarginclientdigitallistCompleted;

        public event System.EventHandler<MarginexcircallPDFCompletedEventArgs> MarginexcircallPDFCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CreateMarginBillCompleted;

        public event System.EventHandler<SendMarginStatusMailCompletedEventArgs> SendMarginStatusMailCompleted;

        public event System.EventHandler<derivativescontractPDFCompletedEventArgs> derivativescontractPDFCompleted;

        public event System.EventHandler<derivativescontractFinalPDFCompletedEventArgs> derivativescontractFinalPDFCompleted;

        public event System.EventHandler<SendContractReportMailCompletedEventArgs> SendContractReportMailCompleted;

        public event System.EventHandler<DownloadFileCompletedEventArgs> DownloadFileCompleted;

        public Model.clsZipFile Marginclientdigitallist(System.DateTime tdTransactiondate, System.DateTime tdTranlessdate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, int tnExcludeeconfirm, string tcDigitalprovider, string tcFilepath, string ExistingZipFileName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, System.DateTime tdVardate, int tnSegment) {
            return base.Channel.Marginclientdigitallist(tdTransactiondate, tdTranlessdate, tnAngleselection, tnDatasessionid, tcClientfilter, tcClientnamefilter, tnExcludeeconfirm, tcDigitalprovider, tcFilepath, ExistingZipFileName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tdVardate, tnSegment);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginMarginclientdigitallist(System.DateTime tdTransactiondate, System.DateTime tdTranlessdate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, int tnExcludeeconfirm, string tcDigitalprovider, string tcFilepath, string ExistingZipFileName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, System.DateTime tdVardate, int tnSegment, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginMarginclientdigitallist(tdTransactiondate, tdTranlessdate, tnAngleselection, tnDatasessionid, tcClientfilter, tcClientnamefilter, tnExcludeeconfirm, tcDigitalprovider, tcFilepath, ExistingZipFileName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tdVardate, tnSegment, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndMarginclientdigitallist(System.IAsyncResult result) {
            return base.Channel.EndMarginclientdigitallist(result);
        }
        
        private System.IAsyncResult OnBeginMarginclientdigitallist(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.DateTime tdTransactiondate = ((System.DateTime)(inValues[0]));
            System.DateTime tdTranlessdate = ((System.DateTime)(inValues[1]));
            int tnAngleselection = ((int)(inValues[2]));
            int tnDatasessionid = ((int)(inValues[3]));
            string tcClientfilter = ((string)(inValues[4]));
            string tcClientnamefilter = ((string)(inValues[5]));
            int tnExcludeeconfirm = ((int)(inValues[6]));
            string tcDigitalprovider = ((string)(inValues[7]));
            string tcFilepath = ((string)(inValues[8]));
            string ExistingZipFileName = ((string)(inValues[9]));
            int tnPrintonlybounced = ((int)(inValues[10]));
            int tnPrintonlyFailures = ((int)(inValues[11]));
            int tnIgnoreinstitution = ((int)(inValues[12]));
            System.DateTime tdVardate = ((System.DateTime)(inValues[13]));
            int tnSegment = ((int)(inValues[14]));
            return this.BeginMarginclientdigitallist(tdTransactiondate, tdTranlessdate, tnAngleselection, tnDatasessionid, tcClientfilter, tcClientnamefilter, tnExcludeeconfirm, tcDigitalprovider, tcFilepath, ExistingZipFileName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tdVardate, tnSegment, callback, asyncState);
        }
        
        private object[] OnEndMarginclientdigitallist(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndMarginclientdigitallist(result);
            return new object[] {
                    retVal};
        }
        
        private void OnMarginclientdigitallistCompleted(object state) {
            if ((this.MarginclientdigitallistCompleted != null)) {
                System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.MarginclientdigitallistCompleted(this, new MarginclientdigitallistCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void MarginclientdigitallistAsync(System.DateTime tdTransactiondate, System.DateTime tdTranlessdate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, int tnExcludeeconfirm, string tcDigitalprovider, string tcFilepath, string ExistingZipFileName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, System.DateTime tdVardate, int tnSegment) {
            this.MarginclientdigitallistAsync(tdTransactiondate, tdTranlessdate, tnAngleselection, tnDatasessionid, tcClientfilter, tcClientnamefilter, tnExcludeeconfirm, tcDigitalprovider, tcFilepath, ExistingZipFileName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tdVardate, tnSegment, null);
        }
        
        public void MarginclientdigitallistAsync(System.DateTime tdTransactiondate, System.DateTime tdTranlessdate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, int tnExcludeeconfirm, string tcDigitalprovider, string tcFilepath, string ExistingZipFileName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, System.DateTime tdVardate, int tnSegment, object userState) {
            if ((this.onBeginMarginclientdigitallistDelegate == null)) {
                this.onBeginMarginclientdigitallistDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginMarginclientdigitallist);
            }
            if ((this.onEndMarginclientdigitallistDelegate == null)) {
                this.onEndMarginclientdigitallistDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndMarginclientdigitallist);
            }
            if ((this.onMarginclientdigitallistCompletedDelegate == null)) {
                this.onMarginclientdigitallistCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnMarginclientdigitallistCompleted);
            }
            base.InvokeAsync(this.onBeginMarginclientdigitallistDelegate, new object[] {
                        tdTransactiondate,
                        tdTranlessdate,
                        tnAngleselection,
                        tnDatasessionid,
                        tcClientfilter,
                        tcClientnamefilter,
                        tnExcludeeconfirm,
                        tcDigitalprovider,
                        tcFilepath,
                        ExistingZipFileName,
                        tnPrintonlybounced,
                        tnPrintonlyFailures,
                        tnIgnoreinstitution,
                        tdVardate,
                        tnSegment}, this.onEndMarginclientdigitallistDelegate, this.onMarginclientdigitallistCompletedDelegate, userState);
        }
        
        public void CreateMarginBill(System.DateTime tdTodaydate, System.DateTime tdEnddate, System.DateTime tdVardate, System.DateTime tdBentopooldate, int tnAngleselection, string ReportName, string tcClientfilter, string tcMainstring, string tcSubstring, string tcClispecfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, int tnMasterstock, string tcClientNameFilter, int tnExcludeEConfirmation, string FileMiddleName, int p22, string tcOutputFormat, string RptLocation, string p25, string p26, int p27, int tnIncludelasclientstock, int tnCliforshortstockdays, int Create, int tntnBenToPoolActual, System.DateTime tdBentopoolenddate, string p33, string p34) {
            base.Channel.CreateMarginBill(tdTodaydate, tdEnddate, tdVardate, tdBentopooldate, tnAngleselection, ReportName, tcClientfilter, tcMainstring, tcSubstring, tcClispecfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tnMasterstock, tcClientNameFilter, tnExcludeEConfirmation, FileMiddleName, p22, tcOutputFormat, RptLocation, p25, p26, p27, tnIncludelasclientstock, tnCliforshortstockdays, Create, tntnBenToPoolActual, tdBentopoolenddate, p33, p34);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginCreateMarginBill(System.DateTime tdTodaydate, System.DateTime tdEnddate, System.DateTime tdVardate, System.DateTime tdBentopooldate, int tnAngleselection, string ReportName, string tcClientfilter, string tcMainstring, string tcSubstring, string tcClispecfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, int tnMasterstock, string tcClientNameFilter, int tnExcludeEConfirmation, string FileMiddleName, int p22, string tcOutputFormat, string RptLocation, string p25, string p26, int p27, int tnIncludelasclientstock, int tnCliforshortstockdays, int Create, int tntnBenToPoolActual, System.DateTime tdBentopoolenddate, string p33, string p34, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCreateMarginBill(tdTodaydate, tdEnddate, tdVardate, tdBentopooldate, tnAngleselection, ReportName, tcClientfilter, tcMainstring, tcSubstring, tcClispecfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tnMasterstock, tcClientNameFilter, tnExcludeEConfirmation, FileMiddleName, p22, tcOutputFormat, RptLocation, p25, p26, p27, tnIncludelasclientstock, tnCliforshortstockdays, Create, tntnBenToPoolActual, tdBentopoolenddate, p33, p34, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndCreateMarginBill(System.IAsyncResult result) {
            base.Channel.EndCreateMarginBill(result);
        }
        
        private System.IAsyncResult OnBeginCreateMarginBill(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.DateTime tdTodaydate = ((System.DateTime)(inValues[0]));
            System.DateTime tdEnddate = ((System.DateTime)(inValues[1]));
            System.DateTime tdVardate = ((System.DateTime)(inValues[2]));
            System.DateTime tdBentopooldate = ((System.DateTime)(inValues[3]));
            int tnAngleselection = ((int)(inValues[4]));
            string ReportName = ((string)(inValues[5]));
            string tcClientfilter = ((string)(inValues[6]));
            string tcMainstring = ((string)(inValues[7]));
            string tcSubstring = ((string)(inValues[8]));
            string tcClispecfilter = ((string)(inValues[9]));
            int tnIncludePoastocks = ((int)(inValues[10]));
            int tnScripvarmargin = ((int)(inValues[11]));
            int tnPersonalstocks = ((int)(inValues[12]));
            System.DateTime tdT1receiptsdate = ((System.DateTime)(inValues[13]));
            int tnClearbalance = ((int)(inValues[14]));
            int tnEntireexchange = ((int)(inValues[15]));
            string tcExchangetype = ((string)(inValues[16]));
            System.DateTime tdMarketdate = ((System.DateTime)(inValues[17]));
            int tnMasterstock = ((int)(inValues[18]));
            string tcClientNameFilter = ((string)(inValues[19]));
            int tnExcludeEConfirmation = ((int)(inValues[20]));
            string FileMiddleName = ((string)(inValues[21]));
            int p22 = ((int)(inValues[22]));
            string tcOutputFormat = ((string)(inValues[23]));
            string RptLocation = ((string)(inValues[24]));
            string p25 = ((string)(inValues[25]));
            string p26 = ((string)(inValues[26]));
            int p27 = ((int)(inValues[27]));
            int tnIncludelasclientstock = ((int)(inValues[28]));
            int tnCliforshortstockdays = ((int)(inValues[29]));
            int Create = ((int)(inValues[30]));
            int tntnBenToPoolActual = ((int)(inValues[31]));
            System.DateTime tdBentopoolenddate = ((System.DateTime)(inValues[32]));
            string p33 = ((string)(inValues[33]));
            string p34 = ((string)(inValues[34]));
            return this.BeginCreateMarginBill(tdTodaydate, tdEnddate, tdVardate, tdBentopooldate, tnAngleselection, ReportName, tcClientfilter, tcMainstring, tcSubstring, tcClispecfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tnMasterstock, tcClientNameFilter, tnExcludeEConfirmation, FileMiddleName, p22, tcOutputFormat, RptLocation, p25, p26, p27, tnIncludelasclientstock, tnCliforshortstockdays, Create, tntnBenToPoolActual, tdBentopoolenddate, p33, p34, callback, asyncState);
        }
        
        private object[] OnEndCreateMarginBill(System.IAsyncResult result) {
            this.EndCreateMarginBill(result);
            return null;
        }
        
        private void OnCreateMarginBillCompleted(object state) {
            if ((this.CreateMarginBillCompleted != null)) {
                System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.CreateMarginBillCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        public void CreateMarginBillAsync(System.DateTime tdTodaydate, System.DateTime tdEnddate, System.DateTime tdVardate, System.DateTime tdBentopooldate, int tnAngleselection, string ReportName, string tcClientfilter, string tcMainstring, string tcSubstring, string tcClispecfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, int tnMasterstock, string tcClientNameFilter, int tnExcludeEConfirmation, string FileMiddleName, int p22, string tcOutputFormat, string RptLocation, string p25, string p26, int p27, int tnIncludelasclientstock, int tnCliforshortstockdays, int Create, int tntnBenToPoolActual, System.DateTime tdBentopoolenddate, string p33, string p34) {
            this.CreateMarginBillAsync(tdTodaydate, tdEnddate, tdVardate, tdBentopooldate, tnAngleselection, ReportName, tcClientfilter, tcMainstring, tcSubstring, tcClispecfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tnMasterstock, tcClientNameFilter, tnExcludeEConfirmation, FileMiddleName, p22, tcOutputFormat, RptLocation, p25, p26, p27, tnIncludelasclientstock, tnCliforshortstockdays, Create, tntnBenToPoolActual, tdBentopoolenddate, p33, p34, null);
        }
        
        public void CreateMarginBillAsync(System.DateTime tdTodaydate, System.DateTime tdEnddate, System.DateTime tdVardate, System.DateTime tdBentopooldate, int tnAngleselection, string ReportName, string tcClientfilter, string tcMainstring, string tcSubstring, string tcClispecfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, int tnMasterstock, string tcClientNameFilter, int tnExcludeEConfirmation, string FileMiddleName, int p22, string tcOutputFormat, string RptLocation, string p25, string p26, int p27, int tnIncludelasclientstock, int tnCliforshortstockdays, int Create, int tntnBenToPoolActual, System.DateTime tdBentopoolenddate, string p33, string p34, object userState) {
            if ((this.onBeginCreateMarginBillDelegate == null)) {
                this.onBeginCreateMarginBillDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginCreateMarginBill);
            }
            if ((this.onEndCreateMarginBillDelegate == null)) {
                this.onEndCreateMarginBillDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndCreateMarginBill);
            }
            if ((this.onCreateMarginBillCompletedDelegate == null)) {
                this.onCreateMarginBillCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCreateMarginBillCompleted);
            }
            base.InvokeAsync(this.onBeginCreateMarginBillDelegate, new object[] {
                        tdTodaydate,
                        tdEnddate,
                        tdVardate,
                        tdBentopooldate,
                        tnAngleselection,
                        ReportName,
                        tcClientfilter,
                        tcMainstring,
                        tcSubstring,
                        tcClispecfilter,
                        tnIncludePoastocks,
                        tnScripvarmargin,
                        tnPersonalstocks,
                        tdT1receiptsdate,
                        tnClearbalance,
                        tnEntireexchange,
                        tcExchangetype,
                        tdMarketdate,
                        tnMasterstock,
                        tcClientNameFilter,
                        tnExcludeEConfirmation,
                        FileMiddleName,
                        p22,
                        tcOutputFormat,
                        RptLocation,
                        p25,
                        p26,
                        p27,
                        tnIncludelasclientstock,
                        tnCliforshortstockdays,
                        Create,
                        tntnBenToPoolActual,
                        tdBentopoolenddate,
                        p33,
                        p34}, this.onEndCreateMarginBillDelegate, this.onCreateMarginBillCompletedDelegate, userState);
        }

        public System.Collections.Generic.List<string> MarginexcircallPDF(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, string reportTypeName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnSegment, System.Collections.Generic.List<string> XmlFileList, bool WhatsAppCall) {
            return base.Channel.MarginexcircallPDF(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, reportTypeName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnSegment, XmlFileList, WhatsAppCall);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginMarginexcircallPDF(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, string reportTypeName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnSegment, System.Collections.Generic.List<string> XmlFileList, bool WhatsAppCall, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginMarginexcircallPDF(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, reportTypeName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnSegment, XmlFileList, WhatsAppCall, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<string> EndMarginexcircallPDF(System.IAsyncResult result) {
            return base.Channel.EndMarginexcircallPDF(result);
        }
        
        private System.IAsyncResult OnBeginMarginexcircallPDF(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int tnLatestcircular = ((int)(inValues[0]));
            System.DateTime tdEnddate = ((System.DateTime)(inValues[1]));
            string tcMainstring = ((string)(inValues[2]));
            string tcSubstring = ((string)(inValues[3]));
            string tcClispecfilter = ((string)(inValues[4]));
            System.DateTime tdTodaydate = ((System.DateTime)(inValues[5]));
            System.DateTime tdBentopooldate = ((System.DateTime)(inValues[6]));
            int tnAngleselection = ((int)(inValues[7]));
            string tcClientfilter = ((string)(inValues[8]));
            int tnIncludePoastocks = ((int)(inValues[9]));
            int tnScripvarmargin = ((int)(inValues[10]));
            int tnPersonalstocks = ((int)(inValues[11]));
            System.DateTime tdT1receiptsdate = ((System.DateTime)(inValues[12]));
            int tnClearbalance = ((int)(inValues[13]));
            int tnEntireexchange = ((int)(inValues[14]));
            string tcExchangetype = ((string)(inValues[15]));
            System.DateTime tdMarketdate = ((System.DateTime)(inValues[16]));
            System.DateTime tdVardate = ((System.DateTime)(inValues[17]));
            int tnMasterstock = ((int)(inValues[18]));
            string tcClientNameFilter = ((string)(inValues[19]));
            int tnExcludeeconfirm = ((int)(inValues[20]));
            string FileMiddleName = ((string)(inValues[21]));
            int tnCustomreport = ((int)(inValues[22]));
            string reportTypeName = ((string)(inValues[23]));
            int tnPrintonlybounced = ((int)(inValues[24]));
            int tnPrintonlyFailures = ((int)(inValues[25]));
            int tnIgnoreinstitution = ((int)(inValues[26]));
            int tnMasterAsAddition = ((int)(inValues[27]));
            int tnBenToPoolActual = ((int)(inValues[28]));
            int tnSegment = ((int)(inValues[29]));
            System.Collections.Generic.List<string> XmlFileList = ((System.Collections.Generic.List<string>)(inValues[30]));
            bool WhatsAppCall = ((bool)(inValues[31]));
            return this.BeginMarginexcircallPDF(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, reportTypeName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnSegment, XmlFileList, WhatsAppCall, callback, asyncState);
        }
        
        private object[] OnEndMarginexcircallPDF(System.IAsyncResult result) {
            System.Collections.Generic.List<string> retVal = this.EndMarginexcircallPDF(result);
            return new object[] {
                    retVal};
        }
        
        private void OnMarginexcircallPDFCompleted(object state) {
            if ((this.MarginexcircallPDFCompleted != null)) {
                System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.MarginexcircallPDFCompleted(this, new MarginexcircallPDFCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void MarginexcircallPDFAsync(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, string reportTypeName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnSegment, System.Collections.Generic.List<string> XmlFileList, bool WhatsAppCall) {
            this.MarginexcircallPDFAsync(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate, tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeeconfirm, FileMiddleName, tnCustomreport, reportTypeName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tnBenToPoolActual, tnSegment, XmlFileList, WhatsAppCall, null);
        }
        
        public void MarginexcircallPDFAsync(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, string reportTypeName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnSegment, System.Collections.Generic.List<string> XmlFileList, bool WhatsAppCall, object userState) {
            if ((this.onBeginMarginexcircallPDFDelegate == null)) {
                this.onBeginMarginexcircallPDFDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginMarginexcircallPDF);
            }
            if ((this.onEndMarginexcircallPDFDelegate == null)) {
                this.onEndMarginexcircallPDFDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndMarginexcircallPDF);
            }
            if ((this.onMarginexcircallPDFCompletedDelegate == null)) {
                this.onMarginexcircallPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnMarginexcircallPDFCompleted);
            }
            base.InvokeAsync(this.onBeginMarginexcircallPDFDelegate, new object[] {
                        tnLatestcircular,
                        tdEnddate,
                        tcMainstring,
                        tcSubstring,
                        tcClispecfilter,
                        tdTodaydate,
                        tdBentopooldate,
                        tnAngleselection,
                        tcClientfilter,
                        tnIncludePoastocks,
                        tnScripvarmargin,
                        tnPersonalstocks,
                        tdT1receiptsdate,
                        tnClearbalance,
                        tnEntireexchange,
                        tcExchangetype,
                        tdMarketdate,
                        tdVardate,
                        tnMasterstock,
                        tcClientNameFilter,
                        tnExcludeeconfirm,
                        FileMiddleName,
                        tnCustomreport,
                        reportTypeName,
                        tnPrintonlybounced,
                        tnPrintonlyFailures,
                        tnIgnoreinstitution,
                        tnMasterAsAddition,
                        tnBenToPoolActual,
                        tnSegment,
                        XmlFileList,
                        WhatsAppCall}, this.onEndMarginexcircallPDFDelegate, this.onMarginexcircallPDFCompletedDelegate, userState);
        }
        
        public System.Collections.Generic.List<string> SendMarginStatusMail(string reportTypeName, ref string pResult) {
            return base.Channel.SendMarginStatusMail(reportTypeName, ref pResult);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginSendMarginStatusMail(string reportTypeName, ref string pResult, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSendMarginStatusMail(reportTypeName, ref pResult, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<string> EndSendMarginStatusMail(ref string pResult, System.IAsyncResult result) {
            return base.Channel.EndSendMarginStatusMail(ref pResult, result);
        }
        
        private System.IAsyncResult OnBeginSendMarginStatusMail(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string reportTypeName = ((string)(inValues[0]));
            string pResult = ((string)(inValues[1]));
            return this.BeginSendMarginStatusMail(reportTypeName, ref pResult, callback, asyncState);
        }
        
        private object[] OnEndSendMarginStatusMail(System.IAsyncResult result) {
            string pResult = this.GetDefaultValueForInitialization<string>();
            System.Collections.Generic.List<string> retVal = this.EndSendMarginStatusMail(ref pResult, result);
            return new object[] {
                    pResult,
                    retVal};
        }
        
        private void OnSendMarginStatusMailCompleted(object state) {
            if ((this.SendMarginStatusMailCompleted != null)) {
                System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.SendMarginStatusMailCompleted(this, new SendMarginStatusMailCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void SendMarginStatusMailAsync(string reportTypeName, string pResult) {
            this.SendMarginStatusMailAsync(reportTypeName, pResult, null);
        }
        
        public void SendMarginStatusMailAsync(string reportTypeName, string pResult, object userState) {
            if ((this.onBeginSendMarginStatusMailDelegate == null)) {
                this.onBeginSendMarginStatusMailDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginSendMarginStatusMail);
            }
            if ((this.onEndSendMarginStatusMailDelegate == null)) {
                this.onEndSendMarginStatusMailDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndSendMarginStatusMail);
            }
            if ((this.onSendMarginStatusMailCompletedDelegate == null)) {
                this.onSendMarginStatusMailCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSendMarginStatusMailCompleted);
            }
            base.InvokeAsync(this.onBeginSendMarginStatusMailDelegate, new object[] {
                        reportTypeName,
                        pResult}, this.onEndSendMarginStatusMailDelegate, this.onSendMarginStatusMailCompletedDelegate, userState);
        }
        
        public Model.clsZipFile derivativescontractPDF(out string vXmlFileName, string reportTypeName, string tcExchangecode, string tcBooktypecode, string tcGroupName, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, System.Collections.Generic.List<Model.getSettlementMaster> _SelectedSettle, string UserName, string Password, string DataString, string FinancialYear, string FirmNumber, int tnIgnoreinstitution) {
            return base.Channel.derivativescontractPDF(out vXmlFileName, reportTypeName, tcExchangecode, tcBooktypecode, tcGroupName, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tcStartClientCode, tcEndClientCode, _SelectedSettle, UserName, Password, DataString, FinancialYear, FirmNumber, tnIgnoreinstitution);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginderivativescontractPDF(string reportTypeName, string tcExchangecode, string tcBooktypecode, string tcGroupName, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, System.Collections.Generic.List<Model.getSettlementMaster> _SelectedSettle, string UserName, string Password, string DataString, string FinancialYear, string FirmNumber, int tnIgnoreinstitution, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginderivativescontractPDF(reportTypeName, tcExchangecode, tcBooktypecode, tcGroupName, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tcStartClientCode, tcEndClientCode, _SelectedSettle, UserName, Password, DataString, FinancialYear, FirmNumber, tnIgnoreinstitution, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndderivativescontractPDF(out string vXmlFileName, System.IAsyncResult result) {
            return base.Channel.EndderivativescontractPDF(out vXmlFileName, result);
        }
        
        private System.IAsyncResult OnBeginderivativescontractPDF(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string reportTypeName = ((string)(inValues[0]));
            string tcExchangecode = ((string)(inValues[1]));
            string tcBooktypecode = ((string)(inValues[2]));
            string tcGroupName = ((string)(inValues[3]));
            int tnSettlement = ((int)(inValues[4]));
            string tcClientfilter = ((string)(inValues[5]));
            System.DateTime tdTransactiondate = ((System.DateTime)(inValues[6]));
            int tnPrintbouncedcontract = ((int)(inValues[7]));
            int tnOnlyfailures = ((int)(inValues[8]));
            int tnAnglselection = ((int)(inValues[9]));
            bool tlContbillcombine = ((bool)(inValues[10]));
            string tcExchangeOperation = ((string)(inValues[11]));
            string tcScripfilter = ((string)(inValues[12]));
            int tnSortorder = ((int)(inValues[13]));
            int tnEntirecontract = ((int)(inValues[14]));
            double tnStartcontractno = ((double)(inValues[15]));
            double tnEndcontractno = ((double)(inValues[16]));
            int tnIgnoresubbroker = ((int)(inValues[17]));
            int tnIgnoreeconfirm = ((int)(inValues[18]));
            int tnIgnoreFamily = ((int)(inValues[19]));
            string tcCliinstfilter = ((string)(inValues[20]));
            string tcStartClientCode = ((string)(inValues[21]));
            string tcEndClientCode = ((string)(inValues[22]));
            System.Collections.Generic.List<Model.getSettlementMaster> _SelectedSettle = ((System.Collections.Generic.List<Model.getSettlementMaster>)(inValues[23]));
            string UserName = ((string)(inValues[24]));
            string Password = ((string)(inValues[25]));
            string DataString = ((string)(inValues[26]));
            string FinancialYear = ((string)(inValues[27]));
            string FirmNumber = ((string)(inValues[28]));
            int tnIgnoreinstitution = ((int)(inValues[29]));
            return this.BeginderivativescontractPDF(reportTypeName, tcExchangecode, tcBooktypecode, tcGroupName, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tcStartClientCode, tcEndClientCode, _SelectedSettle, UserName, Password, DataString, FinancialYear, FirmNumber, tnIgnoreinstitution, callback, asyncState);
        }
        
        private object[] OnEndderivativescontractPDF(System.IAsyncResult result) {
            string vXmlFileName = this.GetDefaultValueForInitialization<string>();
            Model.clsZipFile retVal = this.EndderivativescontractPDF(out vXmlFileName, result);
            return new object[] {
                    vXmlFileName,
                    retVal};
        }
        
        private void OnderivativescontractPDFCompleted(object state) {
            if ((this.derivativescontractPDFCompleted != null)) {
                System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.derivativescontractPDFCompleted(this, new derivativescontractPDFCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void derivativescontractPDFAsync(string reportTypeName, string tcExchangecode, string tcBooktypecode, string tcGroupName, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, System.Collections.Generic.List<Model.getSettlementMaster> _SelectedSettle, string UserName, string Password, string DataString, string FinancialYear, string FirmNumber, int tnIgnoreinstitution) {
            this.derivativescontractPDFAsync(reportTypeName, tcExchangecode, tcBooktypecode, tcGroupName, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcExchangeOperation, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tcStartClientCode, tcEndClientCode, _SelectedSettle, UserName, Password, DataString, FinancialYear, FirmNumber, tnIgnoreinstitution, null);
        }
        
        public void derivativescontractPDFAsync(string reportTypeName, string tcExchangecode, string tcBooktypecode, string tcGroupName, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, System.Collections.Generic.List<Model.getSettlementMaster> _SelectedSettle, string UserName, string Password, string DataString, string FinancialYear, string FirmNumber, int tnIgnoreinstitution, object userState) {
            if ((this.onBeginderivativescontractPDFDelegate == null)) {
                this.onBeginderivativescontractPDFDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginderivativescontractPDF);
            }
            if ((this.onEndderivativescontractPDFDelegate == null)) {
                this.onEndderivativescontractPDFDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndderivativescontractPDF);
            }
            if ((this.onderivativescontractPDFCompletedDelegate == null)) {
                this.onderivativescontractPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnderivativescontractPDFCompleted);
            }
            base.InvokeAsync(this.onBeginderivativescontractPDFDelegate, new object[] {
                        reportTypeName,
                        tcExchangecode,
                        tcBooktypecode,
                        tcGroupName,
                        tnSettlement,
                        tcClientfilter,
                        tdTransactiondate,
                        tnPrintbouncedcontract,
                        tnOnlyfailures,
                        tnAnglselection,
                        tlContbillcombine,
                        tcExchangeOperation,
                        tcScripfilter,
                        tnSortorder,
                        tnEntirecontract,
                        tnStartcontractno,
                        tnEndcontractno,
                        tnIgnoresubbroker,
                        tnIgnoreeconfirm,
                        tnIgnoreFamily,
                        tcCliinstfilter,
                        tcStartClientCode,
                        tcEndClientCode,
                        _SelectedSettle,
                        UserName,
                        Password,
                        DataString,
                        FinancialYear,
                        FirmNumber,
                        tnIgnoreinstitution}, this.onEndderivativescontractPDFDelegate, this.onderivativescontractPDFCompletedDelegate, userState);
        }
        
        public System.Collections.Generic.List<string> derivativescontractFinalPDF(string reportTypeName, System.Collections.Generic.List<string> vXmlFileName) {
            return base.Channel.derivativescontractFinalPDF(reportTypeName, vXmlFileName);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginderivativescontractFinalPDF(string reportTypeName, System.Collections.Generic.List<string> vXmlFileName, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginderivativescontractFinalPDF(reportTypeName, vXmlFileName, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<string> EndderivativescontractFinalPDF(System.IAsyncResult result) {
            return base.Channel.EndderivativescontractFinalPDF(result);
        }
        
        private System.IAsyncResult OnBeginderivativescontractFinalPDF(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string reportTypeName = ((string)(inValues[0]));
            System.Collections.Generic.List<string> vXmlFileName = ((System.Collections.Generic.List<string>)(inValues[1]));
            return this.BeginderivativescontractFinalPDF(reportTypeName, vXmlFileName, callback, asyncState);
        }
        
        private object[] OnEndderivativescontractFinalPDF(System.IAsyncResult result) {
            System.Collections.Generic.List<string> retVal = this.EndderivativescontractFinalPDF(result);
            return new object[] {
                    retVal};
        }
        
        private void OnderivativescontractFinalPDFCompleted(object state) {
            if ((this.derivativescontractFinalPDFCompleted != null)) {
                System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.derivativescontractFinalPDFCompleted(this, new derivativescontractFinalPDFCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void derivativescontractFinalPDFAsync(string reportTypeName, System.Collections.Generic.List<string> vXmlFileName) {
            this.derivativescontractFinalPDFAsync(reportTypeName, vXmlFileName, null);
        }
        
        public void derivativescontractFinalPDFAsync(string reportTypeName, System.Collections.Generic.List<string> vXmlFileName, object userState) {
            if ((this.onBeginderivativescontractFinalPDFDelegate == null)) {
                this.onBeginderivativescontractFinalPDFDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginderivativescontractFinalPDF);
            }
            if ((this.onEndderivativescontractFinalPDFDelegate == null)) {
                this.onEndderivativescontractFinalPDFDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndderivativescontractFinalPDF);
            }
            if ((this.onderivativescontractFinalPDFCompletedDelegate == null)) {
                this.onderivativescontractFinalPDFCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnderivativescontractFinalPDFCompleted);
            }
            base.InvokeAsync(this.onBeginderivativescontractFinalPDFDelegate, new object[] {
                        reportTypeName,
                        vXmlFileName}, this.onEndderivativescontractFinalPDFDelegate, this.onderivativescontractFinalPDFCompletedDelegate, userState);
        }

        public string SendContractReportMail(string reportTypeName, ref string pResult) {
            return base.Channel.SendContractReportMail(reportTypeName, ref pResult);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginSendContractReportMail(string reportTypeName, ref string pResult, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSendContractReportMail(reportTypeName, ref pResult, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndSendContractReportMail(ref string pResult, System.IAsyncResult result) {
            return base.Channel.EndSendContractReportMail(ref pResult, result);
        }
        
        private System.IAsyncResult OnBeginSendContractReportMail(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string reportTypeName = ((string)(inValues[0]));
            string pResult = ((string)(inValues[1]));
            return this.BeginSendContractReportMail(reportTypeName, ref pResult, callback, asyncState);
        }
        
        private object[] OnEndSendContractReportMail(System.IAsyncResult result) {
            string pResult = this.GetDefaultValueForInitialization<string>();
            string retVal = this.EndSendContractReportMail(ref pResult, result);
            return new object[] {
                    pResult,
                    retVal};
        }
        
        private void OnSendContractReportMailCompleted(object state) {
            if ((this.SendContractReportMailCompleted != null)) {
                System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.SendContractReportMailCompleted(this, new SendContractReportMailCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void SendContractReportMailAsync(string reportTypeName, string pResult) {
            this.SendContractReportMailAsync(reportTypeName, pResult, null);
        }
        
        public void SendContractReportMailAsync(string reportTypeName, string pResult, object userState) {
            if ((this.onBeginSendContractReportMailDelegate == null)) {
                this.onBeginSendContractReportMailDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginSendContractReportMail);
            }
            if ((this.onEndSendContractReportMailDelegate == null)) {
                this.onEndSendContractReportMailDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndSendContractReportMail);
            }
            if ((this.onSendContractReportMailCompletedDelegate == null)) {
                this.onSendContractReportMailCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSendContractReportMailCompleted);
            }
            base.InvokeAsync(this.onBeginSendContractReportMailDelegate, new object[] {
                        reportTypeName,
                        pResult}, this.onEndSendContractReportMailDelegate, this.onSendContractReportMailCompletedDelegate, userState);
        }

        public Model.clsZipFile DownloadFile(string FileName) {
            return base.Channel.DownloadFile(FileName);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginDownloadFile(string FileName, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDownloadFile(FileName, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndDownloadFile(System.IAsyncResult result) {
            return base.Channel.EndDownloadFile(result);
        }
        
        private System.IAsyncResult OnBeginDownloadFile(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string FileName = ((string)(inValues[0]));
            return this.BeginDownloadFile(FileName, callback, asyncState);
        }
        
        private object[] OnEndDownloadFile(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndDownloadFile(result);
            return new object[] {
                    retVal};
        }
        
        private void OnDownloadFileCompleted(object state) {
            if ((this.DownloadFileCompleted != null)) {
                System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.DownloadFileCompleted(this, new DownloadFileCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void DownloadFileAsync(string FileName) {
            this.DownloadFileAsync(FileName, null);
        }
        
        public void DownloadFileAsync(string FileName, object userState) {
            if ((this.onBeginDownloadFileDelegate == null)) {
                this.onBeginDownloadFileDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginDownloadFile);
            }
            if ((this.onEndDownloadFileDelegate == null)) {
                this.onEndDownloadFileDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndDownloadFile);
            }
            if ((this.onDownloadFileCompletedDelegate == null)) {
                this.onDownloadFileCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnDownloadFileCompleted);
            }
            base.InvokeAsync(this.onBeginDownloadFileDelegate, new object[] {
                        FileName}, this.onEndDownloadFileDelegate, this.onDownloadFileCompletedDelegate, userState);
        }
    }
}
