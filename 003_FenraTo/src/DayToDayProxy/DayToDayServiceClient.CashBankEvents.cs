/*
 * Declares public events on a partial service client that derives from ClientBase and implements
 * DayToDayService, one event per completed-result type. Each is a field-like event, so its
 * delegate stays null until a handler subscribes, and any code that raises it must check for null
 * first.
 */
namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        /// <summary>
        /// A handler for this event receives MenuLevelCompletedEventArgs. Removing it with -= takes
        /// out only one matching delegate, so a handler added twice keeps running until it is
        /// removed twice.
        /// </summary>
        public event System.EventHandler<MenuLevelCompletedEventArgs> MenuLevelCompleted;
        
        public event System.EventHandler<GetFirmMasterCompletedEventArgs> GetFirmMasterCompleted;
        
        public event System.EventHandler<bentoclientDetailsCompletedEventArgs> bentoclientDetailsCompleted;
        
        public event System.EventHandler<beneficiarytoclientCompletedEventArgs> beneficiarytoclientCompleted;
        
        public event System.EventHandler<BentoClExpExclCompletedEventArgs> BentoClExpExclCompleted;
        
        public event System.EventHandler<bentoclimarginformulaCompletedEventArgs> bentoclimarginformulaCompleted;
        
        public event System.EventHandler<bentocliformulaCompletedEventArgs> bentocliformulaCompleted;
        
        /// <summary>
        /// When a multicast event is invoked, its handlers run in the order they were added, and an
        /// exception in one handler stops the handlers after it.
        /// </summary>
        public event System.EventHandler<bentocliinsertCompletedEventArgs> bentocliinsertCompleted;
        
        public event System.EventHandler<AutobentransferCompletedEventArgs> AutobentransferCompleted;
        
        public event System.EventHandler<AutobenformulaCompletedEventArgs> AutobenformulaCompleted;
        
        public event System.EventHandler<SaveAutobentransferCompletedEventArgs> SaveAutobentransferCompleted;
        
        public event System.EventHandler<getSettlementCloseCompletedEventArgs> getSettlementCloseCompleted;
        
        public event System.EventHandler<getSettlementDetailsCompletedEventArgs> getSettlementDetailsCompleted;
        
        public event System.EventHandler<getLastChqNoWithDRCRCompletedEventArgs> getLastChqNoWithDRCRCompleted;
        
        public event System.EventHandler<CashBankPayDetailsCompletedEventArgs> CashBankPayDetailsCompleted;
        
        public event System.EventHandler<CashBankPaySearchCompletedEventArgs> CashBankPaySearchCompleted;
        
        public event System.EventHandler<getCashBankEditCompletedEventArgs> getCashBankEditCompleted;
        
        public event System.EventHandler<PersonalbalanceCompletedEventArgs> PersonalbalanceCompleted;
        
        /// <summary>
        /// Each event has its own delegate list, so subscribing to CashBankProcedureCompleted has
        /// no effect on JournalProcedureCompleted.
        /// </summary>
        public event System.EventHandler<CashBankProcedureCompletedEventArgs> CashBankProcedureCompleted;
        
        public event System.EventHandler<JournalProcedureCompletedEventArgs> JournalProcedureCompleted;
        
        public event System.EventHandler<getJournalEditCompletedEventArgs> getJournalEditCompleted;
        
        public event System.EventHandler<fnVoucherClientValidateCompletedEventArgs> fnVoucherClientValidateCompleted;
        
        /// <summary>
        /// Like every event here, this one is an instance member, so each client object keeps its
        /// own subscribers.
        /// </summary>
        public event System.EventHandler<showcashCompletedEventArgs> showcashCompleted;
    }
}
