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
        public event System.EventHandler<FenraTo.SystemSupportProxy.GetClMktRateImportCompletedEventArgs> GetClMktRateImportCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.getSettlementmaster_RBIRefCompletedEventArgs> getSettlementmaster_RBIRefCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.fn_getclientnetrateCompletedEventArgs> fn_getclientnetrateCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.GetClAuotTrdUploadCompletedEventArgs> GetClAuotTrdUploadCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.TradeuploadCompletedEventArgs> TradeuploadCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.getScripNameCompletedEventArgs> getScripNameCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.ExportWMSReportCompletedEventArgs> ExportWMSReportCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.ExchangeListIntializedCompletedEventArgs> ExchangeListIntializedCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.getGridDataCompletedEventArgs> getGridDataCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.SavepcMarginCompletedEventArgs> SavepcMarginCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.MarginCompletedEventArgs> MarginCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FenraTo.SystemSupportProxy.globalmarginsaveCompletedEventArgs> globalmarginsaveCompleted;
        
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
