namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        /// <remarks/>
        public event System.EventHandler<SetPaymentDeterminationCompletedEventArgs> SetPaymentDeterminationCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getPaymentDosFileCompletedEventArgs> getPaymentDosFileCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getPaymentSearchCompletedEventArgs> getPaymentSearchCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetInvestorGroupCompletedEventArgs> GetInvestorGroupCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SetInvestorGroupCompletedEventArgs> SetInvestorGroupCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetExcWiseSetupParamCompletedEventArgs> GetExcWiseSetupParamCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SetExcWiseSetupParamCompletedEventArgs> SetExcWiseSetupParamCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetDistinctValuationCompletedEventArgs> GetDistinctValuationCompleted;
        
        /// <remarks/>
        public event System.EventHandler<UpDelDistinctValuationCompletedEventArgs> UpDelDistinctValuationCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetExceptionalDealerBranchCompletedEventArgs> GetExceptionalDealerBranchCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getBranchCodesCompletedEventArgs> getBranchCodesCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SetExceptionalDealerBranchCompletedEventArgs> SetExceptionalDealerBranchCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetCorporateCTCLDealerCompletedEventArgs> GetCorporateCTCLDealerCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getBranchDealerCodeCompletedEventArgs> getBranchDealerCodeCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SetCorporateCTCLDealerCompletedEventArgs> SetCorporateCTCLDealerCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetFTPrefrenceRiskTempMasterCompletedEventArgs> GetFTPrefrenceRiskTempMasterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SetFTPrefrenceRiskTempMasterCompletedEventArgs> SetFTPrefrenceRiskTempMasterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<CheckConcateStringCompletedEventArgs> CheckConcateStringCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getDocumentCompletedEventArgs> getDocumentCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetClientListTableAccountCompletedEventArgs> GetClientListTableAccountCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetDebarredEntityCompletedEventArgs> GetDebarredEntityCompleted;
    }
}
