namespace FenraTo.ServiceTestProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class ServiceTestClient : System.ServiceModel.ClientBase<ServiceTest>, ServiceTest {
        
        private System.ServiceModel.ClientBase<ServiceTest>.BeginOperationDelegate onBeginGetInstitutionalsummaryDelegate;
        
        private System.ServiceModel.ClientBase<ServiceTest>.EndOperationDelegate onEndGetInstitutionalsummaryDelegate;
        
        private System.Threading.SendOrPostCallback onGetInstitutionalsummaryCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceTest>.BeginOperationDelegate onBegingetFinancialsummaryDelegate;
        
        private System.ServiceModel.ClientBase<ServiceTest>.EndOperationDelegate onEndgetFinancialsummaryDelegate;
        
        private System.Threading.SendOrPostCallback ongetFinancialsummaryCompletedDelegate;
        
        public ServiceTestClient() {
        }
        
        public ServiceTestClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public ServiceTestClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ServiceTestClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ServiceTestClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        /// <summary>
        /// An event that is raised when the GetInstitutionalsummary operation completes asynchronously.
        /// </summary>
        public event System.EventHandler<GetInstitutionalsummaryCompletedEventArgs> GetInstitutionalsummaryCompleted;
        
        /// <summary>
        /// An event that is raised when the getFinancialsummary operation completes asynchronously.
        /// </summary>
        public event System.EventHandler<getFinancialsummaryCompletedEventArgs> getFinancialsummaryCompleted;
        
