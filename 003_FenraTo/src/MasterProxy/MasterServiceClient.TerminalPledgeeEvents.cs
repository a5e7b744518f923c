/*
 * Declares completion events on the service client, one per remote operation, each typed with its
 * own CompletedEventArgs class so a subscriber receives arguments specific to that operation.
 * Callers attach handlers with += before the matching work runs, since a handler added later
 * misses any earlier raise, and detach with -=. Only code inside the client class can raise these
 * events, and an event with no handler attached holds a null delegate.
 */
namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        public event System.EventHandler<SetExchangeParameterCkrMkrCompletedEventArgs> SetExchangeParameterCkrMkrCompleted;
        
        public event System.EventHandler<GetFTBrokerageExportCompletedEventArgs> GetFTBrokerageExportCompleted;
        
        public event System.EventHandler<AuditBranchMasterCompletedEventArgs> AuditBranchMasterCompleted;
        
        public event System.EventHandler<getProductMasterCompletedEventArgs> getProductMasterCompleted;
        
        public event System.EventHandler<getExchangeDetailsCompletedEventArgs> getExchangeDetailsCompleted;
        
        public event System.EventHandler<getClientDetialsCompletedEventArgs> getClientDetialsCompleted;
        
        /// <summary>
        /// Inserting, updating and deleting a terminal each have their own event, so code that
        /// reacts to all three must subscribe to each one.
        /// </summary>
        public event System.EventHandler<InsertTerminalCompletedEventArgs> InsertTerminalCompleted;
        
        public event System.EventHandler<UpdateTerminalCompletedEventArgs> UpdateTerminalCompleted;
        
        public event System.EventHandler<DeleteTerminalCompletedEventArgs> DeleteTerminalCompleted;

        public event System.EventHandler<getClientNamesCompletedEventArgs> getClientNamesCompleted;

        public event System.EventHandler<getTerminalAccCriteriaCompletedEventArgs> getTerminalAccCriteriaCompleted;
        
        public event System.EventHandler<getTerminalDetailsCompletedEventArgs> getTerminalDetailsCompleted;
        
        public event System.EventHandler<getClientDataForSearchCompletedEventArgs> getClientDataForSearchCompleted;
        
        public event System.EventHandler<getWholeTerminalListCompletedEventArgs> getWholeTerminalListCompleted;
        
        public event System.EventHandler<getTerminalDosFileCompletedEventArgs> getTerminalDosFileCompleted;
        
        public event System.EventHandler<getClientsForDeletionCompletedEventArgs> getClientsForDeletionCompleted;
        
        public event System.EventHandler<getPledgeeMasterCompletedEventArgs> getPledgeeMasterCompleted;
        
        public event System.EventHandler<getPledgeeDosFileCompletedEventArgs> getPledgeeDosFileCompleted;
        
        public event System.EventHandler<GetPledgeeDetailsCompletedEventArgs> GetPledgeeDetailsCompleted;
        
        public event System.EventHandler<GetDerivativeMVMMarginLoadCompletedEventArgs> GetDerivativeMVMMarginLoadCompleted;
        
        public event System.EventHandler<SetDerivativeMVMMarginOprCompletedEventArgs> SetDerivativeMVMMarginOprCompleted;
        
        public event System.EventHandler<getTelnoFenCompletedEventArgs> getTelnoFenCompleted;
        
        /// <summary>
        /// Several handlers can attach to one event, and when it is raised they run in the order
        /// they were attached.
        /// </summary>
        public event System.EventHandler<getMVMDosFileCompletedEventArgs> getMVMDosFileCompleted;
    }
}
#pragma warning restore 1591
