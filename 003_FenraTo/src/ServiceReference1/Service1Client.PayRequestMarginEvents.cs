namespace FenraTo.ServiceReference1 {
    public partial class Service1Client : System.ServiceModel.ClientBase<Service1>, Service1 {
        
        /// <remarks/>
        public event System.EventHandler<fnZipDataParamCompletedEventArgs> fnZipDataParamCompleted;
        
        /// <remarks/>
        public event System.EventHandler<fnZipDataPathCompletedEventArgs> fnZipDataPathCompleted;
        
        /// <remarks/>
        public event System.EventHandler<AutoCashBankCompletedEventArgs> AutoCashBankCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_PayrequestSaveCompletedEventArgs> LD_PayrequestSaveCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_SavePayrequestCompletedEventArgs> LD_SavePayrequestCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_Save_ProcessReqCompletedEventArgs> LD_Save_ProcessReqCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_PositionFileExportCompletedEventArgs> LD_PositionFileExportCompleted;
        
        /// <remarks/>
        public event System.EventHandler<AuditmenuCompletedEventArgs> AuditmenuCompleted;
        
        /// <remarks/>
        public event System.EventHandler<AuditdatabaseCompletedEventArgs> AuditdatabaseCompleted;
        
        /// <remarks/>
        public event System.EventHandler<AuditBranchMasterCompletedEventArgs> AuditBranchMasterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_ClientinactiveCompletedEventArgs> LD_ClientinactiveCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_TradingStatisticsCompletedEventArgs> LD_TradingStatisticsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getDebtCredtAnalysisCompletedEventArgs> getDebtCredtAnalysisCompleted;
        
        /// <remarks/>
        public event System.EventHandler<MalphodoCompletedEventArgs> MalphodoCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SebiblocknewpurchaseCompletedEventArgs> SebiblocknewpurchaseCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_MarginFundingSaveCompletedEventArgs> LD_MarginFundingSaveCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_MarginFundingriskfactorCompletedEventArgs> LD_MarginFundingriskfactorCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_MarginFundingriskfactorExportCompletedEventArgs> LD_MarginFundingriskfactorExportCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_MarginFundingBreakupCompletedEventArgs> LD_MarginFundingBreakupCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_AutoSchedulerCompletedEventArgs> LD_AutoSchedulerCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetCorrectDateCompletedEventArgs> GetCorrectDateCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LD_DebtCrdtSaveCompletedEventArgs> LD_DebtCrdtSaveCompleted;
    }
}
