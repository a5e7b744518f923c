/*
 * Declares typed completion events for the MasterService client's asynchronous operations, each
 * with its own EventArgs type so that a subscriber gets that operation's outcome. The class
 * derives from ClientBase over the MasterService contract and also implements the contract. The
 * events are field-like, so each starts null and holds whatever handlers are attached with +=.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {

        /// <remarks/>
        public event System.EventHandler<getGenOptIICompletedEventArgs> getGenOptIICompleted;

        /// <remarks/>
        public event System.EventHandler<getGenOptIIICompletedEventArgs> getGenOptIIICompleted;

        /// <remarks/>
        public event System.EventHandler<getGenOptIVCompletedEventArgs> getGenOptIVCompleted;

        /// <remarks/>
        public event System.EventHandler<getGenOptVCompletedEventArgs> getGenOptVCompleted;

        /// <remarks/>
        public event System.EventHandler<getGenOptVICompletedEventArgs> getGenOptVICompleted;
        
        /// <summary>
        /// Raising an event runs only the handlers attached at that moment, so a handler attached
        /// after a call completes does not see that call's result.
        /// </summary>
        public event System.EventHandler<getReferenceDetailsCompletedEventArgs> getReferenceDetailsCompleted;
        
        public event System.EventHandler<getSearchMasterDetailCompletedEventArgs> getSearchMasterDetailCompleted;
        
        public event System.EventHandler<ClientMasterUpdateCompletedEventArgs> ClientMasterUpdateCompleted;
        
        public event System.EventHandler<getKRADetailsICompletedEventArgs> getKRADetailsICompleted;
        
        public event System.EventHandler<getBrokCodeMasterCompletedEventArgs> getBrokCodeMasterCompleted;
        
        public event System.EventHandler<getKRADetailsIICompletedEventArgs> getKRADetailsIICompleted;
        
        public event System.EventHandler<getBankandDpDetailsCompletedEventArgs> getBankandDpDetailsCompleted;
        
        public event System.EventHandler<getInstitutionParameterDetailsCompletedEventArgs> getInstitutionParameterDetailsCompleted;
        
        public event System.EventHandler<getMinorCompletedEventArgs> getMinorCompleted;
        
        /// <summary>
        /// The three brokerage events are likewise independent, each needing its own subscription.
        /// </summary>
        public event System.EventHandler<getBrokerageIDetailsCompletedEventArgs> getBrokerageIDetailsCompleted;
        
        public event System.EventHandler<getBrokerageIIDetailsCompletedEventArgs> getBrokerageIIDetailsCompleted;
        
        public event System.EventHandler<getBrokerageIIIDetailsCompletedEventArgs> getBrokerageIIIDetailsCompleted;
        
        public event System.EventHandler<getSmsUserDefineDetailsCompletedEventArgs> getSmsUserDefineDetailsCompleted;
        
        public event System.EventHandler<getOtherDetailsCompletedEventArgs> getOtherDetailsCompleted;
        
        public event System.EventHandler<getBillingDetailsCompletedEventArgs> getBillingDetailsCompleted;
        
        public event System.EventHandler<getRemissierDetailsCompletedEventArgs> getRemissierDetailsCompleted;
        
        public event System.EventHandler<getExtraDetailsCompletedEventArgs> getExtraDetailsCompleted;
        
        /// <summary>
        /// Removing a handler with -= detaches only that delegate, and other handlers on the same
        /// event stay attached.
        /// </summary>
        public event System.EventHandler<getSegmentProductDetailsCompletedEventArgs> getSegmentProductDetailsCompleted;
    }
}
