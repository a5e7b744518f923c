namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        public event System.EventHandler<getcompaylistCompletedEventArgs> getcompaylistCompleted;

        public event System.EventHandler<GetJvForReversalFinanceCompletedEventArgs> GetJvForReversalFinanceCompleted;

        public event System.EventHandler<getOFSTrntrfdetCompletedEventArgs> getOFSTrntrfdetCompleted;

        public event System.EventHandler<UpdateOfsTrftranCompletedEventArgs> UpdateOfsTrftranCompleted;

        public event System.EventHandler<setOfferForSaleRequestCompletedEventArgs> setOfferForSaleRequestCompleted;

        public event System.EventHandler<FenraTo.MasterProxy.GetExchangeListCompletedEventArgs> GetExchangeListCompleted;

        public event System.EventHandler<OfferForSellExportCompletedEventArgs> OfferForSellExportCompleted;

        public event System.EventHandler<UpdateClDailytraneditCompletedEventArgs> UpdateClDailytraneditCompleted;

        public event System.EventHandler<CheckLedgerBalanceCompletedEventArgs> CheckLedgerBalanceCompleted;

        public event System.EventHandler<GetNonPOABlockFundsCompletedEventArgs> GetNonPOABlockFundsCompleted;

        public event System.EventHandler<GetPOADivAllocationCompletedEventArgs> GetPOADivAllocationCompleted;

        public event System.EventHandler<SavePoaDivallocCompletedEventArgs> SavePoaDivallocCompleted;

        public event System.EventHandler<CheckSoftwareInstalledCompletedEventArgs> CheckSoftwareInstalledCompleted;

        public event System.EventHandler<getClearingExchdetCompletedEventArgs> getClearingExchdetCompleted;

        public event System.EventHandler<setSebiMtfSqrOffCompletedEventArgs> setSebiMtfSqrOffCompleted;

        public event System.EventHandler<CheckcusaaccountCompletedEventArgs> CheckcusaaccountCompleted;

        public event System.EventHandler<getLotbrokCompletedEventArgs> getLotbrokCompleted;

        public event System.EventHandler<setLotbrokCompletedEventArgs> setLotbrokCompleted;

        public event System.EventHandler<SaveChequeBounceChargesDetailsCompletedEventArgs> SaveChequeBounceChargesDetailsCompleted;

        public event System.EventHandler<GetIpvDetailsCompletedEventArgs> GetIpvDetailsCompleted;

        public event System.EventHandler<SetIpvDetailsCompletedEventArgs> SetIpvDetailsCompleted;

        public event System.EventHandler<GetIpvDocumentDetailsCompletedEventArgs> GetIpvDocumentDetailsCompleted;
    }
}
