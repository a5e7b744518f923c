/*
 * Declares, for part of a WCF client over the AddonService contract, one public completion event
 * per service operation, each typed with that operation's own EventArgs class, so a subscriber
 * sees only the results of the call it listens to. Alongside the events sit private delegate
 * fields of the same handler types, named after each event with a _field suffix. Both lists follow
 * the same order, running from the voucher and delivery operations through the HRT entry and
 * hierarchy operations to SaveData.
 */
namespace FenraTo.AddonProxy {
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {
        /// <summary>
        /// Backing store for GetTotalVoucherCompleted. It holds the combined invocation list and is
        /// null while nothing is subscribed. It is written only through Interlocked.CompareExchange
        /// in the accessors below, so a plain assignment elsewhere could drop a concurrent add or
        /// remove.
        /// </summary>
        private System.EventHandler<GetTotalVoucherCompletedEventArgs> GetTotalVoucherCompleted_field;

        /// <summary>
        /// Same rule as the other backing fields: null when empty, replaced only by a
        /// compare-and-swap in the event accessors.
        /// </summary>
        private System.EventHandler<GetHavalaCopySCCompletedEventArgs> GetHavalaCopySCCompleted_field;

        /// <summary>
        /// From here on the fields carry no comments of their own. Each one matches the event of
        /// the same name without the _field suffix and uses that event's EventArgs type.
        /// </summary>
        private System.EventHandler<GetCommodityDeliverySCCompletedEventArgs> GetCommodityDeliverySCCompleted_field;

        private System.EventHandler<ProductStockMovementCompletedEventArgs> ProductStockMovementCompleted_field;

        private System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs> EffectiveLedgerBalSCCompleted_field;

        private System.EventHandler<BankResponseFileSCCompletedEventArgs> BankResponseFileSCCompleted_field;

        private System.EventHandler<NoDmtDeliverySCCompletedEventArgs> NoDmtDeliverySCCompleted_field;

        private System.EventHandler<RefreshMisMarketRateScCompletedEventArgs> RefreshMisMarketRateScCompleted_field;

        private System.EventHandler<SaveMarketRateCompletedEventArgs> SaveMarketRateCompleted_field;

        private System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs> GetCALTATRAContractSpecificationCompleted_field;

        private System.EventHandler<GetSolvazaScripCompletedEventArgs> GetSolvazaScripCompleted_field;

        private System.EventHandler<AuditNotionalMFScCompletedEventArgs> AuditNotionalMFScCompleted_field;

        private System.EventHandler<GetBranchDetailsCompletedEventArgs> GetBranchDetailsCompleted_field;

        private System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs> SebiMtfOffsetdrcrCompleted_field;

        private System.EventHandler<getHRTEntryDetailsCompletedEventArgs> getHRTEntryDetailsCompleted_field;

        private System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs> UpdateHRTEntryDetailsCompleted_field;

        private System.EventHandler<InsertAutoDetailsCompletedEventArgs> InsertAutoDetailsCompleted_field;

        private System.EventHandler<GetHirerchyDetailsCompletedEventArgs> GetHirerchyDetailsCompleted_field;

        private System.EventHandler<AddHirerchyMasterCompletedEventArgs> AddHirerchyMasterCompleted_field;

        private System.EventHandler<GetHierarchy_DataCompletedEventArgs> GetHierarchy_DataCompleted_field;

        private System.EventHandler<HierarchyExcelDetCompletedEventArgs> HierarchyExcelDetCompleted_field;

        /// <summary>
        /// Last backing field. Each field pairs with exactly one event below and must keep that
        /// event's argument type, or the cast in the accessor fails to compile.
        /// </summary>
        private System.EventHandler<SaveDataCompletedEventArgs> SaveDataCompleted_field;
        
        /// <summary>
        /// The events are declared without explicit add or remove bodies, so the language supplies
        /// them. Several handlers may be attached, and the client keeps each attached handler, and
        /// so its subscriber, reachable until it is removed with -=.
        /// </summary>
        public event System.EventHandler<GetTotalVoucherCompletedEventArgs> GetTotalVoucherCompleted;
        
        public event System.EventHandler<GetHavalaCopySCCompletedEventArgs> GetHavalaCopySCCompleted;
        
        public event System.EventHandler<GetCommodityDeliverySCCompletedEventArgs> GetCommodityDeliverySCCompleted;
        
        public event System.EventHandler<ProductStockMovementCompletedEventArgs> ProductStockMovementCompleted;
        
        public event System.EventHandler<EffectiveLedgerBalSCCompletedEventArgs> EffectiveLedgerBalSCCompleted;
        
        public event System.EventHandler<BankResponseFileSCCompletedEventArgs> BankResponseFileSCCompleted;
        
        public event System.EventHandler<NoDmtDeliverySCCompletedEventArgs> NoDmtDeliverySCCompleted;
        
        public event System.EventHandler<RefreshMisMarketRateScCompletedEventArgs> RefreshMisMarketRateScCompleted;
        
        public event System.EventHandler<SaveMarketRateCompletedEventArgs> SaveMarketRateCompleted;
        
        public event System.EventHandler<GetCALTATRAContractSpecificationCompletedEventArgs> GetCALTATRAContractSpecificationCompleted;
        
        public event System.EventHandler<GetSolvazaScripCompletedEventArgs> GetSolvazaScripCompleted;
        
        public event System.EventHandler<AuditNotionalMFScCompletedEventArgs> AuditNotionalMFScCompleted;
        
        public event System.EventHandler<GetBranchDetailsCompletedEventArgs> GetBranchDetailsCompleted;
        
        public event System.EventHandler<SebiMtfOffsetdrcrCompletedEventArgs> SebiMtfOffsetdrcrCompleted;
        
        /// <summary>
        /// The name starts in lower case and is used as it stands. Code that subscribes to it must
        /// match that case exactly.
        /// </summary>
        public event System.EventHandler<getHRTEntryDetailsCompletedEventArgs> getHRTEntryDetailsCompleted;
        
        public event System.EventHandler<UpdateHRTEntryDetailsCompletedEventArgs> UpdateHRTEntryDetailsCompleted;
        
        public event System.EventHandler<InsertAutoDetailsCompletedEventArgs> InsertAutoDetailsCompleted;
        
        public event System.EventHandler<GetHirerchyDetailsCompletedEventArgs> GetHirerchyDetailsCompleted;
        
        public event System.EventHandler<AddHirerchyMasterCompletedEventArgs> AddHirerchyMasterCompleted;
        
        public event System.EventHandler<GetHierarchy_DataCompletedEventArgs> GetHierarchy_DataCompleted;
        
        public event System.EventHandler<HierarchyExcelDetCompletedEventArgs> HierarchyExcelDetCompleted;
        
        /// <summary>
        /// This is the last event. An operation added to the proxy needs both an event here and a
        /// matching field above with the same argument type, so that the pairing of fields and
        /// events holds.
        /// </summary>
        public event System.EventHandler<SaveDataCompletedEventArgs> SaveDataCompleted;
    }
}
