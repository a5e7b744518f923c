namespace FenraTo.UploadProxy {
    using System.Runtime.Serialization;
    using System;
    using System.Runtime.Serialization;
    using System.ComponentModel;
    using System.ServiceModel;
    using System.ServiceModel.Channels;

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="DalneMex.UploadFile", Namespace="http://schemas.datacontract.org/2004/07/FenraTo.Web")]
    [System.SerializableAttribute()]
    public class DalneMexUploadFile : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string FileStoreUrlField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NameField;

        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string FileStoreUrl {
            get {
                return this.FileStoreUrlField;
            }
            set {
                if ((object.ReferenceEquals(this.FileStoreUrlField, value) != true)) {
                    this.FileStoreUrlField = value;
                    this.RaisePropertyChanged("FileStoreUrl");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class DoUploadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DoUploadCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public string vErrorSC {
            get {
                this.RaiseExceptionIfNecessary();
                return ((string)(this.results[0]));
            }
        }

        public DalneMexUploadFile Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((DalneMexUploadFile)(this.results[1]));
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class DalneMexClient : System.ServiceModel.ClientBase<DalneMex>, DalneMex {
        
        private System.ServiceModel.ClientBase<DalneMex>.BeginOperationDelegate onBeginDoUploadDelegate;
        
        private System.ServiceModel.ClientBase<DalneMex>.EndOperationDelegate onEndDoUploadDelegate;
        
        private System.Threading.SendOrPostCallback onDoUploadCompletedDelegate;

        public DalneMexClient() {
        }
        
        public DalneMexClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public DalneMexClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public DalneMexClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public DalneMexClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }

        public event System.EventHandler<DoUploadCompletedEventArgs> DoUploadCompleted;
        
        public DalneMexUploadFile DoUpload(out string vErrorSC, string vFilename, byte[] vContent, bool vAppend) {
            return base.Channel.DoUpload(out vErrorSC, vFilename, vContent, vAppend);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginDoUpload(string vFilename, byte[] vContent, bool vAppend, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDoUpload(vFilename, vContent, vAppend, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public DalneMexUploadFile EndDoUpload(out string vErrorSC, System.IAsyncResult result) {
            return base.Channel.EndDoUpload(out vErrorSC, result);
        }
        
        private System.IAsyncResult OnBeginDoUpload(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string vFilename = ((string)(inValues[0]));
            byte[] vContent = ((byte[])(inValues[1]));
            bool vAppend = ((bool)(inValues[2]));
            return this.BeginDoUpload(vFilename, vContent, vAppend, callback, asyncState);
        }
        
        private object[] OnEndDoUpload(System.IAsyncResult result) {
            string vErrorSC;
            DalneMexUploadFile retVal = this.EndDoUpload(out vErrorSC, result);
            return new object[] {
                    vErrorSC,
                    retVal};
        }
        
        private void OnDoUploadCompleted(object state) {
            if ((this.DoUploadCompleted != null)) {
                System.ServiceModel.ClientBase<DalneMex>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<DalneMex>.InvokeAsyncCompletedEventArgs)(state));
                this.DoUploadCompleted(this, new DoUploadCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void DoUploadAsync(string vFilename, byte[] vContent, bool vAppend) {
            this.DoUploadAsync(vFilename, vContent, vAppend, null);
        }
        
        public void DoUploadAsync(string vFilename, byte[] vContent, bool vAppend, object userState) {
            if ((this.onBeginDoUploadDelegate == null)) {
                this.onBeginDoUploadDelegate = new System.ServiceModel.ClientBase<DalneMex>.BeginOperationDelegate(this.OnBeginDoUpload);
            }
            if ((this.onEndDoUploadDelegate == null)) {
                this.onEndDoUploadDelegate = new System.ServiceModel.ClientBase<DalneMex>.EndOperationDelegate(this.OnEndDoUpload);
            }
            if ((this.onDoUploadCompletedDelegate == null)) {
                this.onDoUploadCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnDoUploadCompleted);
            }
            base.InvokeAsync(this.onBeginDoUploadDelegate, new object[] {
                        vFilename,
                        vContent,
                        vAppend}, this.onEndDoUploadDelegate, this.onDoUploadCompletedDelegate, userState);
        }
    }
}
