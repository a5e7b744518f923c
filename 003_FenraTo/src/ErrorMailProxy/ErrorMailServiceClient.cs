namespace FenraTo.ErrorMailProxy {
    using FenraTo.UploadProxy;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class TestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public TestCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((string)(this.results[0]));
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class SendErrorMailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SendErrorMailCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public DalneMexUploadFile Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((DalneMexUploadFile)(this.results[0]));
            }
        }
        
        public string vErrorSC {
            get {
                base.RaiseExceptionIfNecessary();
                return ((string)(this.results[1]));
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class ErrorMailServiceClient : System.ServiceModel.ClientBase<ErrorMailService>, ErrorMailService {
        
        private BeginOperationDelegate onBeginTestDelegate;
        
        private EndOperationDelegate onEndTestDelegate;
        
        private System.Threading.SendOrPostCallback onTestCompletedDelegate;
        
        private BeginOperationDelegate onBeginSendErrorMailDelegate;
        
        private EndOperationDelegate onEndSendErrorMailDelegate;
        
        private System.Threading.SendOrPostCallback onSendErrorMailCompletedDelegate;
        
        public ErrorMailServiceClient() {
        }
        
        public ErrorMailServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public ErrorMailServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ErrorMailServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ErrorMailServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public event System.EventHandler<TestCompletedEventArgs> TestCompleted;
        
        public event System.EventHandler<SendErrorMailCompletedEventArgs> SendErrorMailCompleted;
        
        public string Test() {
            return base.Channel.Test();
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginTest(System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginTest(callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndTest(System.IAsyncResult result) {
            return base.Channel.EndTest(result);
        }
        
        private System.IAsyncResult OnBeginTest(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return this.BeginTest(callback, asyncState);
        }
        
        private object[] OnEndTest(System.IAsyncResult result) {
            string retVal = this.EndTest(result);
            return new object[] {
                    retVal};
        }
        
        private void OnTestCompleted(object state) {
            if ((this.TestCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.TestCompleted(this, new TestCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void TestAsync() {
            this.TestAsync(null);
        }
        
        public void TestAsync(object userState) {
            if ((this.onBeginTestDelegate == null)) {
                this.onBeginTestDelegate = new BeginOperationDelegate(this.OnBeginTest);
            }
            if ((this.onEndTestDelegate == null)) {
                this.onEndTestDelegate = new EndOperationDelegate(this.OnEndTest);
            }
            if ((this.onTestCompletedDelegate == null)) {
                this.onTestCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnTestCompleted);
            }
            base.InvokeAsync(this.onBeginTestDelegate, null, this.onEndTestDelegate, this.onTestCompletedDelegate, userState);
        }
        
        public DalneMexUploadFile SendErrorMail(out string vErrorSC, string vFilename, byte[] vContent) {
            return base.Channel.SendErrorMail(out vErrorSC, vFilename, vContent);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginSendErrorMail(string vFilename, byte[] vContent, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSendErrorMail(vFilename, vContent, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public DalneMexUploadFile EndSendErrorMail(out string vErrorSC, System.IAsyncResult result) {
            return base.Channel.EndSendErrorMail(out vErrorSC, result);
        }
        
        private System.IAsyncResult OnBeginSendErrorMail(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string vFilename = ((string)(inValues[0]));
            byte[] vContent = ((byte[])(inValues[1]));
            return this.BeginSendErrorMail(vFilename, vContent, callback, asyncState);
        }
        
        private object[] OnEndSendErrorMail(System.IAsyncResult result) {
            string vErrorSC = this.GetDefaultValueForInitialization<string>();
            DalneMexUploadFile retVal = this.EndSendErrorMail(out vErrorSC, result);
            return new object[] {
                    retVal,
                    vErrorSC};
        }
        
        private void OnSendErrorMailCompleted(object state) {
            if ((this.SendErrorMailCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SendErrorMailCompleted(this, new SendErrorMailCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void SendErrorMailAsync(string vFilename, byte[] vContent) {
            this.SendErrorMailAsync(vFilename, vContent, null);
        }
        
        public void SendErrorMailAsync(string vFilename, byte[] vContent, object userState) {
            if ((this.onBeginSendErrorMailDelegate == null)) {
                this.onBeginSendErrorMailDelegate = new BeginOperationDelegate(this.OnBeginSendErrorMail);
            }
            if ((this.onEndSendErrorMailDelegate == null)) {
                this.onEndSendErrorMailDelegate = new EndOperationDelegate(this.OnEndSendErrorMail);
            }
            if ((this.onSendErrorMailCompletedDelegate == null)) {
                this.onSendErrorMailCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSendErrorMailCompleted);
            }
            base.InvokeAsync(this.onBeginSendErrorMailDelegate, new object[] {
                        vFilename,
                        vContent}, this.onEndSendErrorMailDelegate, this.onSendErrorMailCompletedDelegate, userState);
        }
    }
}
