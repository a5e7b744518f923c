namespace FenraTo.DuplexServiceProxy {
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class getCertificateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCertificateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<Model.DigitalCertificate> Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((System.Collections.Generic.List<Model.DigitalCertificate>)(this.results[0]));
            }
        }
    }
}

namespace FenraTo.DuplexServiceProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class DuplexServiceClient : System.ServiceModel.DuplexClientBase<DuplexService>, DuplexService {

        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginFileCountChkOnZipDelegate;

        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndFileCountChkOnZipDelegate;

        private System.Threading.SendOrPostCallback onFileCountChkOnZipCompletedDelegate;

        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginCheckDuplexServiceDelegate;

        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndCheckDuplexServiceDelegate;

        private System.Threading.SendOrPostCallback onCheckDuplexServiceCompletedDelegate;

        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginMailMergeDelegate;

        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndMailMergeDelegate;

        private System.Threading.SendOrPostCallback onMailMergeCompletedDelegate;

        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBeginInsertEmailLogDelegate;

        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndInsertEmailLogDelegate;

        private System.Threading.SendOrPostCallback onInsertEmailLogCompletedDelegate;

        private System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate onBegingetCertificateDelegate;

        private System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate onEndgetCertificateDelegate;

        private System.Threading.SendOrPostCallback ongetCertificateCompletedDelegate;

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

        public event System.EventHandler<FileCountChkOnZipCompletedEventArgs> FileCountChkOnZipCompleted;

        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CheckDuplexServiceCompleted;

        public event System.EventHandler<MailMergeCompletedEventArgs> MailMergeCompleted;

        public event System.EventHandler<InsertEmailLogCompletedEventArgs> InsertEmailLogCompleted;

        public event System.EventHandler<getCertificateCompletedEventArgs> getCertificateCompleted;

