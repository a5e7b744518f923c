namespace FenraTo.MainReportProxy {
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <remarks/>
        public event System.EventHandler<ImportPTSTInfoCompletedEventArgs> ImportPTSTInfoCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SubscriptionchargesstatusCompletedEventArgs> SubscriptionchargesstatusCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SaveSebiExcepCompletedEventArgs> SaveSebiExcepCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getprintingchrgdetCompletedEventArgs> getprintingchrgdetCompleted;
        
        /// <remarks/>
        public event System.EventHandler<updateprintingchqdetCompletedEventArgs> updateprintingchqdetCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getPrintingChargesMasterCompletedEventArgs> getPrintingChargesMasterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<InsertPrintingChargesCompletedEventArgs> InsertPrintingChargesCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SebimtfctrlCompletedEventArgs> SebimtfctrlCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SebimtfctrlbreakupCompletedEventArgs> SebimtfctrlbreakupCompleted;
        
        /// <remarks/>
        public event System.EventHandler<createjvformatCompletedEventArgs> createjvformatCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SaveSebiMTFshortfallCompletedEventArgs> SaveSebiMTFshortfallCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getproductCompletedEventArgs> getproductCompleted;
        
        /// <remarks/>
        public event System.EventHandler<jvforReversalfinCompletedEventArgs> jvforReversalfinCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getPoaInstructionsCompletedEventArgs> getPoaInstructionsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetExchangeDetailsCompletedEventArgs> GetExchangeDetailsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<BloombergcodeCompletedEventArgs> BloombergcodeCompleted;
        
        /// <remarks/>
        public event System.EventHandler<cashplusfonetoutstandingpositionCompletedEventArgs> cashplusfonetoutstandingpositionCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getSubFinClientlisttableCompletedEventArgs> getSubFinClientlisttableCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetVoucherSignatureCompletedEventArgs> GetVoucherSignatureCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SEBIMTF_MalphodoCompletedEventArgs> SEBIMTF_MalphodoCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SEBIMTF_MalphodoExportCompletedEventArgs> SEBIMTF_MalphodoExportCompleted;
        
        /// <remarks/>
        public event System.EventHandler<PaymentBatchReInitilizaionCompletedEventArgs> PaymentBatchReInitilizaionCompleted;
    }
}
