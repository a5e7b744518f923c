/*
 * Declares the public completion events of a WCF client proxy for a master-data service, one event
 * per operation, covering occupation, designation, address-proof, FATCA, relationship, product,
 * remisier, margin, CMS bank and instrument-charge data. Each event uses its own typed EventArgs
 * class, so a handler receives data shaped for that operation. The class is partial and derives
 * from ClientBase<MasterService> while implementing MasterService.
 */
namespace FenraTo.MasterProxy {
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        /// <summary>
        /// Field-like event: its delegate stays null until a handler is added, and the language
        /// makes adding and removing handlers thread-safe.
        /// </summary>
        public event System.EventHandler<GetOccupationCompletedEventArgs> GetOccupationCompleted;
        
        public event System.EventHandler<GetDesignationCompletedEventArgs> GetDesignationCompleted;
        
        public event System.EventHandler<GetAddProofCompletedEventArgs> GetAddProofCompleted;
        
        public event System.EventHandler<GetFatcaMastersCompletedEventArgs> GetFatcaMastersCompleted;
        
        public event System.EventHandler<GetRelationshipMasterCompletedEventArgs> GetRelationshipMasterCompleted;
        
        public event System.EventHandler<SetRelationshipMasterCompletedEventArgs> SetRelationshipMasterCompleted;
        
        public event System.EventHandler<GetFullProductMasterCompletedEventArgs> GetFullProductMasterCompleted;
        
        public event System.EventHandler<SetProductMasterCompletedEventArgs> SetProductMasterCompleted;
        
        public event System.EventHandler<GetRemissierorderpassonCompletedEventArgs> GetRemissierorderpassonCompleted;
        
        public event System.EventHandler<RemiserFileUploadCompletedEventArgs> RemiserFileUploadCompleted;
        
        public event System.EventHandler<BulkRemiOrdUploadCompletedEventArgs> BulkRemiOrdUploadCompleted;
        
        public event System.EventHandler<OdinMarginDataViewCompletedEventArgs> OdinMarginDataViewCompleted;
        
        public event System.EventHandler<OdinMarginSaveCompletedEventArgs> OdinMarginSaveCompleted;
        
        public event System.EventHandler<GetCmsBankCompletedEventArgs> GetCmsBankCompleted;
        
        public event System.EventHandler<GetExcelCmsBankCompletedEventArgs> GetExcelCmsBankCompleted;
        
        public event System.EventHandler<CMSBankCompletedEventArgs> CMSBankCompleted;
        
        public event System.EventHandler<ModifyDataOperationCompletedEventArgs> ModifyDataOperationCompleted;
        
        /// <summary>
        /// The lowercase spelling here and on getMastersCompleted is part of the member name, and
        /// C# is case-sensitive, so subscribers must match it exactly.
        /// </summary>
        public event System.EventHandler<getBankCodeDetailsCompletedEventArgs> getBankCodeDetailsCompleted;
        
        public event System.EventHandler<getMastersCompletedEventArgs> getMastersCompleted;
        
        public event System.EventHandler<GetCmsBankDetailsCompletedEventArgs> GetCmsBankDetailsCompleted;
        
        public event System.EventHandler<GetInstruChargeCompletedEventArgs> GetInstruChargeCompleted;
        
        public event System.EventHandler<SaveInstruChargeCompletedEventArgs> SaveInstruChargeCompleted;
        
        /// <summary>
        /// Adding the same handler twice makes it run twice per raise, so code that subscribes
        /// repeatedly should unsubscribe first.
        /// </summary>
        public event System.EventHandler<GetExchInstrAddCompletedEventArgs> GetExchInstrAddCompleted;
    }
}
