namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <remarks/>
        public event System.EventHandler<ImportUpdateCompletedEventArgs> ImportUpdateCompleted;

        /// <remarks/>
        public event System.EventHandler<getColCashEquilanDetailsCompletedEventArgs> getColCashEquilanDetailsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<ColCashEquilanGridDetailsCompletedEventArgs> ColCashEquilanGridDetailsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<UpdCashEquApprlCompletedEventArgs> UpdCashEquApprlCompleted;

        /// <remarks/>
        public event System.EventHandler<getCompanyDetailsCompletedEventArgs> getCompanyDetailsCompleted;

        /// <remarks/>
        public event System.EventHandler<InstXLSGetClientCompletedEventArgs> InstXLSGetClientCompleted;

        /// <remarks/>
        public event System.EventHandler<InstexcelreportCompletedEventArgs> InstexcelreportCompleted;

        /// <remarks/>
        public event System.EventHandler<getFIIXLSFamilyMasterCompletedEventArgs> getFIIXLSFamilyMasterCompleted;

        /// <remarks/>
        public event System.EventHandler<getSmsMasterDtlsCompletedEventArgs> getSmsMasterDtlsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getSmsClientDtlsCompletedEventArgs> getSmsClientDtlsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GenerateSmsChargesCompletedEventArgs> GenerateSmsChargesCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetFirmNUmberCompletedEventArgs> GetFirmNUmberCompleted;

        /// <remarks/>
        public event System.EventHandler<getNBFCtoSecuritiesDetailsCompletedEventArgs> getNBFCtoSecuritiesDetailsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getNBFCtoSecuritiesDetailsFilterCompletedEventArgs> getNBFCtoSecuritiesDetailsFilterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetNBFCtoSecurityCompletedEventArgs> GetNBFCtoSecurityCompleted;
        
        /// <remarks/>
        public event System.EventHandler<insertNBFCtoSecurityCompletedEventArgs> insertNBFCtoSecurityCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetChequeDDCompletedEventArgs> GetChequeDDCompleted;
        
        /// <remarks/>
        public event System.EventHandler<AuditReceiptRequestCompletedEventArgs> AuditReceiptRequestCompleted;

        /// <remarks/>
        public event System.EventHandler<ChangeDeliveryStatusCompletedEventArgs> ChangeDeliveryStatusCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getClientdefaulterCompletedEventArgs> getClientdefaulterCompleted;
        
        /// <remarks/>
        public event System.EventHandler<updateDefTagCompletedEventArgs> updateDefTagCompleted;

        /// <remarks/>
        public event System.EventHandler<getShortMarginCliCompletedEventArgs> getShortMarginCliCompleted;
    }
}
