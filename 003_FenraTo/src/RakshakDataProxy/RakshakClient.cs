#pragma warning disable 1591

namespace FenraTo.RakshakDataProxy {
    using System;
    using System.ServiceModel;

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(WrapperName="getClientSnapShot", WrapperNamespace="", IsWrapped=true)]
    public partial class getClientSnapShotRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="", Order=0)]
        public System.DateTime vTransactionDate;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="", Order=1)]
        public string vClientCode;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="", Order=2)]
        public string vBranchCode;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="", Order=3)]
        public bool vIncludespan;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="", Order=4)]
        public bool vUseFoQuery;
        
        public getClientSnapShotRequest() {
        }
        
        public getClientSnapShotRequest(System.DateTime vTransactionDate, string vClientCode, string vBranchCode, bool vIncludespan, bool vUseFoQuery) {
            this.vTransactionDate = vTransactionDate;
            this.vClientCode = vClientCode;
            this.vBranchCode = vBranchCode;
            this.vIncludespan = vIncludespan;
            this.vUseFoQuery = vUseFoQuery;
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(WrapperName="getClientSnapShotResponse", WrapperNamespace="", IsWrapped=true)]
    public partial class getClientSnapShotResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="", Order=0)]
        public Model.clsZipFile getClientSnapShotResult;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="", Order=1)]
        public string vError;
        
        public getClientSnapShotResponse() {
        }
        
        public getClientSnapShotResponse(Model.clsZipFile getClientSnapShotResult, string vError) {
            this.getClientSnapShotResult = getClientSnapShotResult;
            this.vError = vError;
        }
    }

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class RakshakServiceClient : System.ServiceModel.ClientBase<RakshakService>, RakshakService {

        private System.ComponentModel.BackgroundWorker _BackgroundWorker = null;

        private System.Exception _Exception = null;

        System.Collections.Generic.List<string> RoleButton = new System.Collections.Generic.List<string>();
        string[] RoleButtonArrey = null;
        bool TwoTier = ((FenraTo.App)(System.Windows.Application.Current)).TwoTier;
        string mRakshakUserName = Convert.ToString(System.Configuration.ConfigurationManager.AppSettings["RakshakUserName"]);
        string mRakshakPassword = Convert.ToString(System.Configuration.ConfigurationManager.AppSettings["RakshakPassword"]);
        string mRakshakDataString = Convert.ToString(System.Configuration.ConfigurationManager.AppSettings["LDRakshakDataString"]);
        private Model.modUser CurrentUserObj = new Model.modUser()
        {
            UserName = ((FenraTo.App)(System.Windows.Application.Current)).gcUserid,
            DataString = ((FenraTo.App)(System.Windows.Application.Current)).gcDataString,
            Password = ((FenraTo.App)(System.Windows.Application.Current)).gcUserPass,
            FirmNumber = ((FenraTo.App)(System.Windows.Application.Current)).gcFirmnumber,
            FinancialYear = ((FenraTo.App)(System.Windows.Application.Current)).gcFinancialYear,
            CINNumber = FenraTo.CurrentCompany.CiNumber,
            BranchID = FenraTo.CurrentCompany.BranchId,
            CompanyAddress1 = FenraTo.CurrentCompany.address1,
            CompanyAddress2 = FenraTo.CurrentCompany.address2,
            TelnoFen = FenraTo.CurrentCompany.Telnofen,
            FromEmailAddress = "",
            FromEmailDisplayName = "",
            OleClass = FenraTo.CurrentUser.OleClass,
        };

        public RakshakServiceClient() {
        }
        
        public RakshakServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public RakshakServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public RakshakServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public RakshakServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        FenraTo.RakshakDataProxy.getClientSnapShotResponse FenraTo.RakshakDataProxy.RakshakService.getClientSnapShot(FenraTo.RakshakDataProxy.getClientSnapShotRequest request) {
            return base.Channel.getClientSnapShot(request);
        }
        
        public Model.clsZipFile getClientSnapShot(System.DateTime vTransactionDate, string vClientCode, string vBranchCode, bool vIncludespan, bool vUseFoQuery, out string vError) {
            FenraTo.RakshakDataProxy.getClientSnapShotRequest inValue = new FenraTo.RakshakDataProxy.getClientSnapShotRequest();
            inValue.vTransactionDate = vTransactionDate;
            inValue.vClientCode = vClientCode;
            inValue.vBranchCode = vBranchCode;
            inValue.vIncludespan = vIncludespan;
            inValue.vUseFoQuery = vUseFoQuery;
            FenraTo.RakshakDataProxy.getClientSnapShotResponse retVal = ((FenraTo.RakshakDataProxy.RakshakService)(this)).getClientSnapShot(inValue);
            vError = retVal.vError;
            return retVal.getClientSnapShotResult;
        }
        
        public System.Threading.Tasks.Task<FenraTo.RakshakDataProxy.getClientSnapShotResponse> getClientSnapShotAsync(FenraTo.RakshakDataProxy.getClientSnapShotRequest request) {
            return base.Channel.getClientSnapShotAsync(request);
        }
        
        public event System.EventHandler<getClientSnapShotCompletedEventArgs> getClientSnapShotCompleted;
        
        public void getClientSnapShotAsync(System.DateTime vTransactionDate, string vClientCode, string vBranchCode, bool vIncludespan, bool vUseFoQuery, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate { 
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string vError = string.Empty;
                try {
                    if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var cRakshak = ServiceFactory.CreateRakshakClient();
                        mResult = cRakshak.getClientSnapShot(vTransactionDate, vClientCode, vBranchCode, vIncludespan, vUseFoQuery, out vError);
                     }                   
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { 
                if((this.getClientSnapShotCompleted != null)) {
                        this.getClientSnapShotCompleted(this, new getClientSnapShotCompletedEventArgs(new object[] {
                                        mResult,
                                        vError}, _Exception, false, userState));
                    }
                }));                  
            });
        }
    }
}

#pragma warning restore 1591
