/*
 * Declares the completion events of a WCF client proxy that derives from ClientBase over the
 * QuanevoDataService contract and also implements that contract. Each event is named after an
 * operation and typed by a matching completed-event-args class, so a caller attaches a handler to
 * get the outcome of that operation.
 */
namespace FenraTo.QueryDataProxy {
    
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        
        /// <summary>
        /// Like every event here, this field-like event stays null until a handler is attached, and
        /// attaching the same handler twice adds it twice, so it then runs twice each time the
        /// event is raised.
        /// </summary>
        public event System.EventHandler<StockrecoBreakupCompletedEventArgs> StockrecoBreakupCompleted;
        
        public event System.EventHandler<RelRiskFactCompletedEventArgs> RelRiskFactCompleted;
        
        public event System.EventHandler<RelRiskFactBreakupCompletedEventArgs> RelRiskFactBreakupCompleted;
        
        public event System.EventHandler<GetExchangeDetailsCompletedEventArgs> GetExchangeDetailsCompleted;
        
        public event System.EventHandler<getFormAssignSettingCompletedEventArgs> getFormAssignSettingCompleted;
        
        public event System.EventHandler<GetDatesCompletedEventArgs> GetDatesCompleted;
        
        public event System.EventHandler<SaveStockLimitFileCompletedEventArgs> SaveStockLimitFileCompleted;
        
        public event System.EventHandler<MarginFundingriskfactorCompletedEventArgs> MarginFundingriskfactorCompleted;
        
        public event System.EventHandler<FillDelayedExchChgCompletedEventArgs> FillDelayedExchChgCompleted;
        
        public event System.EventHandler<CreateCriteriaCompletedEventArgs> CreateCriteriaCompleted;
        
        /// <summary>
        /// Unlike the others, this event uses the base AsyncCompletedEventArgs, which carries only
        /// Error, Cancelled and UserState, so its handlers receive no result value.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> DoWorkCompleted;
        
        public event System.EventHandler<getBrokergeDetailsCompletedEventArgs> getBrokergeDetailsCompleted;
        
        public event System.EventHandler<getBrokerageCompletedEventArgs> getBrokerageCompleted;
        
        public event System.EventHandler<getDosFileCompletedEventArgs> getDosFileCompleted;
        
        public event System.EventHandler<getNbfcExpoCompletedEventArgs> getNbfcExpoCompleted;
        
        public event System.EventHandler<getNbfcDetailsCompletedEventArgs> getNbfcDetailsCompleted;
        
        public event System.EventHandler<getDosNbfcFileCompletedEventArgs> getDosNbfcFileCompleted;
        
        public event System.EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompleted;
        
        public event System.EventHandler<getBranchwiseExpenseCompletedEventArgs> getBranchwiseExpenseCompleted;
        
        public event System.EventHandler<getExpenDetailsCompletedEventArgs> getExpenDetailsCompleted;
        
        public event System.EventHandler<getDosBranchExpenCompletedEventArgs> getDosBranchExpenCompleted;
        
        public event System.EventHandler<getCashSegmentCumulCompletedEventArgs> getCashSegmentCumulCompleted;
        
        /// <summary>
        /// A handler is detached with -=, and removing a handler that was never attached leaves the
        /// event unchanged rather than failing.
        /// </summary>
        public event System.EventHandler<getCashSegmentDetailsCompletedEventArgs> getCashSegmentDetailsCompleted;
    }
}
