namespace FenraTo.ServiceProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class ServiceAddonClient : System.ServiceModel.ClientBase<ServiceAddon>, ServiceAddon {
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginGetCountryDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndGetCountryDelegate;
        
        private System.Threading.SendOrPostCallback onGetCountryCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginInsertUpdateDomicileCountryDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndInsertUpdateDomicileCountryDelegate;
        
        private System.Threading.SendOrPostCallback onInsertUpdateDomicileCountryCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginGetDomicileCountryDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndGetDomicileCountryDelegate;
        
        private System.Threading.SendOrPostCallback onGetDomicileCountryCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginInsertRulesToDeliverDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndInsertRulesToDeliverDelegate;
        
        private System.Threading.SendOrPostCallback onInsertRulesToDeliverCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginGetRulesDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndGetRulesDelegate;
        
        private System.Threading.SendOrPostCallback onGetRulesCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginGetjobsDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndGetjobsDelegate;
        
        private System.Threading.SendOrPostCallback onGetjobsCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginGetMailLogDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndGetMailLogDelegate;
        
        private System.Threading.SendOrPostCallback onGetMailLogCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginGetFirmDetailsDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndGetFirmDetailsDelegate;
        
        private System.Threading.SendOrPostCallback onGetFirmDetailsCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginInsertJobMasterDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndInsertJobMasterDelegate;
        
        private System.Threading.SendOrPostCallback onInsertJobMasterCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetClientCOntractDetailDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetClientCOntractDetailDelegate;
        
        private System.Threading.SendOrPostCallback ongetClientCOntractDetailCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetManualReportCLientDataDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetManualReportCLientDataDelegate;
        
        private System.Threading.SendOrPostCallback ongetManualReportCLientDataCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetManualReportDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetManualReportDelegate;
        
        private System.Threading.SendOrPostCallback ongetManualReportCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetReportToExportDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetReportToExportDelegate;
        
        private System.Threading.SendOrPostCallback ongetReportToExportCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetJobMasterDetailsDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetJobMasterDetailsDelegate;
        
        private System.Threading.SendOrPostCallback ongetJobMasterDetailsCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginsendManualMailDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndsendManualMailDelegate;
        
        private System.Threading.SendOrPostCallback onsendManualMailCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegindeleteJobDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEnddeleteJobDelegate;
        
        private System.Threading.SendOrPostCallback ondeleteJobCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetJobMasterDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetJobMasterDelegate;
        
        private System.Threading.SendOrPostCallback ongetJobMasterCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginGetPetraDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndGetPetraDelegate;
        
        private System.Threading.SendOrPostCallback onGetPetraCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetETLDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetETLDelegate;
        
        private System.Threading.SendOrPostCallback ongetETLCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetClientDetailDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetClientDetailDelegate;
        
        private System.Threading.SendOrPostCallback ongetClientDetailCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingenerateReportDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgenerateReportDelegate;
        
        private System.Threading.SendOrPostCallback ongenerateReportCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetStatementDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetStatementDelegate;
        
        private System.Threading.SendOrPostCallback ongetStatementCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingenerateStatementDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgenerateStatementDelegate;
        
        private System.Threading.SendOrPostCallback ongenerateStatementCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetStatementClientDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetStatementClientDelegate;
        
        private System.Threading.SendOrPostCallback ongetStatementClientCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetAuditReportRulesToDeliverDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetAuditReportRulesToDeliverDelegate;
        
        private System.Threading.SendOrPostCallback ongetAuditReportRulesToDeliverCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetAuditReportUsUkJobSettingDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetAuditReportUsUkJobSettingDelegate;
        
        private System.Threading.SendOrPostCallback ongetAuditReportUsUkJobSettingCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetAuditReportDomicileCountryLookUpDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetAuditReportDomicileCountryLookUpDelegate;
        
        private System.Threading.SendOrPostCallback ongetAuditReportDomicileCountryLookUpCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetOperatorDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetOperatorDelegate;
        
        private System.Threading.SendOrPostCallback ongetOperatorCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetBounceMailDataDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetBounceMailDataDelegate;
        
        private System.Threading.SendOrPostCallback ongetBounceMailDataCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginResendEmailDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndResendEmailDelegate;
        
        private System.Threading.SendOrPostCallback onResendEmailCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBeginSendClientWiseDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndSendClientWiseDelegate;
        
        private System.Threading.SendOrPostCallback onSendClientWiseCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetManualSendingDataDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetManualSendingDataDelegate;
        
        private System.Threading.SendOrPostCallback ongetManualSendingDataCompletedDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate onBegingetPSGLInterfaceDelegate;
        
        private System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate onEndgetPSGLInterfaceDelegate;
        
        private System.Threading.SendOrPostCallback ongetPSGLInterfaceCompletedDelegate;
        
        public ServiceAddonClient() {
        }
        
        public ServiceAddonClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public ServiceAddonClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ServiceAddonClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ServiceAddonClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public event System.EventHandler<GetCountryCompletedEventArgs> GetCountryCompleted;
        
        public event System.EventHandler<InsertUpdateDomicileCountryCompletedEventArgs> InsertUpdateDomicileCountryCompleted;
        
        public event System.EventHandler<GetDomicileCountryCompletedEventArgs> GetDomicileCountryCompleted;
        
        public event System.EventHandler<InsertRulesToDeliverCompletedEventArgs> InsertRulesToDeliverCompleted;
        
        public event System.EventHandler<GetRulesCompletedEventArgs> GetRulesCompleted;
        
        public event System.EventHandler<GetjobsCompletedEventArgs> GetjobsCompleted;
        
        public event System.EventHandler<GetMailLogCompletedEventArgs> GetMailLogCompleted;
        
        public event System.EventHandler<GetFirmDetailsCompletedEventArgs> GetFirmDetailsCompleted;
        
        public event System.EventHandler<InsertJobMasterCompletedEventArgs> InsertJobMasterCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getClientCOntractDetailCompleted;
        
        public event System.EventHandler<getManualReportCLientDataCompletedEventArgs> getManualReportCLientDataCompleted;
        
        public event System.EventHandler<getManualReportCompletedEventArgs> getManualReportCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getReportToExportCompleted;
        
        public event System.EventHandler<getJobMasterDetailsCompletedEventArgs> getJobMasterDetailsCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> sendManualMailCompleted;
        
        public event System.EventHandler<deleteJobCompletedEventArgs> deleteJobCompleted;
        
        public event System.EventHandler<getJobMasterCompletedEventArgs> getJobMasterCompleted;
        
        public event System.EventHandler<GetPetraCompletedEventArgs> GetPetraCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getETLCompleted;
        
        public event System.EventHandler<getClientDetailCompletedEventArgs> getClientDetailCompleted;
        
        public event System.EventHandler<generateReportCompletedEventArgs> generateReportCompleted;
        
        public event System.EventHandler<getStatementCompletedEventArgs> getStatementCompleted;
        
        public event System.EventHandler<generateStatementCompletedEventArgs> generateStatementCompleted;
        
        public event System.EventHandler<getStatementClientCompletedEventArgs> getStatementClientCompleted;
        
        public event System.EventHandler<getAuditReportRulesToDeliverCompletedEventArgs> getAuditReportRulesToDeliverCompleted;
        
        public event System.EventHandler<getAuditReportUsUkJobSettingCompletedEventArgs> getAuditReportUsUkJobSettingCompleted;
        
        public event System.EventHandler<getAuditReportDomicileCountryLookUpCompletedEventArgs> getAuditReportDomicileCountryLookUpCompleted;
        
        public event System.EventHandler<getOperatorCompletedEventArgs> getOperatorCompleted;
        
        public event System.EventHandler<getBounceMailDataCompletedEventArgs> getBounceMailDataCompleted;
        
        public event System.EventHandler<ResendEmailCompletedEventArgs> ResendEmailCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SendClientWiseCompleted;
        
        public event System.EventHandler<getManualSendingDataCompletedEventArgs> getManualSendingDataCompleted;
        
        public event System.EventHandler<getPSGLInterfaceCompletedEventArgs> getPSGLInterfaceCompleted;
        
