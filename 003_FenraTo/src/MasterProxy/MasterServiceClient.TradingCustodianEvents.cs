/*
 * Declares public events on the service client proxy, one per service operation, each typed with
 * its own event-args class so a subscriber gets a result shape specific to that operation. The
 * class is partial, derives from ClientBase over the MasterService contract and also implements
 * it, so these events sit beside the proxy's other members. Code outside the class can only attach
 * or detach handlers, and raising any of these events takes code inside the class.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        /// <summary>
        /// A field-like event stays null until a handler is attached, so code that raises it must
        /// check for null first or it throws when nobody has subscribed.
        /// </summary>
        public event System.EventHandler<ExProcBranchCTCLimitCompletedEventArgs> ExProcBranchCTCLimitCompleted;
        
        public event System.EventHandler<getNEATeminalregCompletedEventArgs> getNEATeminalregCompleted;
        
        public event System.EventHandler<ExProcNeatMastCompletedEventArgs> ExProcNeatMastCompleted;
        
        public event System.EventHandler<getNBFCPoaClientSlipBookMasterCompletedEventArgs> getNBFCPoaClientSlipBookMasterCompleted;
        
        public event System.EventHandler<getClientMasterCompletedEventArgs> getClientMasterCompleted;
        
        public event System.EventHandler<ExProcNbfcpoaSlipMastCompletedEventArgs> ExProcNbfcpoaSlipMastCompleted;
        
        public event System.EventHandler<getTradingmemberdetailsCompletedEventArgs> getTradingmemberdetailsCompleted;
        
        public event System.EventHandler<ExProcTradingmemberMastCompletedEventArgs> ExProcTradingmemberMastCompleted;
        
        public event System.EventHandler<getTraidingClientDetailsCompletedEventArgs> getTraidingClientDetailsCompleted;
        
        public event System.EventHandler<getSMSUseddefinedmessageCompletedEventArgs> getSMSUseddefinedmessageCompleted;
        
        public event System.EventHandler<SMSuseddefinedSaveCompletedEventArgs> SMSuseddefinedSaveCompleted;
        
        /// <summary>
        /// Attaching the same handler twice makes it run twice on each raise, and detaching removes
        /// only one copy; handlers run in the order they were attached, and an exception in one
        /// skips the rest.
        /// </summary>
        public event System.EventHandler<getCustodianCompletedEventArgs> getCustodianCompleted;
        
        public event System.EventHandler<getClientListCompletedEventArgs> getClientListCompleted;
        
        public event System.EventHandler<ExProcCustdionMastCompletedEventArgs> ExProcCustdionMastCompleted;
        
        public event System.EventHandler<getPoacategoryCompletedEventArgs> getPoacategoryCompleted;
        
        public event System.EventHandler<ExProcPoacatMastCompletedEventArgs> ExProcPoacatMastCompleted;
        
        public event System.EventHandler<getEmployerCompletedEventArgs> getEmployerCompleted;
        
        public event System.EventHandler<ExProcEmpMastCompletedEventArgs> ExProcEmpMastCompleted;
        
        public event System.EventHandler<getProspClientDetailsCompletedEventArgs> getProspClientDetailsCompleted;
        
        public event System.EventHandler<ExProcProsClientMastCompletedEventArgs> ExProcProsClientMastCompleted;
        
        public event System.EventHandler<getCategoryDetailsCompletedEventArgs> getCategoryDetailsCompleted;
        
        public event System.EventHandler<ExProcCategoryMastCompletedEventArgs> ExProcCategoryMastCompleted;
        
        /// <summary>
        /// Handlers run on whichever thread raises the event, so a handler that touches UI state
        /// may need to marshal back to the UI thread itself.
        /// </summary>
        public event System.EventHandler<getInstrumentDetailsCompletedEventArgs> getInstrumentDetailsCompleted;
    }
}