        public Model.clsZipFile FileCountChkOnZip(string FileName, string lcFileNameSurfix) {
            return this.Channel.FileCountChkOnZip(FileName, lcFileNameSurfix);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginFileCountChkOnZip(string FileName, string lcFileNameSurfix, System.AsyncCallback callback, object asyncState) {
            return this.Channel.BeginFileCountChkOnZip(FileName, lcFileNameSurfix, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Model.clsZipFile EndFileCountChkOnZip(System.IAsyncResult result) {
            return this.Channel.EndFileCountChkOnZip(result);
        }

        private System.IAsyncResult OnBeginFileCountChkOnZip(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string FileName = ((string)(inValues[0]));
            string lcFileNameSurfix = ((string)(inValues[1]));
            return this.BeginFileCountChkOnZip(FileName, lcFileNameSurfix, callback, asyncState);
        }

        private object[] OnEndFileCountChkOnZip(System.IAsyncResult result) {
            Model.clsZipFile retVal = this.EndFileCountChkOnZip(result);
            return new object[] {
                    retVal};
        }

        private void OnFileCountChkOnZipCompleted(object state) {
            if ((this.FileCountChkOnZipCompleted != null)) {
                System.ServiceModel.ClientBase<FenraTo.DuplexServiceProxy.DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.DuplexServiceProxy.DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.FileCountChkOnZipCompleted(this, new FileCountChkOnZipCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void FileCountChkOnZipAsync(string FileName, string lcFileNameSurfix) {
            this.FileCountChkOnZipAsync(FileName, lcFileNameSurfix, null);
        }

        public void FileCountChkOnZipAsync(string FileName, string lcFileNameSurfix, object userState) {
            if ((this.onBeginFileCountChkOnZipDelegate == null)) {
                this.onBeginFileCountChkOnZipDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginFileCountChkOnZip);
            }
            if ((this.onEndFileCountChkOnZipDelegate == null)) {
                this.onEndFileCountChkOnZipDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndFileCountChkOnZip);
            }
            if ((this.onFileCountChkOnZipCompletedDelegate == null)) {
                this.onFileCountChkOnZipCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnFileCountChkOnZipCompleted);
            }
            this.InvokeAsync(this.onBeginFileCountChkOnZipDelegate, new object[] {
                        FileName,
                        lcFileNameSurfix}, this.onEndFileCountChkOnZipDelegate, this.onFileCountChkOnZipCompletedDelegate, userState);
        }

        public void CheckDuplexService(string vParam) {
            this.Channel.CheckDuplexService(vParam);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginCheckDuplexService(string vParam, System.AsyncCallback callback, object asyncState) {
            return this.Channel.BeginCheckDuplexService(vParam, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void EndCheckDuplexService(System.IAsyncResult result) {
            this.Channel.EndCheckDuplexService(result);
        }

        private System.IAsyncResult OnBeginCheckDuplexService(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string vParam = ((string)(inValues[0]));
            return this.BeginCheckDuplexService(vParam, callback, asyncState);
        }

        private object[] OnEndCheckDuplexService(System.IAsyncResult result) {
            this.EndCheckDuplexService(result);
            return null;
        }

        private void OnCheckDuplexServiceCompleted(object state) {
            if ((this.CheckDuplexServiceCompleted != null)) {
                System.ServiceModel.ClientBase<FenraTo.DuplexServiceProxy.DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.DuplexServiceProxy.DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.CheckDuplexServiceCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        public void CheckDuplexServiceAsync(string vParam) {
            this.CheckDuplexServiceAsync(vParam, null);
        }

        public void CheckDuplexServiceAsync(string vParam, object userState) {
            if ((this.onBeginCheckDuplexServiceDelegate == null)) {
                this.onBeginCheckDuplexServiceDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginCheckDuplexService);
            }
            if ((this.onEndCheckDuplexServiceDelegate == null)) {
                this.onEndCheckDuplexServiceDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndCheckDuplexService);
            }
            if ((this.onCheckDuplexServiceCompletedDelegate == null)) {
                this.onCheckDuplexServiceCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCheckDuplexServiceCompleted);
            }
            this.InvokeAsync(this.onBeginCheckDuplexServiceDelegate, new object[] {
                        vParam}, this.onEndCheckDuplexServiceDelegate, this.onCheckDuplexServiceCompletedDelegate, userState);
        }

        public string MailMerge(string FileName, string MailBody, string mailfrom, System.DateTime dtTransactionDate, System.DateTime dtMaxDate, Model.SignatureType signatureType, string certificateN, string TelnoFen, string FinStartDate, string FinEndDate, string companyAdd, Model.PDFExportCriteria exportCriteria, bool IsEconfirmation, bool IsPasswordProtected, bool IsHolding, bool isClubAnnaxure, System.DateTime VoucherDate, string zipFileNameOld, string lcFileNameSurfix) {
            return this.Channel.MailMerge(FileName, MailBody, mailfrom, dtTransactionDate, dtMaxDate, signatureType, certificateN, TelnoFen, FinStartDate, FinEndDate, companyAdd, exportCriteria, IsEconfirmation, IsPasswordProtected, IsHolding, isClubAnnaxure, VoucherDate, zipFileNameOld, lcFileNameSurfix);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginMailMerge(string FileName, string MailBody, string mailfrom, System.DateTime dtTransactionDate, System.DateTime dtMaxDate, Model.SignatureType signatureType, string certificateN, string TelnoFen, string FinStartDate, string FinEndDate, string companyAdd, Model.PDFExportCriteria exportCriteria, bool IsEconfirmation, bool IsPasswordProtected, bool IsHolding, bool isClubAnnaxure, System.DateTime VoucherDate, string zipFileNameOld, string lcFileNameSurfix, System.AsyncCallback callback, object asyncState) {
            return this.Channel.BeginMailMerge(FileName, MailBody, mailfrom, dtTransactionDate, dtMaxDate, signatureType, certificateN, TelnoFen, FinStartDate, FinEndDate, companyAdd, exportCriteria, IsEconfirmation, IsPasswordProtected, IsHolding, isClubAnnaxure, VoucherDate, zipFileNameOld, lcFileNameSurfix, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndMailMerge(System.IAsyncResult result) {
            return this.Channel.EndMailMerge(result);
        }

        private System.IAsyncResult OnBeginMailMerge(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string FileName = ((string)(inValues[0]));
            string MailBody = ((string)(inValues[1]));
            string mailfrom = ((string)(inValues[2]));
            System.DateTime dtTransactionDate = ((System.DateTime)(inValues[3]));
            System.DateTime dtMaxDate = ((System.DateTime)(inValues[4]));
            Model.SignatureType signatureType = ((Model.SignatureType)(inValues[5]));
            string certificateN = ((string)(inValues[6]));
            string TelnoFen = ((string)(inValues[7]));
            string FinStartDate = ((string)(inValues[8]));
            string FinEndDate = ((string)(inValues[9]));
            string companyAdd = ((string)(inValues[10]));
            Model.PDFExportCriteria exportCriteria = ((Model.PDFExportCriteria)(inValues[11]));
            bool IsEconfirmation = ((bool)(inValues[12]));
            bool IsPasswordProtected = ((bool)(inValues[13]));
            bool IsHolding = ((bool)(inValues[14]));
            bool isClubAnnaxure = ((bool)(inValues[15]));
            System.DateTime VoucherDate = ((System.DateTime)(inValues[16]));
            string zipFileNameOld = ((string)(inValues[17]));
            string lcFileNameSurfix = ((string)(inValues[18]));
            return this.BeginMailMerge(FileName, MailBody, mailfrom, dtTransactionDate, dtMaxDate, signatureType, certificateN, TelnoFen, FinStartDate, FinEndDate, companyAdd, exportCriteria, IsEconfirmation, IsPasswordProtected, IsHolding, isClubAnnaxure, VoucherDate, zipFileNameOld, lcFileNameSurfix, callback, asyncState);
        }

        private object[] OnEndMailMerge(System.IAsyncResult result) {
            string retVal = this.EndMailMerge(result);
            return new object[] {
                    retVal};
        }

        private void OnMailMergeCompleted(object state) {
            if ((this.MailMergeCompleted != null)) {
                System.ServiceModel.ClientBase<FenraTo.DuplexServiceProxy.DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.DuplexServiceProxy.DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.MailMergeCompleted(this, new MailMergeCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void MailMergeAsync(string FileName, string MailBody, string mailfrom, System.DateTime dtTransactionDate, System.DateTime dtMaxDate, Model.SignatureType signatureType, string certificateN, string TelnoFen, string FinStartDate, string FinEndDate, string companyAdd, Model.PDFExportCriteria exportCriteria, bool IsEconfirmation, bool IsPasswordProtected, bool IsHolding, bool isClubAnnaxure, System.DateTime VoucherDate, string zipFileNameOld, string lcFileNameSurfix) {
            this.MailMergeAsync(FileName, MailBody, mailfrom, dtTransactionDate, dtMaxDate, signatureType, certificateN, TelnoFen, FinStartDate, FinEndDate, companyAdd, exportCriteria, IsEconfirmation, IsPasswordProtected, IsHolding, isClubAnnaxure, VoucherDate, zipFileNameOld, lcFileNameSurfix, null);
        }

        public void MailMergeAsync(string FileName, string MailBody, string mailfrom, System.DateTime dtTransactionDate, System.DateTime dtMaxDate, Model.SignatureType signatureType, string certificateN, string TelnoFen, string FinStartDate, string FinEndDate, string companyAdd, Model.PDFExportCriteria exportCriteria, bool IsEconfirmation, bool IsPasswordProtected, bool IsHolding, bool isClubAnnaxure, System.DateTime VoucherDate, string zipFileNameOld, string lcFileNameSurfix, object userState) {
            if ((this.onBeginMailMergeDelegate == null)) {
                this.onBeginMailMergeDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginMailMerge);
            }
            if ((this.onEndMailMergeDelegate == null)) {
                this.onEndMailMergeDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndMailMerge);
            }
            if ((this.onMailMergeCompletedDelegate == null)) {
                this.onMailMergeCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnMailMergeCompleted);
            }
            this.InvokeAsync(this.onBeginMailMergeDelegate, new object[] {
                        FileName,
                        MailBody,
                        mailfrom,
                        dtTransactionDate,
                        dtMaxDate,
                        signatureType,
                        certificateN,
                        TelnoFen,
                        FinStartDate,
                        FinEndDate,
                        companyAdd,
                        exportCriteria,
                        IsEconfirmation,
                        IsPasswordProtected,
                        IsHolding,
                        isClubAnnaxure,
                        VoucherDate,
                        zipFileNameOld,
                        lcFileNameSurfix}, this.onEndMailMergeDelegate, this.onMailMergeCompletedDelegate, userState);
        }

        public string InsertEmailLog(string fileName) {
            return this.Channel.InsertEmailLog(fileName);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginInsertEmailLog(string fileName, System.AsyncCallback callback, object asyncState) {
            return this.Channel.BeginInsertEmailLog(fileName, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string EndInsertEmailLog(System.IAsyncResult result) {
            return this.Channel.EndInsertEmailLog(result);
        }

        private System.IAsyncResult OnBeginInsertEmailLog(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string fileName = ((string)(inValues[0]));
            return this.BeginInsertEmailLog(fileName, callback, asyncState);
        }

        private object[] OnEndInsertEmailLog(System.IAsyncResult result) {
            string retVal = this.EndInsertEmailLog(result);
            return new object[] {
                    retVal};
        }

        private void OnInsertEmailLogCompleted(object state) {
            if ((this.InsertEmailLogCompleted != null)) {
                System.ServiceModel.ClientBase<FenraTo.DuplexServiceProxy.DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.DuplexServiceProxy.DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.InsertEmailLogCompleted(this, new InsertEmailLogCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        public void InsertEmailLogAsync(string fileName) {
            this.InsertEmailLogAsync(fileName, null);
        }

        public void InsertEmailLogAsync(string fileName, object userState) {
            if ((this.onBeginInsertEmailLogDelegate == null)) {
                this.onBeginInsertEmailLogDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBeginInsertEmailLog);
            }
            if ((this.onEndInsertEmailLogDelegate == null)) {
                this.onEndInsertEmailLogDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndInsertEmailLog);
            }
            if ((this.onInsertEmailLogCompletedDelegate == null)) {
                this.onInsertEmailLogCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnInsertEmailLogCompleted);
            }
            this.InvokeAsync(this.onBeginInsertEmailLogDelegate, new object[] {
                        fileName}, this.onEndInsertEmailLogDelegate, this.onInsertEmailLogCompletedDelegate, userState);
        }

        public System.Collections.Generic.List<Model.DigitalCertificate> getCertificate() {
            return this.Channel.getCertificate();
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BegingetCertificate(System.AsyncCallback callback, object asyncState) {
            return this.Channel.BegingetCertificate(callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<Model.DigitalCertificate> EndgetCertificate(System.IAsyncResult result) {
            return this.Channel.EndgetCertificate(result);
        }
        
        private System.IAsyncResult OnBegingetCertificate(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return this.BegingetCertificate(callback, asyncState);
        }
        
        private object[] OnEndgetCertificate(System.IAsyncResult result) {
            System.Collections.Generic.List<Model.DigitalCertificate> retVal = this.EndgetCertificate(result);
            return new object[] {
                    retVal};
        }
        
        private void OngetCertificateCompleted(object state) {
            if ((this.getCertificateCompleted != null)) {
                System.ServiceModel.ClientBase<FenraTo.DuplexServiceProxy.DuplexService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<FenraTo.DuplexServiceProxy.DuplexService>.InvokeAsyncCompletedEventArgs)(state));
                this.getCertificateCompleted(this, new getCertificateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void getCertificateAsync() {
            this.getCertificateAsync(null);
        }
        
        public void getCertificateAsync(object userState) {
            if ((this.onBegingetCertificateDelegate == null)) {
                this.onBegingetCertificateDelegate = new System.ServiceModel.ClientBase<DuplexService>.BeginOperationDelegate(this.OnBegingetCertificate);
            }
            if ((this.onEndgetCertificateDelegate == null)) {
                this.onEndgetCertificateDelegate = new System.ServiceModel.ClientBase<DuplexService>.EndOperationDelegate(this.OnEndgetCertificate);
            }
            if ((this.ongetCertificateCompletedDelegate == null)) {
                this.ongetCertificateCompletedDelegate = new System.Threading.SendOrPostCallback(this.OngetCertificateCompleted);
            }
            this.InvokeAsync(this.onBegingetCertificateDelegate, null, this.onEndgetCertificateDelegate, this.ongetCertificateCompletedDelegate, userState);
        }
    }
}