        public Model.clsZipFile GetCountry(string datastring, string uid, string pass) {
            return base.Channel.GetCountry(datastring, uid, pass);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetCountry(string datastring, string uid, string pass, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetCountry(datastring, uid, pass, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndGetCountry(System.IAsyncResult result) {
            return base.Channel.EndGetCountry(result);
        }
        
        private System.IAsyncResult OnBeginGetCountry(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string datastring = ((string)(inValues[0]));
            string uid = ((string)(inValues[1]));
            string pass = ((string)(inValues[2]));
            return this.BeginGetCountry(datastring, uid, pass, callback, asyncState);
        }
        
        private object[] OnEndGetCountry(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndGetCountry(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetCountryCompleted(object state) {
            if ((this.GetCountryCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.GetCountryCompleted(this, new GetCountryCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetCountryAsync(string datastring, string uid, string pass) {
            this.GetCountryAsync(datastring, uid, pass, null);
        }
        
        public void GetCountryAsync(string datastring, string uid, string pass, object userState) {
            if ((this.onBeginGetCountryDelegate == null)) {
                this.onBeginGetCountryDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginGetCountry);
            }
            if ((this.onEndGetCountryDelegate == null)) {
                this.onEndGetCountryDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndGetCountry);
            }
            if ((this.onGetCountryCompletedDelegate == null)) {
                this.onGetCountryCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetCountryCompleted);
            }
            base.InvokeAsync(this.onBeginGetCountryDelegate, new object[] {
                        datastring,
                        uid,
                        pass}, this.onEndGetCountryDelegate, this.onGetCountryCompletedDelegate, userState);
        }
        
        public string InsertUpdateDomicileCountry(Model.DomicileCountryLookup mDomicileCountryLookup, string FirmNumber, string FinYear) {
            return base.Channel.InsertUpdateDomicileCountry(mDomicileCountryLookup, FirmNumber, FinYear);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginInsertUpdateDomicileCountry(Model.DomicileCountryLookup mDomicileCountryLookup, string FirmNumber, string FinYear, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginInsertUpdateDomicileCountry(mDomicileCountryLookup, FirmNumber, FinYear, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndInsertUpdateDomicileCountry(System.IAsyncResult result) {
            return base.Channel.EndInsertUpdateDomicileCountry(result);
        }
        
        private System.IAsyncResult OnBeginInsertUpdateDomicileCountry(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Model.DomicileCountryLookup mDomicileCountryLookup = ((Model.DomicileCountryLookup)(inValues[0]));
            string FirmNumber = ((string)(inValues[1]));
            string FinYear = ((string)(inValues[2]));
            return this.BeginInsertUpdateDomicileCountry(mDomicileCountryLookup, FirmNumber, FinYear, callback, asyncState);
        }
        
        private object[] OnEndInsertUpdateDomicileCountry(System.IAsyncResult result) {
            string retVal = this.EndInsertUpdateDomicileCountry(result);
            return new object[] {
                    retVal};
        }
        
        private void OnInsertUpdateDomicileCountryCompleted(object state) {
            if ((this.InsertUpdateDomicileCountryCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.InsertUpdateDomicileCountryCompleted(this, new InsertUpdateDomicileCountryCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void InsertUpdateDomicileCountryAsync(Model.DomicileCountryLookup mDomicileCountryLookup, string FirmNumber, string FinYear) {
            this.InsertUpdateDomicileCountryAsync(mDomicileCountryLookup, FirmNumber, FinYear, null);
        }
        
        public void InsertUpdateDomicileCountryAsync(Model.DomicileCountryLookup mDomicileCountryLookup, string FirmNumber, string FinYear, object userState) {
            if ((this.onBeginInsertUpdateDomicileCountryDelegate == null)) {
                this.onBeginInsertUpdateDomicileCountryDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginInsertUpdateDomicileCountry);
            }
            if ((this.onEndInsertUpdateDomicileCountryDelegate == null)) {
                this.onEndInsertUpdateDomicileCountryDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndInsertUpdateDomicileCountry);
            }
            if ((this.onInsertUpdateDomicileCountryCompletedDelegate == null)) {
                this.onInsertUpdateDomicileCountryCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnInsertUpdateDomicileCountryCompleted);
            }
            base.InvokeAsync(this.onBeginInsertUpdateDomicileCountryDelegate, new object[] {
                        mDomicileCountryLookup,
                        FirmNumber,
                        FinYear}, this.onEndInsertUpdateDomicileCountryDelegate, this.onInsertUpdateDomicileCountryCompletedDelegate, userState);
        }
        
        public Model.clsZipFile GetDomicileCountry(string datastring, string uid, string pass, string Firmnumber) {
            return base.Channel.GetDomicileCountry(datastring, uid, pass, Firmnumber);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetDomicileCountry(string datastring, string uid, string pass, string Firmnumber, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDomicileCountry(datastring, uid, pass, Firmnumber, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndGetDomicileCountry(System.IAsyncResult result) {
            return base.Channel.EndGetDomicileCountry(result);
        }
        
        private System.IAsyncResult OnBeginGetDomicileCountry(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string datastring = ((string)(inValues[0]));
            string uid = ((string)(inValues[1]));
            string pass = ((string)(inValues[2]));
            string Firmnumber = ((string)(inValues[3]));
            return this.BeginGetDomicileCountry(datastring, uid, pass, Firmnumber, callback, asyncState);
        }
        
        private object[] OnEndGetDomicileCountry(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndGetDomicileCountry(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetDomicileCountryCompleted(object state) {
            if ((this.GetDomicileCountryCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.GetDomicileCountryCompleted(this, new GetDomicileCountryCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetDomicileCountryAsync(string datastring, string uid, string pass, string Firmnumber) {
            this.GetDomicileCountryAsync(datastring, uid, pass, Firmnumber, null);
        }
        
        public void GetDomicileCountryAsync(string datastring, string uid, string pass, string Firmnumber, object userState) {
            if ((this.onBeginGetDomicileCountryDelegate == null)) {
                this.onBeginGetDomicileCountryDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginGetDomicileCountry);
            }
            if ((this.onEndGetDomicileCountryDelegate == null)) {
                this.onEndGetDomicileCountryDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndGetDomicileCountry);
            }
            if ((this.onGetDomicileCountryCompletedDelegate == null)) {
                this.onGetDomicileCountryCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetDomicileCountryCompleted);
            }
            base.InvokeAsync(this.onBeginGetDomicileCountryDelegate, new object[] {
                        datastring,
                        uid,
                        pass,
                        Firmnumber}, this.onEndGetDomicileCountryDelegate, this.onGetDomicileCountryCompletedDelegate, userState);
        }
        
        public string InsertRulesToDeliver(Model.DeliveryContract mDeliveryContract, string FirmNumber) {
            return base.Channel.InsertRulesToDeliver(mDeliveryContract, FirmNumber);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginInsertRulesToDeliver(Model.DeliveryContract mDeliveryContract, string FirmNumber, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginInsertRulesToDeliver(mDeliveryContract, FirmNumber, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndInsertRulesToDeliver(System.IAsyncResult result) {
            return base.Channel.EndInsertRulesToDeliver(result);
        }
        
        private System.IAsyncResult OnBeginInsertRulesToDeliver(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Model.DeliveryContract mDeliveryContract = ((Model.DeliveryContract)(inValues[0]));
            string FirmNumber = ((string)(inValues[1]));
            return this.BeginInsertRulesToDeliver(mDeliveryContract, FirmNumber, callback, asyncState);
        }
        
        private object[] OnEndInsertRulesToDeliver(System.IAsyncResult result) {
            string retVal = this.EndInsertRulesToDeliver(result);
            return new object[] {
                    retVal};
        }
        
        private void OnInsertRulesToDeliverCompleted(object state) {
            if ((this.InsertRulesToDeliverCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.InsertRulesToDeliverCompleted(this, new InsertRulesToDeliverCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void InsertRulesToDeliverAsync(Model.DeliveryContract mDeliveryContract, string FirmNumber) {
            this.InsertRulesToDeliverAsync(mDeliveryContract, FirmNumber, null);
        }
        
        public void InsertRulesToDeliverAsync(Model.DeliveryContract mDeliveryContract, string FirmNumber, object userState) {
            if ((this.onBeginInsertRulesToDeliverDelegate == null)) {
                this.onBeginInsertRulesToDeliverDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginInsertRulesToDeliver);
            }
            if ((this.onEndInsertRulesToDeliverDelegate == null)) {
                this.onEndInsertRulesToDeliverDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndInsertRulesToDeliver);
            }
            if ((this.onInsertRulesToDeliverCompletedDelegate == null)) {
                this.onInsertRulesToDeliverCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnInsertRulesToDeliverCompleted);
            }
            base.InvokeAsync(this.onBeginInsertRulesToDeliverDelegate, new object[] {
                        mDeliveryContract,
                        FirmNumber}, this.onEndInsertRulesToDeliverDelegate, this.onInsertRulesToDeliverCompletedDelegate, userState);
        }
        
        public Model.clsZipFile GetRules(string datastring, string uid, string pass, string Firmnumber) {
            return base.Channel.GetRules(datastring, uid, pass, Firmnumber);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetRules(string datastring, string uid, string pass, string Firmnumber, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetRules(datastring, uid, pass, Firmnumber, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndGetRules(System.IAsyncResult result) {
            return base.Channel.EndGetRules(result);
        }
        
        private System.IAsyncResult OnBeginGetRules(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string datastring = ((string)(inValues[0]));
            string uid = ((string)(inValues[1]));
            string pass = ((string)(inValues[2]));
            string Firmnumber = ((string)(inValues[3]));
            return this.BeginGetRules(datastring, uid, pass, Firmnumber, callback, asyncState);
        }
        
        private object[] OnEndGetRules(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndGetRules(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetRulesCompleted(object state) {
            if ((this.GetRulesCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.GetRulesCompleted(this, new GetRulesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetRulesAsync(string datastring, string uid, string pass, string Firmnumber) {
            this.GetRulesAsync(datastring, uid, pass, Firmnumber, null);
        }
        
        public void GetRulesAsync(string datastring, string uid, string pass, string Firmnumber, object userState) {
            if ((this.onBeginGetRulesDelegate == null)) {
                this.onBeginGetRulesDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginGetRules);
            }
            if ((this.onEndGetRulesDelegate == null)) {
                this.onEndGetRulesDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndGetRules);
            }
            if ((this.onGetRulesCompletedDelegate == null)) {
                this.onGetRulesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetRulesCompleted);
            }
            base.InvokeAsync(this.onBeginGetRulesDelegate, new object[] {
                        datastring,
                        uid,
                        pass,
                        Firmnumber}, this.onEndGetRulesDelegate, this.onGetRulesCompletedDelegate, userState);
        }
        
        public byte[] Getjobs(string UserName, string Password, string DataString) {
            return base.Channel.Getjobs(UserName, Password, DataString);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetjobs(string UserName, string Password, string DataString, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetjobs(UserName, Password, DataString, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public byte[] EndGetjobs(System.IAsyncResult result) {
            return base.Channel.EndGetjobs(result);
        }
        
        private System.IAsyncResult OnBeginGetjobs(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string UserName = ((string)(inValues[0]));
            string Password = ((string)(inValues[1]));
            string DataString = ((string)(inValues[2]));
            return this.BeginGetjobs(UserName, Password, DataString, callback, asyncState);
        }
        
        private object[] OnEndGetjobs(System.IAsyncResult result) {
            byte[] retVal = this.EndGetjobs(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetjobsCompleted(object state) {
            if ((this.GetjobsCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.GetjobsCompleted(this, new GetjobsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetjobsAsync(string UserName, string Password, string DataString) {
            this.GetjobsAsync(UserName, Password, DataString, null);
        }
        
        public void GetjobsAsync(string UserName, string Password, string DataString, object userState) {
            if ((this.onBeginGetjobsDelegate == null)) {
                this.onBeginGetjobsDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginGetjobs);
            }
            if ((this.onEndGetjobsDelegate == null)) {
                this.onEndGetjobsDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndGetjobs);
            }
            if ((this.onGetjobsCompletedDelegate == null)) {
                this.onGetjobsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetjobsCompleted);
            }
            base.InvokeAsync(this.onBeginGetjobsDelegate, new object[] {
                        UserName,
                        Password,
                        DataString}, this.onEndGetjobsDelegate, this.onGetjobsCompletedDelegate, userState);
        }
        
        public byte[] GetMailLog(string UserName, string Password, string DataString, Model.EmailLog emailLog, string FinYear) {
            return base.Channel.GetMailLog(UserName, Password, DataString, emailLog, FinYear);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetMailLog(string UserName, string Password, string DataString, Model.EmailLog emailLog, string FinYear, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetMailLog(UserName, Password, DataString, emailLog, FinYear, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public byte[] EndGetMailLog(System.IAsyncResult result) {
            return base.Channel.EndGetMailLog(result);
        }
        
        private System.IAsyncResult OnBeginGetMailLog(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string UserName = ((string)(inValues[0]));
            string Password = ((string)(inValues[1]));
            string DataString = ((string)(inValues[2]));
            Model.EmailLog emailLog = ((Model.EmailLog)(inValues[3]));
            string FinYear = ((string)(inValues[4]));
            return this.BeginGetMailLog(UserName, Password, DataString, emailLog, FinYear, callback, asyncState);
        }
        
        private object[] OnEndGetMailLog(System.IAsyncResult result) {
            byte[] retVal = this.EndGetMailLog(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetMailLogCompleted(object state) {
            if ((this.GetMailLogCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.GetMailLogCompleted(this, new GetMailLogCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetMailLogAsync(string UserName, string Password, string DataString, Model.EmailLog emailLog, string FinYear) {
            this.GetMailLogAsync(UserName, Password, DataString, emailLog, FinYear, null);
        }
        
        public void GetMailLogAsync(string UserName, string Password, string DataString, Model.EmailLog emailLog, string FinYear, object userState) {
            if ((this.onBeginGetMailLogDelegate == null)) {
                this.onBeginGetMailLogDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginGetMailLog);
            }
            if ((this.onEndGetMailLogDelegate == null)) {
                this.onEndGetMailLogDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndGetMailLog);
            }
            if ((this.onGetMailLogCompletedDelegate == null)) {
                this.onGetMailLogCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetMailLogCompleted);
            }
            base.InvokeAsync(this.onBeginGetMailLogDelegate, new object[] {
                        UserName,
                        Password,
                        DataString,
                        emailLog,
                        FinYear}, this.onEndGetMailLogDelegate, this.onGetMailLogCompletedDelegate, userState);
        }
        
        public byte[] GetFirmDetails(string UserName, string Password, string DataString) {
            return base.Channel.GetFirmDetails(UserName, Password, DataString);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetFirmDetails(string UserName, string Password, string DataString, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetFirmDetails(UserName, Password, DataString, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public byte[] EndGetFirmDetails(System.IAsyncResult result) {
            return base.Channel.EndGetFirmDetails(result);
        }
        
        private System.IAsyncResult OnBeginGetFirmDetails(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string UserName = ((string)(inValues[0]));
            string Password = ((string)(inValues[1]));
            string DataString = ((string)(inValues[2]));
            return this.BeginGetFirmDetails(UserName, Password, DataString, callback, asyncState);
        }
        
        private object[] OnEndGetFirmDetails(System.IAsyncResult result) {
            byte[] retVal = this.EndGetFirmDetails(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetFirmDetailsCompleted(object state) {
            if ((this.GetFirmDetailsCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.GetFirmDetailsCompleted(this, new GetFirmDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetFirmDetailsAsync(string UserName, string Password, string DataString) {
            this.GetFirmDetailsAsync(UserName, Password, DataString, null);
        }
        
        public void GetFirmDetailsAsync(string UserName, string Password, string DataString, object userState) {
            if ((this.onBeginGetFirmDetailsDelegate == null)) {
                this.onBeginGetFirmDetailsDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginGetFirmDetails);
            }
            if ((this.onEndGetFirmDetailsDelegate == null)) {
                this.onEndGetFirmDetailsDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndGetFirmDetails);
            }
            if ((this.onGetFirmDetailsCompletedDelegate == null)) {
                this.onGetFirmDetailsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetFirmDetailsCompleted);
            }
            base.InvokeAsync(this.onBeginGetFirmDetailsDelegate, new object[] {
                        UserName,
                        Password,
                        DataString}, this.onEndGetFirmDetailsDelegate, this.onGetFirmDetailsCompletedDelegate, userState);
        }
        
        public string InsertJobMaster(string UserName, string Password, string DataString, Model.MailClientParameter MailClientParameter) {
            return base.Channel.InsertJobMaster(UserName, Password, DataString, MailClientParameter);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginInsertJobMaster(string UserName, string Password, string DataString, Model.MailClientParameter MailClientParameter, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginInsertJobMaster(UserName, Password, DataString, MailClientParameter, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndInsertJobMaster(System.IAsyncResult result) {
            return base.Channel.EndInsertJobMaster(result);
        }
        
        private System.IAsyncResult OnBeginInsertJobMaster(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string UserName = ((string)(inValues[0]));
            string Password = ((string)(inValues[1]));
            string DataString = ((string)(inValues[2]));
            Model.MailClientParameter MailClientParameter = ((Model.MailClientParameter)(inValues[3]));
            return this.BeginInsertJobMaster(UserName, Password, DataString, MailClientParameter, callback, asyncState);
        }
        
        private object[] OnEndInsertJobMaster(System.IAsyncResult result) {
            string retVal = this.EndInsertJobMaster(result);
            return new object[] {
                    retVal};
        }
        
        private void OnInsertJobMasterCompleted(object state) {
            if ((this.InsertJobMasterCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.InsertJobMasterCompleted(this, new InsertJobMasterCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void InsertJobMasterAsync(string UserName, string Password, string DataString, Model.MailClientParameter MailClientParameter) {
            this.InsertJobMasterAsync(UserName, Password, DataString, MailClientParameter, null);
        }
        
        public void InsertJobMasterAsync(string UserName, string Password, string DataString, Model.MailClientParameter MailClientParameter, object userState) {
            if ((this.onBeginInsertJobMasterDelegate == null)) {
                this.onBeginInsertJobMasterDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginInsertJobMaster);
            }
            if ((this.onEndInsertJobMasterDelegate == null)) {
                this.onEndInsertJobMasterDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndInsertJobMaster);
            }
            if ((this.onInsertJobMasterCompletedDelegate == null)) {
                this.onInsertJobMasterCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnInsertJobMasterCompleted);
            }
            base.InvokeAsync(this.onBeginInsertJobMasterDelegate, new object[] {
                        UserName,
                        Password,
                        DataString,
                        MailClientParameter}, this.onEndInsertJobMasterDelegate, this.onInsertJobMasterCompletedDelegate, userState);
        }
        
        public void getClientCOntractDetail(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType) {
            base.Channel.getClientCOntractDetail(datastring, uid, pass, FirmNumber, currDate, item, jobType);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetClientCOntractDetail(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetClientCOntractDetail(datastring, uid, pass, FirmNumber, currDate, item, jobType, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetClientCOntractDetail(System.IAsyncResult result) {
            base.Channel.EndgetClientCOntractDetail(result);
        }
        
        private System.IAsyncResult OnBegingetClientCOntractDetail(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string datastring = ((string)(inValues[0]));
            string uid = ((string)(inValues[1]));
            string pass = ((string)(inValues[2]));
            string FirmNumber = ((string)(inValues[3]));
            System.DateTime currDate = ((System.DateTime)(inValues[4]));
            Model.MailClientParameter item = ((Model.MailClientParameter)(inValues[5]));
            Model.JobType jobType = ((Model.JobType)(inValues[6]));
            return this.BegingetClientCOntractDetail(datastring, uid, pass, FirmNumber, currDate, item, jobType, callback, asyncState);
        }
        
        private object[] OnEndgetClientCOntractDetail(System.IAsyncResult result) {
            this.EndgetClientCOntractDetail(result);
            return null;
        }
        
        private void OngetClientCOntractDetailCompleted(object state) {
            if ((this.getClientCOntractDetailCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getClientCOntractDetailCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getClientCOntractDetailAsync(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType) {
            this.getClientCOntractDetailAsync(datastring, uid, pass, FirmNumber, currDate, item, jobType, null);
        }
        
        public void getClientCOntractDetailAsync(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType, object userState) {
            if ((this.onBegingetClientCOntractDetailDelegate == null)) {
                this.onBegingetClientCOntractDetailDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetClientCOntractDetail);
            }
            if ((this.onEndgetClientCOntractDetailDelegate == null)) {
                this.onEndgetClientCOntractDetailDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetClientCOntractDetail);
            }
            if ((this.ongetClientCOntractDetailCompletedDelegate == null)) {
                this.ongetClientCOntractDetailCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetClientCOntractDetailCompleted);
            }
            base.InvokeAsync(this.onBegingetClientCOntractDetailDelegate, new object[] {
                        datastring,
                        uid,
                        pass,
                        FirmNumber,
                        currDate,
                        item,
                        jobType}, this.onEndgetClientCOntractDetailDelegate, this.ongetClientCOntractDetailCompletedDelegate, userState);
        }
        
        public System.Collections.Generic.List<Model.ManualReport> getManualReportCLientData(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date) {
            return base.Channel.getManualReportCLientData(uid, pass, datastring, FirmNumber, FinancialYear, Date);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetManualReportCLientData(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetManualReportCLientData(uid, pass, datastring, FirmNumber, FinancialYear, Date, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<Model.ManualReport> EndgetManualReportCLientData(System.IAsyncResult result) {
            return base.Channel.EndgetManualReportCLientData(result);
        }
        
        private System.IAsyncResult OnBegingetManualReportCLientData(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string uid = ((string)(inValues[0]));
            string pass = ((string)(inValues[1]));
            string datastring = ((string)(inValues[2]));
            string FirmNumber = ((string)(inValues[3]));
            string FinancialYear = ((string)(inValues[4]));
            System.DateTime Date = ((System.DateTime)(inValues[5]));
            return this.BegingetManualReportCLientData(uid, pass, datastring, FirmNumber, FinancialYear, Date, callback, asyncState);
        }
        
        private object[] OnEndgetManualReportCLientData(System.IAsyncResult result) {
            System.Collections.Generic.List<Model.ManualReport> retVal = this.EndgetManualReportCLientData(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetManualReportCLientDataCompleted(object state) {
            if ((this.getManualReportCLientDataCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getManualReportCLientDataCompleted(this, new getManualReportCLientDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getManualReportCLientDataAsync(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date) {
            this.getManualReportCLientDataAsync(uid, pass, datastring, FirmNumber, FinancialYear, Date, null);
        }
        
        public void getManualReportCLientDataAsync(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date, object userState) {
            if ((this.onBegingetManualReportCLientDataDelegate == null)) {
                this.onBegingetManualReportCLientDataDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetManualReportCLientData);
            }
            if ((this.onEndgetManualReportCLientDataDelegate == null)) {
                this.onEndgetManualReportCLientDataDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetManualReportCLientData);
            }
            if ((this.ongetManualReportCLientDataCompletedDelegate == null)) {
                this.ongetManualReportCLientDataCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetManualReportCLientDataCompleted);
            }
            base.InvokeAsync(this.onBegingetManualReportCLientDataDelegate, new object[] {
                        uid,
                        pass,
                        datastring,
                        FirmNumber,
                        FinancialYear,
                        Date}, this.onEndgetManualReportCLientDataDelegate, this.ongetManualReportCLientDataCompletedDelegate, userState);
        }
        
        public System.Collections.Generic.List<string> getManualReport(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date, string Type) {
            return base.Channel.getManualReport(uid, pass, datastring, FirmNumber, FinancialYear, Date, Type);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetManualReport(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date, string Type, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetManualReport(uid, pass, datastring, FirmNumber, FinancialYear, Date, Type, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<string> EndgetManualReport(System.IAsyncResult result) {
            return base.Channel.EndgetManualReport(result);
        }
        
        private System.IAsyncResult OnBegingetManualReport(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string uid = ((string)(inValues[0]));
            string pass = ((string)(inValues[1]));
            string datastring = ((string)(inValues[2]));
            string FirmNumber = ((string)(inValues[3]));
            string FinancialYear = ((string)(inValues[4]));
            System.DateTime Date = ((System.DateTime)(inValues[5]));
            string Type = ((string)(inValues[6]));
            return this.BegingetManualReport(uid, pass, datastring, FirmNumber, FinancialYear, Date, Type, callback, asyncState);
        }
        
        private object[] OnEndgetManualReport(System.IAsyncResult result) {
            System.Collections.Generic.List<string> retVal = this.EndgetManualReport(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetManualReportCompleted(object state) {
            if ((this.getManualReportCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getManualReportCompleted(this, new getManualReportCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getManualReportAsync(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date, string Type) {
            this.getManualReportAsync(uid, pass, datastring, FirmNumber, FinancialYear, Date, Type, null);
        }
        
        public void getManualReportAsync(string uid, string pass, string datastring, string FirmNumber, string FinancialYear, System.DateTime Date, string Type, object userState) {
            if ((this.onBegingetManualReportDelegate == null)) {
                this.onBegingetManualReportDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetManualReport);
            }
            if ((this.onEndgetManualReportDelegate == null)) {
                this.onEndgetManualReportDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetManualReport);
            }
            if ((this.ongetManualReportCompletedDelegate == null)) {
                this.ongetManualReportCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetManualReportCompleted);
            }
            base.InvokeAsync(this.onBegingetManualReportDelegate, new object[] {
                        uid,
                        pass,
                        datastring,
                        FirmNumber,
                        FinancialYear,
                        Date,
                        Type}, this.onEndgetManualReportDelegate, this.ongetManualReportCompletedDelegate, userState);
        }
        
        public void getReportToExport(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType) {
            base.Channel.getReportToExport(datastring, uid, pass, FirmNumber, currDate, item, jobType);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetReportToExport(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetReportToExport(datastring, uid, pass, FirmNumber, currDate, item, jobType, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetReportToExport(System.IAsyncResult result) {
            base.Channel.EndgetReportToExport(result);
        }
        
        private System.IAsyncResult OnBegingetReportToExport(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string datastring = ((string)(inValues[0]));
            string uid = ((string)(inValues[1]));
            string pass = ((string)(inValues[2]));
            string FirmNumber = ((string)(inValues[3]));
            System.DateTime currDate = ((System.DateTime)(inValues[4]));
            Model.MailClientParameter item = ((Model.MailClientParameter)(inValues[5]));
            Model.JobType jobType = ((Model.JobType)(inValues[6]));
            return this.BegingetReportToExport(datastring, uid, pass, FirmNumber, currDate, item, jobType, callback, asyncState);
        }
        
        private object[] OnEndgetReportToExport(System.IAsyncResult result) {
            this.EndgetReportToExport(result);
            return null;
        }
        
        private void OngetReportToExportCompleted(object state) {
            if ((this.getReportToExportCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getReportToExportCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getReportToExportAsync(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType) {
            this.getReportToExportAsync(datastring, uid, pass, FirmNumber, currDate, item, jobType, null);
        }
        
        public void getReportToExportAsync(string datastring, string uid, string pass, string FirmNumber, System.DateTime currDate, Model.MailClientParameter item, Model.JobType jobType, object userState) {
            if ((this.onBegingetReportToExportDelegate == null)) {
                this.onBegingetReportToExportDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetReportToExport);
            }
            if ((this.onEndgetReportToExportDelegate == null)) {
                this.onEndgetReportToExportDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetReportToExport);
            }
            if ((this.ongetReportToExportCompletedDelegate == null)) {
                this.ongetReportToExportCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetReportToExportCompleted);
            }
            base.InvokeAsync(this.onBegingetReportToExportDelegate, new object[] {
                        datastring,
                        uid,
                        pass,
                        FirmNumber,
                        currDate,
                        item,
                        jobType}, this.onEndgetReportToExportDelegate, this.ongetReportToExportCompletedDelegate, userState);
        }
        
        public byte[] getJobMasterDetails(string UserName, string Password, string DataString, string JobName, string JobType, string FirmName) {
            return base.Channel.getJobMasterDetails(UserName, Password, DataString, JobName, JobType, FirmName);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetJobMasterDetails(string UserName, string Password, string DataString, string JobName, string JobType, string FirmName, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetJobMasterDetails(UserName, Password, DataString, JobName, JobType, FirmName, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public byte[] EndgetJobMasterDetails(System.IAsyncResult result) {
            return base.Channel.EndgetJobMasterDetails(result);
        }
        
        private System.IAsyncResult OnBegingetJobMasterDetails(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string UserName = ((string)(inValues[0]));
            string Password = ((string)(inValues[1]));
            string DataString = ((string)(inValues[2]));
            string JobName = ((string)(inValues[3]));
            string JobType = ((string)(inValues[4]));
            string FirmName = ((string)(inValues[5]));
            return this.BegingetJobMasterDetails(UserName, Password, DataString, JobName, JobType, FirmName, callback, asyncState);
        }
        
        private object[] OnEndgetJobMasterDetails(System.IAsyncResult result) {
            byte[] retVal = this.EndgetJobMasterDetails(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetJobMasterDetailsCompleted(object state) {
            if ((this.getJobMasterDetailsCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getJobMasterDetailsCompleted(this, new getJobMasterDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getJobMasterDetailsAsync(string UserName, string Password, string DataString, string JobName, string JobType, string FirmName) {
            this.getJobMasterDetailsAsync(UserName, Password, DataString, JobName, JobType, FirmName, null);
        }
        
        public void getJobMasterDetailsAsync(string UserName, string Password, string DataString, string JobName, string JobType, string FirmName, object userState) {
            if ((this.onBegingetJobMasterDetailsDelegate == null)) {
                this.onBegingetJobMasterDetailsDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetJobMasterDetails);
            }
            if ((this.onEndgetJobMasterDetailsDelegate == null)) {
                this.onEndgetJobMasterDetailsDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetJobMasterDetails);
            }
            if ((this.ongetJobMasterDetailsCompletedDelegate == null)) {
                this.ongetJobMasterDetailsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetJobMasterDetailsCompleted);
            }
            base.InvokeAsync(this.onBegingetJobMasterDetailsDelegate, new object[] {
                        UserName,
                        Password,
                        DataString,
                        JobName,
                        JobType,
                        FirmName}, this.onEndgetJobMasterDetailsDelegate, this.ongetJobMasterDetailsCompletedDelegate, userState);
        }
        
        public void sendManualMail(byte[] mByte, string Type, string DataPath, Model.MailContent mMailContent) {
            base.Channel.sendManualMail(mByte, Type, DataPath, mMailContent);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginsendManualMail(byte[] mByte, string Type, string DataPath, Model.MailContent mMailContent, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginsendManualMail(mByte, Type, DataPath, mMailContent, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndsendManualMail(System.IAsyncResult result) {
            base.Channel.EndsendManualMail(result);
        }
        
        private System.IAsyncResult OnBeginsendManualMail(object[] inValues, System.AsyncCallback callback, object asyncState) {
            byte[] mByte = ((byte[])(inValues[0]));
            string Type = ((string)(inValues[1]));
            string DataPath = ((string)(inValues[2]));
            Model.MailContent mMailContent = ((Model.MailContent)(inValues[3]));
            return this.BeginsendManualMail(mByte, Type, DataPath, mMailContent, callback, asyncState);
        }
        
        private object[] OnEndsendManualMail(System.IAsyncResult result) {
            this.EndsendManualMail(result);
            return null;
        }
        
        private void OnsendManualMailCompleted(object state) {
            if ((this.sendManualMailCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.sendManualMailCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void sendManualMailAsync(byte[] mByte, string Type, string DataPath, Model.MailContent mMailContent) {
            this.sendManualMailAsync(mByte, Type, DataPath, mMailContent, null);
        }
        
        public void sendManualMailAsync(byte[] mByte, string Type, string DataPath, Model.MailContent mMailContent, object userState) {
            if ((this.onBeginsendManualMailDelegate == null)) {
                this.onBeginsendManualMailDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginsendManualMail);
            }
            if ((this.onEndsendManualMailDelegate == null)) {
                this.onEndsendManualMailDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndsendManualMail);
            }
            if ((this.onsendManualMailCompletedDelegate == null)) {
                this.onsendManualMailCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnsendManualMailCompleted);
            }
            base.InvokeAsync(this.onBeginsendManualMailDelegate, new object[] {
                        mByte,
                        Type,
                        DataPath,
                        mMailContent}, this.onEndsendManualMailDelegate, this.onsendManualMailCompletedDelegate, userState);
        }
        
        public string deleteJob(string jobType, string JobName) {
            return base.Channel.deleteJob(jobType, JobName);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegindeleteJob(string jobType, string JobName, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegindeleteJob(jobType, JobName, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EnddeleteJob(System.IAsyncResult result) {
            return base.Channel.EnddeleteJob(result);
        }
        
        private System.IAsyncResult OnBegindeleteJob(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string jobType = ((string)(inValues[0]));
            string JobName = ((string)(inValues[1]));
            return this.BegindeleteJob(jobType, JobName, callback, asyncState);
        }
        
        private object[] OnEnddeleteJob(System.IAsyncResult result) {
            string retVal = this.EnddeleteJob(result);
            return new object[] {
                    retVal};
        }
        
        private void OndeleteJobCompleted(object state) {
            if ((this.deleteJobCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.deleteJobCompleted(this, new deleteJobCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void deleteJobAsync(string jobType, string JobName) {
            this.deleteJobAsync(jobType, JobName, null);
        }
        
        public void deleteJobAsync(string jobType, string JobName, object userState) {
            if ((this.onBegindeleteJobDelegate == null)) {
                this.onBegindeleteJobDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegindeleteJob);
            }
            if ((this.onEnddeleteJobDelegate == null)) {
                this.onEnddeleteJobDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEnddeleteJob);
            }
            if ((this.ondeleteJobCompletedDelegate == null)) {
                this.ondeleteJobCompletedDelegate = new System.Threading.SendOrPostCallback(this.OndeleteJobCompleted);
            }
            base.InvokeAsync(this.onBegindeleteJobDelegate, new object[] {
                        jobType,
                        JobName}, this.onEnddeleteJobDelegate, this.ondeleteJobCompletedDelegate, userState);
        }
        
        public byte[] getJobMaster() {
            return base.Channel.getJobMaster();
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetJobMaster(System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetJobMaster(callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public byte[] EndgetJobMaster(System.IAsyncResult result) {
            return base.Channel.EndgetJobMaster(result);
        }
        
        private System.IAsyncResult OnBegingetJobMaster(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return this.BegingetJobMaster(callback, asyncState);
        }
        
        private object[] OnEndgetJobMaster(System.IAsyncResult result) {
            byte[] retVal = this.EndgetJobMaster(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetJobMasterCompleted(object state) {
            if ((this.getJobMasterCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getJobMasterCompleted(this, new getJobMasterCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getJobMasterAsync() {
            this.getJobMasterAsync(null);
        }
        
        public void getJobMasterAsync(object userState) {
            if ((this.onBegingetJobMasterDelegate == null)) {
                this.onBegingetJobMasterDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetJobMaster);
            }
            if ((this.onEndgetJobMasterDelegate == null)) {
                this.onEndgetJobMasterDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetJobMaster);
            }
            if ((this.ongetJobMasterCompletedDelegate == null)) {
                this.ongetJobMasterCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetJobMasterCompleted);
            }
            base.InvokeAsync(this.onBegingetJobMasterDelegate, null, this.onEndgetJobMasterDelegate, this.ongetJobMasterCompletedDelegate, userState);
        }
        
        public string GetPetra(Model.MailClientParameter item, System.DateTime rptDate) {
            return base.Channel.GetPetra(item, rptDate);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetPetra(Model.MailClientParameter item, System.DateTime rptDate, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetPetra(item, rptDate, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndGetPetra(System.IAsyncResult result) {
            return base.Channel.EndGetPetra(result);
        }
        
        private System.IAsyncResult OnBeginGetPetra(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Model.MailClientParameter item = ((Model.MailClientParameter)(inValues[0]));
            System.DateTime rptDate = ((System.DateTime)(inValues[1]));
            return this.BeginGetPetra(item, rptDate, callback, asyncState);
        }
        
        private object[] OnEndGetPetra(System.IAsyncResult result) {
            string retVal = this.EndGetPetra(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetPetraCompleted(object state) {
            if ((this.GetPetraCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.GetPetraCompleted(this, new GetPetraCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetPetraAsync(Model.MailClientParameter item, System.DateTime rptDate) {
            this.GetPetraAsync(item, rptDate, null);
        }
        
        public void GetPetraAsync(Model.MailClientParameter item, System.DateTime rptDate, object userState) {
            if ((this.onBeginGetPetraDelegate == null)) {
                this.onBeginGetPetraDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginGetPetra);
            }
            if ((this.onEndGetPetraDelegate == null)) {
                this.onEndGetPetraDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndGetPetra);
            }
            if ((this.onGetPetraCompletedDelegate == null)) {
                this.onGetPetraCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetPetraCompleted);
            }
            base.InvokeAsync(this.onBeginGetPetraDelegate, new object[] {
                        item,
                        rptDate}, this.onEndGetPetraDelegate, this.onGetPetraCompletedDelegate, userState);
        }
        
        public void getETL(string JobType, System.DateTime rptDate, string ManualPath) {
            base.Channel.getETL(JobType, rptDate, ManualPath);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetETL(string JobType, System.DateTime rptDate, string ManualPath, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetETL(JobType, rptDate, ManualPath, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndgetETL(System.IAsyncResult result) {
            base.Channel.EndgetETL(result);
        }
        
        private System.IAsyncResult OnBegingetETL(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string JobType = ((string)(inValues[0]));
            System.DateTime rptDate = ((System.DateTime)(inValues[1]));
            string ManualPath = ((string)(inValues[2]));
            return this.BegingetETL(JobType, rptDate, ManualPath, callback, asyncState);
        }
        
        private object[] OnEndgetETL(System.IAsyncResult result) {
            this.EndgetETL(result);
            return null;
        }
        
        private void OngetETLCompleted(object state) {
            if ((this.getETLCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getETLCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getETLAsync(string JobType, System.DateTime rptDate, string ManualPath) {
            this.getETLAsync(JobType, rptDate, ManualPath, null);
        }
        
        public void getETLAsync(string JobType, System.DateTime rptDate, string ManualPath, object userState) {
            if ((this.onBegingetETLDelegate == null)) {
                this.onBegingetETLDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetETL);
            }
            if ((this.onEndgetETLDelegate == null)) {
                this.onEndgetETLDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetETL);
            }
            if ((this.ongetETLCompletedDelegate == null)) {
                this.ongetETLCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetETLCompleted);
            }
            base.InvokeAsync(this.onBegingetETLDelegate, new object[] {
                        JobType,
                        rptDate,
                        ManualPath}, this.onEndgetETLDelegate, this.ongetETLCompletedDelegate, userState);
        }
        
        public System.Collections.Generic.List<Model.ClientDetail> getClientDetail(out string DatPath, System.DateTime rptDate, int FinancialYear, bool FamilyWise) {
            return base.Channel.getClientDetail(out DatPath, rptDate, FinancialYear, FamilyWise);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetClientDetail(System.DateTime rptDate, int FinancialYear, bool FamilyWise, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetClientDetail(rptDate, FinancialYear, FamilyWise, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<Model.ClientDetail> EndgetClientDetail(out string DatPath, System.IAsyncResult result) {
            return base.Channel.EndgetClientDetail(out DatPath, result);
        }
        
        private System.IAsyncResult OnBegingetClientDetail(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.DateTime rptDate = ((System.DateTime)(inValues[0]));
            int FinancialYear = ((int)(inValues[1]));
            bool FamilyWise = ((bool)(inValues[2]));
            return this.BegingetClientDetail(rptDate, FinancialYear, FamilyWise, callback, asyncState);
        }
        
        private object[] OnEndgetClientDetail(System.IAsyncResult result) {
            string DatPath;
            System.Collections.Generic.List<Model.ClientDetail> retVal = this.EndgetClientDetail(out DatPath, result);
            return new object[] {
                    DatPath,
                    retVal};
        }
        
        private void OngetClientDetailCompleted(object state) {
            if ((this.getClientDetailCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getClientDetailCompleted(this, new getClientDetailCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getClientDetailAsync(System.DateTime rptDate, int FinancialYear, bool FamilyWise) {
            this.getClientDetailAsync(rptDate, FinancialYear, FamilyWise, null);
        }
        
        public void getClientDetailAsync(System.DateTime rptDate, int FinancialYear, bool FamilyWise, object userState) {
            if ((this.onBegingetClientDetailDelegate == null)) {
                this.onBegingetClientDetailDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetClientDetail);
            }
            if ((this.onEndgetClientDetailDelegate == null)) {
                this.onEndgetClientDetailDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetClientDetail);
            }
            if ((this.ongetClientDetailCompletedDelegate == null)) {
                this.ongetClientDetailCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetClientDetailCompleted);
            }
            base.InvokeAsync(this.onBegingetClientDetailDelegate, new object[] {
                        rptDate,
                        FinancialYear,
                        FamilyWise}, this.onEndgetClientDetailDelegate, this.ongetClientDetailCompletedDelegate, userState);
        }
        
        public System.Collections.Generic.List<string> generateReport(System.Collections.Generic.List<string> clientID, string Path, bool FamilyWise, bool OptOutlag) {
            return base.Channel.generateReport(clientID, Path, FamilyWise, OptOutlag);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingenerateReport(System.Collections.Generic.List<string> clientID, string Path, bool FamilyWise, bool OptOutlag, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingenerateReport(clientID, Path, FamilyWise, OptOutlag, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<string> EndgenerateReport(System.IAsyncResult result) {
            return base.Channel.EndgenerateReport(result);
        }
        
        private System.IAsyncResult OnBegingenerateReport(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.Collections.Generic.List<string> clientID = ((System.Collections.Generic.List<string>)(inValues[0]));
            string Path = ((string)(inValues[1]));
            bool FamilyWise = ((bool)(inValues[2]));
            bool OptOutlag = ((bool)(inValues[3]));
            return this.BegingenerateReport(clientID, Path, FamilyWise, OptOutlag, callback, asyncState);
        }
        
        private object[] OnEndgenerateReport(System.IAsyncResult result) {
            System.Collections.Generic.List<string> retVal = this.EndgenerateReport(result);
            return new object[] {
                    retVal};
        }
        
        private void OngenerateReportCompleted(object state) {
            if ((this.generateReportCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.generateReportCompleted(this, new generateReportCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void generateReportAsync(System.Collections.Generic.List<string> clientID, string Path, bool FamilyWise, bool OptOutlag) {
            this.generateReportAsync(clientID, Path, FamilyWise, OptOutlag, null);
        }
        
        public void generateReportAsync(System.Collections.Generic.List<string> clientID, string Path, bool FamilyWise, bool OptOutlag, object userState) {
            if ((this.onBegingenerateReportDelegate == null)) {
                this.onBegingenerateReportDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingenerateReport);
            }
            if ((this.onEndgenerateReportDelegate == null)) {
                this.onEndgenerateReportDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgenerateReport);
            }
            if ((this.ongenerateReportCompletedDelegate == null)) {
                this.ongenerateReportCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngenerateReportCompleted);
            }
            base.InvokeAsync(this.onBegingenerateReportDelegate, new object[] {
                        clientID,
                        Path,
                        FamilyWise,
                        OptOutlag}, this.onEndgenerateReportDelegate, this.ongenerateReportCompletedDelegate, userState);
        }
        
        public string getStatement(System.DateTime from_Date, System.DateTime to_Date, string MailBody, string mailsubject, string Sender, string DataPath, System.Collections.Generic.List<string> Clients) {
            return base.Channel.getStatement(from_Date, to_Date, MailBody, mailsubject, Sender, DataPath, Clients);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetStatement(System.DateTime from_Date, System.DateTime to_Date, string MailBody, string mailsubject, string Sender, string DataPath, System.Collections.Generic.List<string> Clients, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetStatement(from_Date, to_Date, MailBody, mailsubject, Sender, DataPath, Clients, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndgetStatement(System.IAsyncResult result) {
            return base.Channel.EndgetStatement(result);
        }
        
        private System.IAsyncResult OnBegingetStatement(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.DateTime from_Date = ((System.DateTime)(inValues[0]));
            System.DateTime to_Date = ((System.DateTime)(inValues[1]));
            string MailBody = ((string)(inValues[2]));
            string mailsubject = ((string)(inValues[3]));
            string Sender = ((string)(inValues[4]));
            string DataPath = ((string)(inValues[5]));
            System.Collections.Generic.List<string> Clients = ((System.Collections.Generic.List<string>)(inValues[6]));
            return this.BegingetStatement(from_Date, to_Date, MailBody, mailsubject, Sender, DataPath, Clients, callback, asyncState);
        }
        
        private object[] OnEndgetStatement(System.IAsyncResult result) {
            string retVal = this.EndgetStatement(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetStatementCompleted(object state) {
            if ((this.getStatementCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getStatementCompleted(this, new getStatementCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getStatementAsync(System.DateTime from_Date, System.DateTime to_Date, string MailBody, string mailsubject, string Sender, string DataPath, System.Collections.Generic.List<string> Clients) {
            this.getStatementAsync(from_Date, to_Date, MailBody, mailsubject, Sender, DataPath, Clients, null);
        }
        
        public void getStatementAsync(System.DateTime from_Date, System.DateTime to_Date, string MailBody, string mailsubject, string Sender, string DataPath, System.Collections.Generic.List<string> Clients, object userState) {
            if ((this.onBegingetStatementDelegate == null)) {
                this.onBegingetStatementDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetStatement);
            }
            if ((this.onEndgetStatementDelegate == null)) {
                this.onEndgetStatementDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetStatement);
            }
            if ((this.ongetStatementCompletedDelegate == null)) {
                this.ongetStatementCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetStatementCompleted);
            }
            base.InvokeAsync(this.onBegingetStatementDelegate, new object[] {
                        from_Date,
                        to_Date,
                        MailBody,
                        mailsubject,
                        Sender,
                        DataPath,
                        Clients}, this.onEndgetStatementDelegate, this.ongetStatementCompletedDelegate, userState);
        }
        
        public string generateStatement(System.Collections.Generic.List<string> clientID, string DataPath) {
            return base.Channel.generateStatement(clientID, DataPath);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingenerateStatement(System.Collections.Generic.List<string> clientID, string DataPath, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingenerateStatement(clientID, DataPath, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndgenerateStatement(System.IAsyncResult result) {
            return base.Channel.EndgenerateStatement(result);
        }
        
        private System.IAsyncResult OnBegingenerateStatement(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.Collections.Generic.List<string> clientID = ((System.Collections.Generic.List<string>)(inValues[0]));
            string DataPath = ((string)(inValues[1]));
            return this.BegingenerateStatement(clientID, DataPath, callback, asyncState);
        }
        
        private object[] OnEndgenerateStatement(System.IAsyncResult result) {
            string retVal = this.EndgenerateStatement(result);
            return new object[] {
                    retVal};
        }
        
        private void OngenerateStatementCompleted(object state) {
            if ((this.generateStatementCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.generateStatementCompleted(this, new generateStatementCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void generateStatementAsync(System.Collections.Generic.List<string> clientID, string DataPath) {
            this.generateStatementAsync(clientID, DataPath, null);
        }
        
        public void generateStatementAsync(System.Collections.Generic.List<string> clientID, string DataPath, object userState) {
            if ((this.onBegingenerateStatementDelegate == null)) {
                this.onBegingenerateStatementDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingenerateStatement);
            }
            if ((this.onEndgenerateStatementDelegate == null)) {
                this.onEndgenerateStatementDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgenerateStatement);
            }
            if ((this.ongenerateStatementCompletedDelegate == null)) {
                this.ongenerateStatementCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngenerateStatementCompleted);
            }
            base.InvokeAsync(this.onBegingenerateStatementDelegate, new object[] {
                        clientID,
                        DataPath}, this.onEndgenerateStatementDelegate, this.ongenerateStatementCompletedDelegate, userState);
        }
        
        public System.Collections.Generic.List<Model.ClientDetail> getStatementClient(out string DataPath, System.DateTime Fromdate, System.DateTime ToDate) {
            return base.Channel.getStatementClient(out DataPath, Fromdate, ToDate);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetStatementClient(System.DateTime Fromdate, System.DateTime ToDate, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetStatementClient(Fromdate, ToDate, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<Model.ClientDetail> EndgetStatementClient(out string DataPath, System.IAsyncResult result) {
            return base.Channel.EndgetStatementClient(out DataPath, result);
        }
        
        private System.IAsyncResult OnBegingetStatementClient(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.DateTime Fromdate = ((System.DateTime)(inValues[0]));
            System.DateTime ToDate = ((System.DateTime)(inValues[1]));
            return this.BegingetStatementClient(Fromdate, ToDate, callback, asyncState);
        }
        
        private object[] OnEndgetStatementClient(System.IAsyncResult result) {
            string DataPath;
            System.Collections.Generic.List<Model.ClientDetail> retVal = this.EndgetStatementClient(out DataPath, result);
            return new object[] {
                    DataPath,
                    retVal};
        }
        
        private void OngetStatementClientCompleted(object state) {
            if ((this.getStatementClientCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getStatementClientCompleted(this, new getStatementClientCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getStatementClientAsync(System.DateTime Fromdate, System.DateTime ToDate) {
            this.getStatementClientAsync(Fromdate, ToDate, null);
        }
        
        public void getStatementClientAsync(System.DateTime Fromdate, System.DateTime ToDate, object userState) {
            if ((this.onBegingetStatementClientDelegate == null)) {
                this.onBegingetStatementClientDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetStatementClient);
            }
            if ((this.onEndgetStatementClientDelegate == null)) {
                this.onEndgetStatementClientDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetStatementClient);
            }
            if ((this.ongetStatementClientCompletedDelegate == null)) {
                this.ongetStatementClientCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetStatementClientCompleted);
            }
            base.InvokeAsync(this.onBegingetStatementClientDelegate, new object[] {
                        Fromdate,
                        ToDate}, this.onEndgetStatementClientDelegate, this.ongetStatementClientCompletedDelegate, userState);
        }
        
        public byte[] getAuditReportRulesToDeliver(System.DateTime stDate, System.DateTime EndDate, string Operator) {
            return base.Channel.getAuditReportRulesToDeliver(stDate, EndDate, Operator);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetAuditReportRulesToDeliver(System.DateTime stDate, System.DateTime EndDate, string Operator, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetAuditReportRulesToDeliver(stDate, EndDate, Operator, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public byte[] EndgetAuditReportRulesToDeliver(System.IAsyncResult result) {
            return base.Channel.EndgetAuditReportRulesToDeliver(result);
        }
        
        private System.IAsyncResult OnBegingetAuditReportRulesToDeliver(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.DateTime stDate = ((System.DateTime)(inValues[0]));
            System.DateTime EndDate = ((System.DateTime)(inValues[1]));
            string Operator = ((string)(inValues[2]));
            return this.BegingetAuditReportRulesToDeliver(stDate, EndDate, Operator, callback, asyncState);
        }
        
        private object[] OnEndgetAuditReportRulesToDeliver(System.IAsyncResult result) {
            byte[] retVal = this.EndgetAuditReportRulesToDeliver(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetAuditReportRulesToDeliverCompleted(object state) {
            if ((this.getAuditReportRulesToDeliverCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getAuditReportRulesToDeliverCompleted(this, new getAuditReportRulesToDeliverCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getAuditReportRulesToDeliverAsync(System.DateTime stDate, System.DateTime EndDate, string Operator) {
            this.getAuditReportRulesToDeliverAsync(stDate, EndDate, Operator, null);
        }
        
        public void getAuditReportRulesToDeliverAsync(System.DateTime stDate, System.DateTime EndDate, string Operator, object userState) {
            if ((this.onBegingetAuditReportRulesToDeliverDelegate == null)) {
                this.onBegingetAuditReportRulesToDeliverDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetAuditReportRulesToDeliver);
            }
            if ((this.onEndgetAuditReportRulesToDeliverDelegate == null)) {
                this.onEndgetAuditReportRulesToDeliverDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetAuditReportRulesToDeliver);
            }
            if ((this.ongetAuditReportRulesToDeliverCompletedDelegate == null)) {
                this.ongetAuditReportRulesToDeliverCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetAuditReportRulesToDeliverCompleted);
            }
            base.InvokeAsync(this.onBegingetAuditReportRulesToDeliverDelegate, new object[] {
                        stDate,
                        EndDate,
                        Operator}, this.onEndgetAuditReportRulesToDeliverDelegate, this.ongetAuditReportRulesToDeliverCompletedDelegate, userState);
        }
        
        public byte[] getAuditReportUsUkJobSetting(System.DateTime stDate, System.DateTime EndDate, string Operator) {
            return base.Channel.getAuditReportUsUkJobSetting(stDate, EndDate, Operator);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetAuditReportUsUkJobSetting(System.DateTime stDate, System.DateTime EndDate, string Operator, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetAuditReportUsUkJobSetting(stDate, EndDate, Operator, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public byte[] EndgetAuditReportUsUkJobSetting(System.IAsyncResult result) {
            return base.Channel.EndgetAuditReportUsUkJobSetting(result);
        }
        
        private System.IAsyncResult OnBegingetAuditReportUsUkJobSetting(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.DateTime stDate = ((System.DateTime)(inValues[0]));
            System.DateTime EndDate = ((System.DateTime)(inValues[1]));
            string Operator = ((string)(inValues[2]));
            return this.BegingetAuditReportUsUkJobSetting(stDate, EndDate, Operator, callback, asyncState);
        }
        
        private object[] OnEndgetAuditReportUsUkJobSetting(System.IAsyncResult result) {
            byte[] retVal = this.EndgetAuditReportUsUkJobSetting(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetAuditReportUsUkJobSettingCompleted(object state) {
            if ((this.getAuditReportUsUkJobSettingCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getAuditReportUsUkJobSettingCompleted(this, new getAuditReportUsUkJobSettingCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getAuditReportUsUkJobSettingAsync(System.DateTime stDate, System.DateTime EndDate, string Operator) {
            this.getAuditReportUsUkJobSettingAsync(stDate, EndDate, Operator, null);
        }
        
        public void getAuditReportUsUkJobSettingAsync(System.DateTime stDate, System.DateTime EndDate, string Operator, object userState) {
            if ((this.onBegingetAuditReportUsUkJobSettingDelegate == null)) {
                this.onBegingetAuditReportUsUkJobSettingDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetAuditReportUsUkJobSetting);
            }
            if ((this.onEndgetAuditReportUsUkJobSettingDelegate == null)) {
                this.onEndgetAuditReportUsUkJobSettingDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetAuditReportUsUkJobSetting);
            }
            if ((this.ongetAuditReportUsUkJobSettingCompletedDelegate == null)) {
                this.ongetAuditReportUsUkJobSettingCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetAuditReportUsUkJobSettingCompleted);
            }
            base.InvokeAsync(this.onBegingetAuditReportUsUkJobSettingDelegate, new object[] {
                        stDate,
                        EndDate,
                        Operator}, this.onEndgetAuditReportUsUkJobSettingDelegate, this.ongetAuditReportUsUkJobSettingCompletedDelegate, userState);
        }
        
        public byte[] getAuditReportDomicileCountryLookUp(System.DateTime stDate, System.DateTime EndDate, string Operator) {
            return base.Channel.getAuditReportDomicileCountryLookUp(stDate, EndDate, Operator);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetAuditReportDomicileCountryLookUp(System.DateTime stDate, System.DateTime EndDate, string Operator, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetAuditReportDomicileCountryLookUp(stDate, EndDate, Operator, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public byte[] EndgetAuditReportDomicileCountryLookUp(System.IAsyncResult result) {
            return base.Channel.EndgetAuditReportDomicileCountryLookUp(result);
        }
        
        private System.IAsyncResult OnBegingetAuditReportDomicileCountryLookUp(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.DateTime stDate = ((System.DateTime)(inValues[0]));
            System.DateTime EndDate = ((System.DateTime)(inValues[1]));
            string Operator = ((string)(inValues[2]));
            return this.BegingetAuditReportDomicileCountryLookUp(stDate, EndDate, Operator, callback, asyncState);
        }
        
        private object[] OnEndgetAuditReportDomicileCountryLookUp(System.IAsyncResult result) {
            byte[] retVal = this.EndgetAuditReportDomicileCountryLookUp(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetAuditReportDomicileCountryLookUpCompleted(object state) {
            if ((this.getAuditReportDomicileCountryLookUpCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getAuditReportDomicileCountryLookUpCompleted(this, new getAuditReportDomicileCountryLookUpCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getAuditReportDomicileCountryLookUpAsync(System.DateTime stDate, System.DateTime EndDate, string Operator) {
            this.getAuditReportDomicileCountryLookUpAsync(stDate, EndDate, Operator, null);
        }
        
        public void getAuditReportDomicileCountryLookUpAsync(System.DateTime stDate, System.DateTime EndDate, string Operator, object userState) {
            if ((this.onBegingetAuditReportDomicileCountryLookUpDelegate == null)) {
                this.onBegingetAuditReportDomicileCountryLookUpDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetAuditReportDomicileCountryLookUp);
            }
            if ((this.onEndgetAuditReportDomicileCountryLookUpDelegate == null)) {
                this.onEndgetAuditReportDomicileCountryLookUpDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetAuditReportDomicileCountryLookUp);
            }
            if ((this.ongetAuditReportDomicileCountryLookUpCompletedDelegate == null)) {
                this.ongetAuditReportDomicileCountryLookUpCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetAuditReportDomicileCountryLookUpCompleted);
            }
            base.InvokeAsync(this.onBegingetAuditReportDomicileCountryLookUpDelegate, new object[] {
                        stDate,
                        EndDate,
                        Operator}, this.onEndgetAuditReportDomicileCountryLookUpDelegate, this.ongetAuditReportDomicileCountryLookUpCompletedDelegate, userState);
        }
        
        public byte[] getOperator() {
            return base.Channel.getOperator();
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetOperator(System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetOperator(callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public byte[] EndgetOperator(System.IAsyncResult result) {
            return base.Channel.EndgetOperator(result);
        }
        
        private System.IAsyncResult OnBegingetOperator(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return this.BegingetOperator(callback, asyncState);
        }
        
        private object[] OnEndgetOperator(System.IAsyncResult result) {
            byte[] retVal = this.EndgetOperator(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetOperatorCompleted(object state) {
            if ((this.getOperatorCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getOperatorCompleted(this, new getOperatorCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getOperatorAsync() {
            this.getOperatorAsync(null);
        }
        
        public void getOperatorAsync(object userState) {
            if ((this.onBegingetOperatorDelegate == null)) {
                this.onBegingetOperatorDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetOperator);
            }
            if ((this.onEndgetOperatorDelegate == null)) {
                this.onEndgetOperatorDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetOperator);
            }
            if ((this.ongetOperatorCompletedDelegate == null)) {
                this.ongetOperatorCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetOperatorCompleted);
            }
            base.InvokeAsync(this.onBegingetOperatorDelegate, null, this.onEndgetOperatorDelegate, this.ongetOperatorCompletedDelegate, userState);
        }
        
        public byte[] getBounceMailData(out string Message, string MailUserName, string MailPassword) {
            return base.Channel.getBounceMailData(out Message, MailUserName, MailPassword);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetBounceMailData(string MailUserName, string MailPassword, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetBounceMailData(MailUserName, MailPassword, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public byte[] EndgetBounceMailData(out string Message, System.IAsyncResult result) {
            return base.Channel.EndgetBounceMailData(out Message, result);
        }
        
        private System.IAsyncResult OnBegingetBounceMailData(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string MailUserName = ((string)(inValues[0]));
            string MailPassword = ((string)(inValues[1]));
            return this.BegingetBounceMailData(MailUserName, MailPassword, callback, asyncState);
        }
        
        private object[] OnEndgetBounceMailData(System.IAsyncResult result) {
            string Message;
            byte[] retVal = this.EndgetBounceMailData(out Message, result);
            return new object[] {
                    Message,
                    retVal};
        }
        
        private void OngetBounceMailDataCompleted(object state) {
            if ((this.getBounceMailDataCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getBounceMailDataCompleted(this, new getBounceMailDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getBounceMailDataAsync(string MailUserName, string MailPassword) {
            this.getBounceMailDataAsync(MailUserName, MailPassword, null);
        }
        
        public void getBounceMailDataAsync(string MailUserName, string MailPassword, object userState) {
            if ((this.onBegingetBounceMailDataDelegate == null)) {
                this.onBegingetBounceMailDataDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetBounceMailData);
            }
            if ((this.onEndgetBounceMailDataDelegate == null)) {
                this.onEndgetBounceMailDataDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetBounceMailData);
            }
            if ((this.ongetBounceMailDataCompletedDelegate == null)) {
                this.ongetBounceMailDataCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetBounceMailDataCompleted);
            }
            base.InvokeAsync(this.onBegingetBounceMailDataDelegate, new object[] {
                        MailUserName,
                        MailPassword}, this.onEndgetBounceMailDataDelegate, this.ongetBounceMailDataCompletedDelegate, userState);
        }
        
        public string ResendEmail(string UserName, string Password, System.Collections.Generic.List<string> lstTransection) {
            return base.Channel.ResendEmail(UserName, Password, lstTransection);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginResendEmail(string UserName, string Password, System.Collections.Generic.List<string> lstTransection, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginResendEmail(UserName, Password, lstTransection, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndResendEmail(System.IAsyncResult result) {
            return base.Channel.EndResendEmail(result);
        }
        
        private System.IAsyncResult OnBeginResendEmail(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string UserName = ((string)(inValues[0]));
            string Password = ((string)(inValues[1]));
            System.Collections.Generic.List<string> lstTransection = ((System.Collections.Generic.List<string>)(inValues[2]));
            return this.BeginResendEmail(UserName, Password, lstTransection, callback, asyncState);
        }
        
        private object[] OnEndResendEmail(System.IAsyncResult result) {
            string retVal = this.EndResendEmail(result);
            return new object[] {
                    retVal};
        }
        
        private void OnResendEmailCompleted(object state) {
            if ((this.ResendEmailCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.ResendEmailCompleted(this, new ResendEmailCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void ResendEmailAsync(string UserName, string Password, System.Collections.Generic.List<string> lstTransection) {
            this.ResendEmailAsync(UserName, Password, lstTransection, null);
        }
        
        public void ResendEmailAsync(string UserName, string Password, System.Collections.Generic.List<string> lstTransection, object userState) {
            if ((this.onBeginResendEmailDelegate == null)) {
                this.onBeginResendEmailDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginResendEmail);
            }
            if ((this.onEndResendEmailDelegate == null)) {
                this.onEndResendEmailDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndResendEmail);
            }
            if ((this.onResendEmailCompletedDelegate == null)) {
                this.onResendEmailCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnResendEmailCompleted);
            }
            base.InvokeAsync(this.onBeginResendEmailDelegate, new object[] {
                        UserName,
                        Password,
                        lstTransection}, this.onEndResendEmailDelegate, this.onResendEmailCompletedDelegate, userState);
        }
        
        public void SendClientWise(System.Collections.Generic.List<string> ContractNos, string Path, bool FamilyWise, bool OptOutlag, System.DateTime rptDate, Model.ContractsPermits mContractsPermits, string Sender, int XFieldNo, System.Collections.Generic.List<Model.FiiFormats> lstFiiFormats) {
            base.Channel.SendClientWise(ContractNos, Path, FamilyWise, OptOutlag, rptDate, mContractsPermits, Sender, XFieldNo, lstFiiFormats);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginSendClientWise(System.Collections.Generic.List<string> ContractNos, string Path, bool FamilyWise, bool OptOutlag, System.DateTime rptDate, Model.ContractsPermits mContractsPermits, string Sender, int XFieldNo, System.Collections.Generic.List<Model.FiiFormats> lstFiiFormats, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSendClientWise(ContractNos, Path, FamilyWise, OptOutlag, rptDate, mContractsPermits, Sender, XFieldNo, lstFiiFormats, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndSendClientWise(System.IAsyncResult result) {
            base.Channel.EndSendClientWise(result);
        }
        
        private System.IAsyncResult OnBeginSendClientWise(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.Collections.Generic.List<string> ContractNos = ((System.Collections.Generic.List<string>)(inValues[0]));
            string Path = ((string)(inValues[1]));
            bool FamilyWise = ((bool)(inValues[2]));
            bool OptOutlag = ((bool)(inValues[3]));
            System.DateTime rptDate = ((System.DateTime)(inValues[4]));
            Model.ContractsPermits mContractsPermits = ((Model.ContractsPermits)(inValues[5]));
            string Sender = ((string)(inValues[6]));
            int XFieldNo = ((int)(inValues[7]));
            System.Collections.Generic.List<Model.FiiFormats> lstFiiFormats = ((System.Collections.Generic.List<Model.FiiFormats>)(inValues[8]));
            return this.BeginSendClientWise(ContractNos, Path, FamilyWise, OptOutlag, rptDate, mContractsPermits, Sender, XFieldNo, lstFiiFormats, callback, asyncState);
        }
        
        private object[] OnEndSendClientWise(System.IAsyncResult result) {
            this.EndSendClientWise(result);
            return null;
        }
        
        private void OnSendClientWiseCompleted(object state) {
            if ((this.SendClientWiseCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.SendClientWiseCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void SendClientWiseAsync(System.Collections.Generic.List<string> ContractNos, string Path, bool FamilyWise, bool OptOutlag, System.DateTime rptDate, Model.ContractsPermits mContractsPermits, string Sender, int XFieldNo, System.Collections.Generic.List<Model.FiiFormats> lstFiiFormats) {
            this.SendClientWiseAsync(ContractNos, Path, FamilyWise, OptOutlag, rptDate, mContractsPermits, Sender, XFieldNo, lstFiiFormats, null);
        }
        
        public void SendClientWiseAsync(System.Collections.Generic.List<string> ContractNos, string Path, bool FamilyWise, bool OptOutlag, System.DateTime rptDate, Model.ContractsPermits mContractsPermits, string Sender, int XFieldNo, System.Collections.Generic.List<Model.FiiFormats> lstFiiFormats, object userState) {
            if ((this.onBeginSendClientWiseDelegate == null)) {
                this.onBeginSendClientWiseDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBeginSendClientWise);
            }
            if ((this.onEndSendClientWiseDelegate == null)) {
                this.onEndSendClientWiseDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndSendClientWise);
            }
            if ((this.onSendClientWiseCompletedDelegate == null)) {
                this.onSendClientWiseCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSendClientWiseCompleted);
            }
            base.InvokeAsync(this.onBeginSendClientWiseDelegate, new object[] {
                        ContractNos,
                        Path,
                        FamilyWise,
                        OptOutlag,
                        rptDate,
                        mContractsPermits,
                        Sender,
                        XFieldNo,
                        lstFiiFormats}, this.onEndSendClientWiseDelegate, this.onSendClientWiseCompletedDelegate, userState);
        }
        
        public System.Collections.Generic.List<Model.ClientDetail> getManualSendingData(out string DatPath, System.DateTime rptDate, int FinancialYear, bool IsFii, string FilterType, string Code, string segment) {
            return base.Channel.getManualSendingData(out DatPath, rptDate, FinancialYear, IsFii, FilterType, Code, segment);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetManualSendingData(System.DateTime rptDate, int FinancialYear, bool IsFii, string FilterType, string Code, string segment, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetManualSendingData(rptDate, FinancialYear, IsFii, FilterType, Code, segment, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<Model.ClientDetail> EndgetManualSendingData(out string DatPath, System.IAsyncResult result) {
            return base.Channel.EndgetManualSendingData(out DatPath, result);
        }
        
        private System.IAsyncResult OnBegingetManualSendingData(object[] inValues, System.AsyncCallback callback, object asyncState) {
            System.DateTime rptDate = ((System.DateTime)(inValues[0]));
            int FinancialYear = ((int)(inValues[1]));
            bool IsFii = ((bool)(inValues[2]));
            string FilterType = ((string)(inValues[3]));
            string Code = ((string)(inValues[4]));
            string segment = ((string)(inValues[5]));
            return this.BegingetManualSendingData(rptDate, FinancialYear, IsFii, FilterType, Code, segment, callback, asyncState);
        }
        
        private object[] OnEndgetManualSendingData(System.IAsyncResult result) {
            string DatPath;
            System.Collections.Generic.List<Model.ClientDetail> retVal = this.EndgetManualSendingData(out DatPath, result);
            return new object[] {
                    DatPath,
                    retVal};
        }
        
        private void OngetManualSendingDataCompleted(object state) {
            if ((this.getManualSendingDataCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getManualSendingDataCompleted(this, new getManualSendingDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getManualSendingDataAsync(System.DateTime rptDate, int FinancialYear, bool IsFii, string FilterType, string Code, string segment) {
            this.getManualSendingDataAsync(rptDate, FinancialYear, IsFii, FilterType, Code, segment, null);
        }
        
        public void getManualSendingDataAsync(System.DateTime rptDate, int FinancialYear, bool IsFii, string FilterType, string Code, string segment, object userState) {
            if ((this.onBegingetManualSendingDataDelegate == null)) {
                this.onBegingetManualSendingDataDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetManualSendingData);
            }
            if ((this.onEndgetManualSendingDataDelegate == null)) {
                this.onEndgetManualSendingDataDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetManualSendingData);
            }
            if ((this.ongetManualSendingDataCompletedDelegate == null)) {
                this.ongetManualSendingDataCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetManualSendingDataCompleted);
            }
            base.InvokeAsync(this.onBegingetManualSendingDataDelegate, new object[] {
                        rptDate,
                        FinancialYear,
                        IsFii,
                        FilterType,
                        Code,
                        segment}, this.onEndgetManualSendingDataDelegate, this.ongetManualSendingDataCompletedDelegate, userState);
        }
        
        public Model.clsZipFile getPSGLInterface(string tcDateCheck, System.DateTime tdTransactionDate) {
            return base.Channel.getPSGLInterface(tcDateCheck, tdTransactionDate);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetPSGLInterface(string tcDateCheck, System.DateTime tdTransactionDate, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BegingetPSGLInterface(tcDateCheck, tdTransactionDate, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndgetPSGLInterface(System.IAsyncResult result) {
            return base.Channel.EndgetPSGLInterface(result);
        }
        
        private System.IAsyncResult OnBegingetPSGLInterface(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string tcDateCheck = ((string)(inValues[0]));
            System.DateTime tdTransactionDate = ((System.DateTime)(inValues[1]));
            return this.BegingetPSGLInterface(tcDateCheck, tdTransactionDate, callback, asyncState);
        }
        
        private object[] OnEndgetPSGLInterface(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndgetPSGLInterface(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetPSGLInterfaceCompleted(object state) {
            if ((this.getPSGLInterfaceCompleted != null)) {
                System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<ServiceAddon>.InvokeAsyncCompletedEventArgs)(state));
                this.getPSGLInterfaceCompleted(this, new getPSGLInterfaceCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getPSGLInterfaceAsync(string tcDateCheck, System.DateTime tdTransactionDate) {
            this.getPSGLInterfaceAsync(tcDateCheck, tdTransactionDate, null);
        }
        
        public void getPSGLInterfaceAsync(string tcDateCheck, System.DateTime tdTransactionDate, object userState) {
            if ((this.onBegingetPSGLInterfaceDelegate == null)) {
                this.onBegingetPSGLInterfaceDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.BeginOperationDelegate(this.OnBegingetPSGLInterface);
            }
            if ((this.onEndgetPSGLInterfaceDelegate == null)) {
                this.onEndgetPSGLInterfaceDelegate = new System.ServiceModel.ClientBase<ServiceAddon>.EndOperationDelegate(this.OnEndgetPSGLInterface);
            }
            if ((this.ongetPSGLInterfaceCompletedDelegate == null)) {
                this.ongetPSGLInterfaceCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetPSGLInterfaceCompleted);
            }
            base.InvokeAsync(this.onBegingetPSGLInterfaceDelegate, new object[] {
                        tcDateCheck,
                        tdTransactionDate}, this.onEndgetPSGLInterfaceDelegate, this.ongetPSGLInterfaceCompletedDelegate, userState);
        }
    }
}
