namespace FenraTo.SystemSupportProxy {
    
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<FenraTo.SystemSupportProxy.SystemSupportService>, FenraTo.SystemSupportProxy.SystemSupportService {
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.GetSubCodesDetailsCompletedEventArgs> GetSubCodesDetailsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.getBankrecoimportDetailCompletedEventArgs> getBankrecoimportDetailCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.BankstmtimpoCompletedEventArgs> BankstmtimpoCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.getExchDetailsCompletedEventArgs> getExchDetailsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.globalposmargincalcCompletedEventArgs> globalposmargincalcCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.marginexportCompletedEventArgs> marginexportCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.GetExchangeDetailsCompletedEventArgs> GetExchangeDetailsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.GetBenuploadCompletedEventArgs> GetBenuploadCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.GetBenDPlistCompletedEventArgs> GetBenDPlistCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.ExecubentoclientCompletedEventArgs> ExecubentoclientCompleted;
    }
}
