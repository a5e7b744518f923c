/*
 * Declares nine public events on the partial service client, each with its own event-argument
 * type, so callers subscribe with += and receive that argument object when the event is raised.
 */
namespace FenraTo.MainReportProxy {
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// As a field-like event it is null until a handler is attached, and a handler attached
        /// twice runs twice.
        /// </summary>
        public event System.EventHandler<PositionSquareOffCompletedEventArgs> PositionSquareOffCompleted;
        
        public event System.EventHandler<AutoPositionsqoffCompletedEventArgs> AutoPositionsqoffCompleted;
        
        public event System.EventHandler<AutoPositionsqoffSaveCompletedEventArgs> AutoPositionsqoffSaveCompleted;
        
        public event System.EventHandler<InsertTransiFundsCompletedEventArgs> InsertTransiFundsCompleted;
        
        public event System.EventHandler<AutoposReconcileCompletedEventArgs> AutoposReconcileCompleted;
        
        /// <summary>
        /// These get-prefixed events keep their lower-case names, so subscribers must match that
        /// casing exactly.
        /// </summary>
        public event System.EventHandler<getNBFCRegisterCompletedEventArgs> getNBFCRegisterCompleted;
        
        public event System.EventHandler<getNotionalRegisterCompletedEventArgs> getNotionalRegisterCompleted;
        
        public event System.EventHandler<getPledgeRegisterCompletedEventArgs> getPledgeRegisterCompleted;
        
        public event System.EventHandler<getCashEquivalentBalanceCompletedEventArgs> getCashEquivalentBalanceCompleted;
    }
}
