/*
 * Declares completion events for a WCF client that derives from ClientBase of the
 * MainReportsService contract and implements that contract. Each event has an args type named
 * after its operation. Private handler fields of the same delegate types sit beside most of the
 * events. Outside this class a field-like event exposes only add and remove, so only members of
 * MainReportsServiceClient can raise these events. The private fields and the events are separate
 * variables, so subscribing to an event never changes the field of the same name.
 */
namespace FenraTo.MainReportProxy {
    using System;
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// Each on...Completed field has the delegate type of the matching public event but is its
        /// own variable. It stays null until code of this class assigns it, and invoking it while
        /// null throws NullReferenceException, so every call site must guard against null.
        /// </summary>
        private System.EventHandler<ProvisionalauctiondrCompletedEventArgs> onProvisionalauctiondrCompleted;
        
        private System.EventHandler<SaveProvauctiondrCompletedEventArgs> onSaveProvauctiondrCompleted;
        
        /// <summary>
        /// This field is paired with getreportdetailsCompleted only by exact casing. C# names are
        /// case-sensitive, so a rename on one side of any pair must be copied to the other.
        /// </summary>
        private System.EventHandler<getreportdetailsCompletedEventArgs> ongetreportdetailsCompleted;

        private System.EventHandler<getUserProfDownldLoctnCompletedEventArgs> ongetUserProfDownldLoctnCompleted;
        
        private System.EventHandler<CheckCommodityFirmCompletedEventArgs> onCheckCommodityFirmCompleted;
        
        private System.EventHandler<CombineDatFilesServCompletedEventArgs> onCombineDatFilesServCompleted;
        
        private System.EventHandler<OpenPositionLimitCompletedEventArgs> onOpenPositionLimitCompleted;
        
        private System.EventHandler<GetExchangeCompletedEventArgs> onGetExchangeCompleted;
        
        /// <summary>
        /// Handler list behind GetCALTATRAContractScCompleted. It is null while empty and replaced
        /// atomically on each change.
        /// </summary>
        private System.EventHandler<GetCALTATRAContractScCompletedEventArgs> onGetCALTATRAContractScCompleted;
        
        /// <summary>
        /// PoaTransfer and PoaTransferadd use distinct delegate and args types, so a handler
        /// written for one cannot be attached to the other.
        /// </summary>
        private System.EventHandler<PoaTransferCompletedEventArgs> onPoaTransferCompleted;
        
        private System.EventHandler<PoaTransferaddCompletedEventArgs> onPoaTransferaddCompleted;
        
        private System.EventHandler<InsertDebarredEntiryCompletedEventArgs> onInsertDebarredEntiryCompleted;
        
        
        
        /// <summary>
        /// No field above is declared for getImportPinDtlsCompleted or
        /// AutoholdsettlementinstructionCompleted, so those two events have only their
        /// compiler-generated storage.
        /// </summary>
        private System.EventHandler<getInterSettleDeliveryCompletedEventArgs> ongetInterSettleDeliveryCompleted;
        
        private System.EventHandler<SaveAutoholdtransferCompletedEventArgs> onSaveAutoholdtransferCompleted;
        
        private System.EventHandler<IntersettlementinstructionCompletedEventArgs> onIntersettlementinstructionCompleted;
        
        private System.EventHandler<FoTradeconfirmationCompletedEventArgs> onFoTradeconfirmationCompleted;
        
        private System.EventHandler<ImportInactScripCompletedEventArgs> onImportInactScripCompleted;
        
        private System.EventHandler<getBudgetDetailsCompletedEventArgs> ongetBudgetDetailsCompleted;
        
        private System.EventHandler<SaveBudgetCompletedEventArgs> onSaveBudgetCompleted;
        
        private System.EventHandler<SaveAutointersettleinstCompletedEventArgs> onSaveAutointersettleinstCompleted;
        
        private System.EventHandler<getMutFundNotRegisterCompletedEventArgs> ongetMutFundNotRegisterCompleted;
        
        /// <summary>
        /// The compiler gives this field-like event a hidden backing field with add and remove
        /// accessors. An outside += or -= therefore edits only that list and never touches
        /// onProvisionalauctiondrCompleted. A raise runs handlers in subscription order, and a
        /// handler that throws stops the ones after it.
        /// </summary>
        public event System.EventHandler<ProvisionalauctiondrCompletedEventArgs> ProvisionalauctiondrCompleted;
        
        public event System.EventHandler<SaveProvauctiondrCompletedEventArgs> SaveProvauctiondrCompleted;
        
        public event System.EventHandler<getreportdetailsCompletedEventArgs> getreportdetailsCompleted;

        public event System.EventHandler<getUserProfDownldLoctnCompletedEventArgs> getUserProfDownldLoctnCompleted;

        public event System.EventHandler<CheckCommodityFirmCompletedEventArgs> CheckCommodityFirmCompleted;
        
        public event System.EventHandler<CombineDatFilesServCompletedEventArgs> CombineDatFilesServCompleted;
        
        public event System.EventHandler<OpenPositionLimitCompletedEventArgs> OpenPositionLimitCompleted;
        
        public event System.EventHandler<GetExchangeCompletedEventArgs> GetExchangeCompleted;
        
        /// <summary>
        /// Same lock-free add and remove as ProvisionalauctiondrCompleted, applied to
        /// onGetCALTATRAContractScCompleted.
        /// </summary>
        public event System.EventHandler<GetCALTATRAContractScCompletedEventArgs> GetCALTATRAContractScCompleted;
        
        public event System.EventHandler<PoaTransferCompletedEventArgs> PoaTransferCompleted;
        
        public event System.EventHandler<PoaTransferaddCompletedEventArgs> PoaTransferaddCompleted;
        
        public event System.EventHandler<InsertDebarredEntiryCompletedEventArgs> InsertDebarredEntiryCompleted;

        /// <summary>
        /// Handlers attached here live only in the event's own storage, because no private field of
        /// this delegate type is declared in the class.
        /// </summary>
        public event System.EventHandler<getImportPinDtlsCompletedEventArgs> getImportPinDtlsCompleted;

        public event System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs> AutoholdsettlementinstructionCompleted;

        public event System.EventHandler<getInterSettleDeliveryCompletedEventArgs> getInterSettleDeliveryCompleted;

        public event System.EventHandler<SaveAutoholdtransferCompletedEventArgs> SaveAutoholdtransferCompleted;

        public event System.EventHandler<IntersettlementinstructionCompletedEventArgs> IntersettlementinstructionCompleted;

        public event System.EventHandler<FoTradeconfirmationCompletedEventArgs> FoTradeconfirmationCompleted;

        public event System.EventHandler<ImportInactScripCompletedEventArgs> ImportInactScripCompleted;

        public event System.EventHandler<getBudgetDetailsCompletedEventArgs> getBudgetDetailsCompleted;

        public event System.EventHandler<SaveBudgetCompletedEventArgs> SaveBudgetCompleted;

        public event System.EventHandler<SaveAutointersettleinstCompletedEventArgs> SaveAutointersettleinstCompleted;

        /// <summary>
        /// Removing a handler that was never added leaves the list unchanged. Removing the last one
        /// sets the event's storage back to null, so a raise inside the class must check for null
        /// first.
        /// </summary>
        public event System.EventHandler<getMutFundNotRegisterCompletedEventArgs> getMutFundNotRegisterCompleted;
    }
}
