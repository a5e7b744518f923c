/*
 * Adds public events to the partial WCF client class built on ClientBase<MasterService>, one per
 * listed service call. Each event uses its own EventArgs type, whose name pairs it with a service
 * operation. Callers attach handlers to these events to receive the results. The code here only
 * declares the events, so they hold no shared state and need no particular call order of their
 * own.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        /// <summary>
        /// A field-like event stays null until its first handler is added, so any code that raises
        /// it has to check for null first. Adding and removing handlers with += and -= is
        /// thread-safe for field-like events.
        /// </summary>
        public event System.EventHandler<insertfilefetchCompletedEventArgs> insertfilefetchCompleted;
        public event System.EventHandler<insertfiledirectCompletedEventArgs> insertfiledirectCompleted;
        public event System.EventHandler<GetStateGstAccDetCompletedEventArgs> GetStateGstAccDetCompleted;
        public event System.EventHandler<SaveStateGstAccCompletedEventArgs> SaveStateGstAccCompleted;
        public event System.EventHandler<GetStateAccDetailsCompletedEventArgs> GetStateAccDetailsCompleted;
        public event System.EventHandler<getUnMarkPledgeStockCompletedEventArgs> getUnMarkPledgeStockCompleted;
        public event System.EventHandler<SaveUnMarkPledgeStockCompletedEventArgs> SaveUnMarkPledgeStockCompleted;
        public event System.EventHandler<getContentBranchFamilyCompletedEventArgs> getContentBranchFamilyCompleted;
        public event System.EventHandler<getrmscatlookupCompletedEventArgs> getrmscatlookupCompleted;
        public event System.EventHandler<setrmscatlookupCompletedEventArgs> setrmscatlookupCompleted;
        public event System.EventHandler<getrmschildcatCompletedEventArgs> getrmschildcatCompleted;
        public event System.EventHandler<setrmschildcatCompletedEventArgs> setrmschildcatCompleted;
        public event System.EventHandler<submodifyPledgeCompletedEventArgs> submodifyPledgeCompleted;
        public event System.EventHandler<SaveModifyPledgeeCodeCompletedEventArgs> SaveModifyPledgeeCodeCompleted;
        public event System.EventHandler<CheckDuplicateValueCompletedEventArgs> CheckDuplicateValueCompleted;
        public event System.EventHandler<VerifyPANNoCompletedEventArgs> VerifyPANNoCompleted;
        public event System.EventHandler<IgnorePanVerificationCompletedEventArgs> IgnorePanVerificationCompleted;
        public event System.EventHandler<GetClientMastClientCommompletedEventArgs> GetClientMastClientCommompleted;
        public event System.EventHandler<GetClientCommItemUpdateCompletedEventArgs> GetClientCommItemUpdateCompleted;
        public event System.EventHandler<GetZonalCodeCompletedEventArgs> GetZonalCodeCompleted;
        public event System.EventHandler<getAtomPaymentGatewayCompletedEventArgs> getAtomPaymentGatewayCompleted;
        public event System.EventHandler<saveAtomPaymentGatewayCompletedEventArgs> saveAtomPaymentGatewayCompleted;
        /// <summary>
        /// Several handlers can be added to one event. When the event is raised, they run in the
        /// order they were added, and an exception thrown by one stops the handlers after it.
        /// </summary>
        public event System.EventHandler<getPOAPledgeeScripCompletedEventArgs> getPOAPledgeeScripCompleted;
    }
}
