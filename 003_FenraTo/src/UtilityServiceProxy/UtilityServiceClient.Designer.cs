namespace FenraTo.UtilityServiceProxy {
    using System;

    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {
        
        public event System.EventHandler<SaveUnRegiSubBrokCompletedEventArgs> SaveUnRegiSubBrokCompleted;
        
        public event System.EventHandler<GetDetailsforBankRecFileCompletedEventArgs> GetDetailsforBankRecFileCompleted;
        
        public event System.EventHandler<GetBankReceiptDataCompletedEventArgs> GetBankReceiptDataCompleted;
        
        public event System.EventHandler<AddLicenseActCompletedEventArgs> AddLicenseActCompleted;
        
        public event System.EventHandler<GetManualSpanJVDetCompletedEventArgs> GetManualSpanJVDetCompleted;
        
        public event System.EventHandler<GetClientPldgeDetailsCompletedEventArgs> GetClientPldgeDetailsCompleted;
        
        public event System.EventHandler<ExportExcPledgeScripCompletedEventArgs> ExportExcPledgeScripCompleted;
        
        public event System.EventHandler<getSeriesMasterCompletedEventArgs> getSeriesMasterCompleted;
        
        public event System.EventHandler<GetFundsTransferDetCompletedEventArgs> GetFundsTransferDetCompleted;
        
        public event System.EventHandler<GetGstDetailsCompletedEventArgs> GetGstDetailsCompleted;
        
        public event System.EventHandler<ExpscsigstdetCompletedEventArgs> ExpscsigstdetCompleted;
        
        public event System.EventHandler<getClientAdhocDtlsCompletedEventArgs> getClientAdhocDtlsCompleted;
        
        public event System.EventHandler<getReceiptEntryMovementCompletedEventArgs> getReceiptEntryMovementCompleted;
        
        public event System.EventHandler<setReceiptEntryMovementCompletedEventArgs> setReceiptEntryMovementCompleted;
        
        public event System.EventHandler<FTMobileTradingCompletedEventArgs> FTMobileTradingCompleted;
        
        public event System.EventHandler<ipofileexpCompletedEventArgs> ipofileexpCompleted;
        
        public event System.EventHandler<getpaymentrecptCompletedEventArgs> getpaymentrecptCompleted;
        
        public event System.EventHandler<getDividendRecoCompletedEventArgs> getDividendRecoCompleted;
        
        public event System.EventHandler<physicalflagCompletedEventArgs> physicalflagCompleted;
        
        public event System.EventHandler<dealer2fapswCompletedEventArgs> dealer2fapswCompleted;
        
        public event System.EventHandler<updatepaymententriesCompletedEventArgs> updatepaymententriesCompleted;
        
        public event System.EventHandler<UpdateDormantAccCompletedEventArgs> UpdateDormantAccCompleted;
        
        public event System.EventHandler<OfflinenettoonlineCompletedEventArgs> OfflinenettoonlineCompleted;
    }
}