        public Model.clsZipFile GetInstitutionalsummary(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride) {
            return base.Channel.GetInstitutionalsummary(tcExchangecode, tcBooktype, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncecontract, tnOnlyfailures, tlContbillcombile, tcExchoperation, tcScripfilter, tnSortorder, tnEntirecontract, tnstartcontractno, tnendcontractno, tnIgnoresubbrok, tnIgnoreeconfirmation, tnIgnorefamily, tcSaudatype, tcOptionname, tnTurnoverautorein, tnRunTurnbrokonrefresh, tcBooktypecode, tnManualoverride);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetInstitutionalsummary(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetInstitutionalsummary(tcExchangecode, tcBooktype, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncecontract, tnOnlyfailures, tlContbillcombile, tcExchoperation, tcScripfilter, tnSortorder, tnEntirecontract, tnstartcontractno, tnendcontractno, tnIgnoresubbrok, tnIgnoreeconfirmation, tnIgnorefamily, tcSaudatype, tcOptionname, tnTurnoverautorein, tnRunTurnbrokonrefresh, tcBooktypecode, tnManualoverride, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndGetInstitutionalsummary(System.IAsyncResult result) {
            return base.Channel.EndGetInstitutionalsummary(result);
        }
        
        private System.IAsyncResult OnBeginGetInstitutionalsummary(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string tcExchangecode = ((string)(inValues[0]));
            string tcBooktype = ((string)(inValues[1]));
            int tnSettlement = ((int)(inValues[2]));
            string tcClientfilter = ((string)(inValues[3]));
            System.DateTime tdTransactiondate = ((System.DateTime)(inValues[4]));
            int tnPrintbouncecontract = ((int)(inValues[5]));
            int tnOnlyfailures = ((int)(inValues[6]));
            bool tlContbillcombile = ((bool)(inValues[7]));
            string tcExchoperation = ((string)(inValues[8]));
            string tcScripfilter = ((string)(inValues[9]));
            int tnSortorder = ((int)(inValues[10]));
            int tnEntirecontract = ((int)(inValues[11]));
            int tnstartcontractno = ((int)(inValues[12]));
            int tnendcontractno = ((int)(inValues[13]));
            int tnIgnoresubbrok = ((int)(inValues[14]));
            int tnIgnoreeconfirmation = ((int)(inValues[15]));
            int tnIgnorefamily = ((int)(inValues[16]));
            string tcSaudatype = ((string)(inValues[17]));
            string tcOptionname = ((string)(inValues[18]));
            int tnTurnoverautorein = ((int)(inValues[19]));
            int tnRunTurnbrokonrefresh = ((int)(inValues[20]));
            string tcBooktypecode = ((string)(inValues[21]));
            int tnManualoverride = ((int)(inValues[22]));
            return this.BeginGetInstitutionalsummary(tcExchangecode, tcBooktype, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncecontract, tnOnlyfailures, tlContbillcombile, tcExchoperation, tcScripfilter, tnSortorder, tnEntirecontract, tnstartcontractno, tnendcontractno, tnIgnoresubbrok, tnIgnoreeconfirmation, tnIgnorefamily, tcSaudatype, tcOptionname, tnTurnoverautorein, tnRunTurnbrokonrefresh, tcBooktypecode, tnManualoverride, callback, asyncState);
        }
        
        private object[] OnEndGetInstitutionalsummary(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndGetInstitutionalsummary(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetInstitutionalsummaryCompleted(object state) {
            if ((this.GetInstitutionalsummaryCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceTest>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceTest>.InvokeAsyncCompletedEventArgs)(state));
                this.GetInstitutionalsummaryCompleted(this, new GetInstitutionalsummaryCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetInstitutionalsummaryAsync(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride) {
            this.GetInstitutionalsummaryAsync(tcExchangecode, tcBooktype, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncecontract, tnOnlyfailures, tlContbillcombile, tcExchoperation, tcScripfilter, tnSortorder, tnEntirecontract, tnstartcontractno, tnendcontractno, tnIgnoresubbrok, tnIgnoreeconfirmation, tnIgnorefamily, tcSaudatype, tcOptionname, tnTurnoverautorein, tnRunTurnbrokonrefresh, tcBooktypecode, tnManualoverride, null);
        }
        
        public void GetInstitutionalsummaryAsync(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride, object userState) {
            if ((this.onBeginGetInstitutionalsummaryDelegate == null)) {
                this.onBeginGetInstitutionalsummaryDelegate = new System.ServiceModel.ClientBase<ServiceTest>.BeginOperationDelegate(this.OnBeginGetInstitutionalsummary);
            }
            if ((this.onEndGetInstitutionalsummaryDelegate == null)) {
                this.onEndGetInstitutionalsummaryDelegate = new System.ServiceModel.ClientBase<ServiceTest>.EndOperationDelegate(this.OnEndGetInstitutionalsummary);
            }
            if ((this.onGetInstitutionalsummaryCompletedDelegate == null)) {
                this.onGetInstitutionalsummaryCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetInstitutionalsummaryCompleted);
            }
            base.InvokeAsync(this.onBeginGetInstitutionalsummaryDelegate, new object[] {
                        tcExchangecode,
                        tcBooktype,
                        tnSettlement,
                        tcClientfilter,
                        tdTransactiondate,
                        tnPrintbouncecontract,
                        tnOnlyfailures,
                        tlContbillcombile,
                        tcExchoperation,
                        tcScripfilter,
                        tnSortorder,
                        tnEntirecontract,
                        tnstartcontractno,
                        tnendcontractno,
                        tnIgnoresubbrok,
                        tnIgnoreeconfirmation,
                        tnIgnorefamily,
                        tcSaudatype,
                        tcOptionname,
                        tnTurnoverautorein,
                        tnRunTurnbrokonrefresh,
                        tcBooktypecode,
                        tnManualoverride}, this.onEndGetInstitutionalsummaryDelegate, this.onGetInstitutionalsummaryCompletedDelegate, userState);
        }
        
        public Model.clsZipFile getFinancialsummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType) {
            return base.Channel.getFinancialsummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, gcTelnoFen, lcReportSelect, lcBalCheck, OptType);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetFinancialsummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetFinancialsummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, gcTelnoFen, lcReportSelect, lcBalCheck, OptType, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndgetFinancialsummary(System.IAsyncResult result) {
            return base.Channel.EndgetFinancialsummary(result);
        }
        
        private System.IAsyncResult OnBegingetFinancialsummary(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.DateTime tdStartdate = ((System.DateTime)(inValues[0]));
            System.DateTime tdEnddate = ((System.DateTime)(inValues[1]));
            int tnIgnorefirmnumber = ((int)(inValues[2]));
            int tnAngleselection = ((int)(inValues[3]));
            int tnDatasessionid = ((int)(inValues[4]));
            string tcBackend = ((string)(inValues[5]));
            string tcDbfalias = ((string)(inValues[6]));
            string tcMainstring = ((string)(inValues[7]));
            string tcSubstring = ((string)(inValues[8]));
            int tnIgnorestartdate = ((int)(inValues[9]));
            int tnIgnoreExchange = ((int)(inValues[10]));
            string tcExchangecode = ((string)(inValues[11]));
            int tnEntirebranch = ((int)(inValues[12]));
            string tcBranchcode = ((string)(inValues[13]));
            string tcFirmFilter = ((string)(inValues[14]));
            int tnEntireZone = ((int)(inValues[15]));
            string tcZoneFilter = ((string)(inValues[16]));
            int tnEntireRegion = ((int)(inValues[17]));
            string tcRegionFilter = ((string)(inValues[18]));
            string gcTelnoFen = ((string)(inValues[19]));
            string lcReportSelect = ((string)(inValues[20]));
            string lcBalCheck = ((string)(inValues[21]));
            string OptType = ((string)(inValues[22]));
            return this.BegingetFinancialsummary(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, gcTelnoFen, lcReportSelect, lcBalCheck, OptType, callback, asyncState);
        }
        
        private object[] OnEndgetFinancialsummary(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndgetFinancialsummary(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetFinancialsummaryCompleted(object state) {
            if ((this.getFinancialsummaryCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceTest>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceTest>.InvokeAsyncCompletedEventArgs)(state));
                this.getFinancialsummaryCompleted(this, new getFinancialsummaryCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getFinancialsummaryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType) {
            this.getFinancialsummaryAsync(tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnIgnorestartdate, tnIgnoreExchange, tcExchangecode, tnEntirebranch, tcBranchcode, tcFirmFilter, tnEntireZone, tcZoneFilter, tnEntireRegion, tcRegionFilter, gcTelnoFen, lcReportSelect, lcBalCheck, OptType, null);
        }
        
        public void getFinancialsummaryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, object userState) {
            if ((this.onBegingetFinancialsummaryDelegate == null)) {
                this.onBegingetFinancialsummaryDelegate = new System.ServiceModel.ClientBase<ServiceTest>.BeginOperationDelegate(this.OnBegingetFinancialsummary);
            }
            if ((this.onEndgetFinancialsummaryDelegate == null)) {
                this.onEndgetFinancialsummaryDelegate = new System.ServiceModel.ClientBase<ServiceTest>.EndOperationDelegate(this.OnEndgetFinancialsummary);
            }
            if ((this.ongetFinancialsummaryCompletedDelegate == null)) {
                this.ongetFinancialsummaryCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetFinancialsummaryCompleted);
            }
            base.InvokeAsync(this.onBegingetFinancialsummaryDelegate, new object[] {
                        tdStartdate,
                        tdEnddate,
                        tnIgnorefirmnumber,
                        tnAngleselection,
                        tnDatasessionid,
                        tcBackend,
                        tcDbfalias,
                        tcMainstring,
                        tcSubstring,
                        tnIgnorestartdate,
                        tnIgnoreExchange,
                        tcExchangecode,
                        tnEntirebranch,
                        tcBranchcode,
                        tcFirmFilter,
                        tnEntireZone,
                        tcZoneFilter,
                        tnEntireRegion,
                        tcRegionFilter,
                        gcTelnoFen,
                        lcReportSelect,
                        lcBalCheck,
                        OptType}, this.onEndgetFinancialsummaryDelegate, this.ongetFinancialsummaryCompletedDelegate, userState);
        }
    }
}
