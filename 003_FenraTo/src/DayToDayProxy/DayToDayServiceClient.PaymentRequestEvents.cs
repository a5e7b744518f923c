#pragma warning disable 1591

namespace FenraTo.DayToDayProxy {
    
    public partial class DayToDayServiceClient {
        
        /// <remarks/>
        public event System.EventHandler<CheckSettleLockCompletedEventArgs> CheckSettleLockCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getDematShareEditionDetCompletedEventArgs> getDematShareEditionDetCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getDematShareEditionDetZoomCompletedEventArgs> getDematShareEditionDetZoomCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SaveDematShareEditionDetCompletedEventArgs> SaveDematShareEditionDetCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetDematshareCllstEditCompletedEventArgs> GetDematshareCllstEditCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetDematTransactionforeditCompletedEventArgs> GetDematTransactionforeditCompleted;
        
        /// <remarks/>
        public event System.EventHandler<AutoDematCllistCompletedEventArgs> AutoDematCllistCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetAutoDematTransModificationCompletedEventArgs> GetAutoDematTransModificationCompleted;
        
        /// <remarks/>
        public event System.EventHandler<setClientradesforModiCompletedEventArgs> setClientradesforModiCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getDpCodeIDDepCompletedEventArgs> getDpCodeIDDepCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getDirectClientCompletedEventArgs> getDirectClientCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getParticularClientDetailsCompletedEventArgs> getParticularClientDetailsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getPaymentRequestCompletedEventArgs> getPaymentRequestCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SetPaymentRequest_SaveCompletedEventArgs> SetPaymentRequest_SaveCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LDClientDebarredCompletedEventArgs> LDClientDebarredCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LDGridDataCompletedEventArgs> LDGridDataCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LDUpdateQueryCompletedEventArgs> LDUpdateQueryCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LDSave_PaymentPenToInProcCompletedEventArgs> LDSave_PaymentPenToInProcCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LDImport_PaymentRequestCompletedEventArgs> LDImport_PaymentRequestCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getIntraDayPayoutCompletedEventArgs> getIntraDayPayoutCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getIntraDayVerificationCompletedEventArgs> getIntraDayVerificationCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getIntraDaySaveCompletedEventArgs> getIntraDaySaveCompleted;
    }
}

#pragma warning restore 1591
