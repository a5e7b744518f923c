/*
 * Declares the completion events that the MasterService client exposes, one for each named
 * operation, and each typed with an args class named after that operation. The class derives from
 * ClientBase over the MasterService contract and also implements that contract. These are
 * field-like events, so each backing delegate stays null until a handler subscribes, and code that
 * raises one must check for null first.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        /// <summary>
        /// Event and args class share the operation's stem, so a new operation here needs both a
        /// matching args type and a matching event.
        /// </summary>
        public event System.EventHandler<UpdateDebarredEntityCompletedEventArgs> UpdateDebarredEntityCompleted;
        
        public event System.EventHandler<getDebarredAccCriteriaCompletedEventArgs> getDebarredAccCriteriaCompleted;
        
        public event System.EventHandler<getClientsCompletedEventArgs> getClientsCompleted;
        
        public event System.EventHandler<getClientBankDetailsCompletedEventArgs> getClientBankDetailsCompleted;
        
        public event System.EventHandler<UpdateClientBankDetailsCompletedEventArgs> UpdateClientBankDetailsCompleted;
        
        public event System.EventHandler<getBankMasterCompletedEventArgs> getBankMasterCompleted;
        
        /// <summary>
        /// Several handlers can attach to one event; they run in the order they were added, and
        /// removing one that was never added leaves the list as it was.
        /// </summary>
        public event System.EventHandler<GetDpMasterCompletedEventArgs> GetDpMasterCompleted;
        
        public event System.EventHandler<UpdateDpMasterCompletedEventArgs> UpdateDpMasterCompleted;
        
        public event System.EventHandler<getDpAccCriteriaCompletedEventArgs> getDpAccCriteriaCompleted;
        
        public event System.EventHandler<GetDpLookupCompletedEventArgs> GetDpLookupCompleted;
        
        public event System.EventHandler<GetInternalCodesCompletedEventArgs> GetInternalCodesCompleted;
        
        public event System.EventHandler<getDpDetailsCompletedEventArgs> getDpDetailsCompleted;
        
        public event System.EventHandler<GetISINMasterDetailsCompletedEventArgs> GetISINMasterDetailsCompleted;
        
        public event System.EventHandler<GetDosISINMasterCompletedEventArgs> GetDosISINMasterCompleted;
        
        public event System.EventHandler<GetcompanylisttblCompletedEventArgs> GetcompanylisttblCompleted;
        
        public event System.EventHandler<GetExProcISINMastCompletedEventArgs> GetExProcISINMastCompleted;
        
        public event System.EventHandler<getSlipBookMasterCompletedEventArgs> getSlipBookMasterCompleted;
        
        public event System.EventHandler<GetDosSlipMasterCompletedEventArgs> GetDosSlipMasterCompleted;
        
        public event System.EventHandler<GetExProcSlipBookMastCompletedEventArgs> GetExProcSlipBookMastCompleted;
        
        public event System.EventHandler<getVovSeriesMasterCompletedEventArgs> getVovSeriesMasterCompleted;
        
        public event System.EventHandler<GetExProcVovSeriesMastCompletedEventArgs> GetExProcVovSeriesMastCompleted;
        
        public event System.EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompleted;
        
        /// <summary>
        /// Subscribers receive only the args type named here, which holds this operation's results.
        /// </summary>
        public event System.EventHandler<getBranchCTCLimitCompletedEventArgs> getBranchCTCLimitCompleted;
    }
}
