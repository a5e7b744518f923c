/*
 * Declares the completion events of the partial MasterServiceClient, which derives from the WCF
 * ClientBase over the MasterService contract and also implements that contract itself. Each event
 * has its own CompletedEventArgs type, so a handler written for one operation cannot be attached
 * to another by mistake. In the Async methods of this class, events of this kind are raised on the
 * UI dispatcher with the call's result, any caught exception and the caller's userState.
 */
namespace FenraTo.MasterProxy {


    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        /// <summary>
        /// Like any field-like C# event, each of these stays null until a handler is added. In the
        /// raising pattern used by this class's Async methods, a null event means a finished result
        /// is dropped without notice, so a handler has to be attached before the matching call
        /// completes.
        /// </summary>
        public event System.EventHandler<getSearchClientDtlsCompletedEventArgs> getSearchClientDtlsCompleted;
        
        public event System.EventHandler<getClientSearchbyClientCodeCompletedEventArgs> getClientSearchbyClientCodeCompleted;
        
        public event System.EventHandler<getISINCodebyScripCodeCompletedEventArgs> getISINCodebyScripCodeCompleted;
        
        public event System.EventHandler<getDirectClCodedetCompletedEventArgs> getDirectClCodedetCompleted;
        
        public event System.EventHandler<clientMasterCompletedEventArgs> clientMasterCompleted;
        
        public event System.EventHandler<getClientCountCompletedEventArgs> getClientCountCompleted;
        
        /// <summary>
        /// The first, second and third holder events are separate members. A caller that loads all
        /// three needs a handler on each, because a handler on one does not receive the others.
        /// </summary>
        public event System.EventHandler<getFirstHolderCompletedEventArgs> getFirstHolderCompleted;
        
        public event System.EventHandler<getSecondHolderCompletedEventArgs> getSecondHolderCompleted;
        
        public event System.EventHandler<getThirdHolderCompletedEventArgs> getThirdHolderCompleted;
        
        public event System.EventHandler<getAdditionalInformCompletedEventArgs> getAdditionalInformCompleted;
        
        public event System.EventHandler<getKRALookupCompletedEventArgs> getKRALookupCompleted;
        
        public event System.EventHandler<getAddnlGridLookupCompletedEventArgs> getAddnlGridLookupCompleted;
        
        public event System.EventHandler<getjallaLorICompletedEventArgs> getjallaLorICompleted;
        
        public event System.EventHandler<getjallaLorIICompletedEventArgs> getjallaLorIICompleted;
        
        public event System.EventHandler<getjallaLorIIICompletedEventArgs> getjallaLorIIICompleted;
        
        public event System.EventHandler<getBrokerageCompletedEventArgs> getBrokerageCompleted;
        
        public event System.EventHandler<getUserDefineDetailIICompletedEventArgs> getUserDefineDetailIICompleted;
        
        public event System.EventHandler<getUserDefineCompletedEventArgs> getUserDefineCompleted;
        
        public event System.EventHandler<getSmsInfoCompletedEventArgs> getSmsInfoCompleted;
        
        public event System.EventHandler<getClientStatusCompletedEventArgs> getClientStatusCompleted;
        
        public event System.EventHandler<getBasicDataIVCompletedEventArgs> getBasicDataIVCompleted;
        
        public event System.EventHandler<getJointHolderCompletedEventArgs> getJointHolderCompleted;
        
        public event System.EventHandler<getUccMastDetailsCompletedEventArgs> getUccMastDetailsCompleted;
        
        public event System.EventHandler<getGenOptICompletedEventArgs> getGenOptICompleted;
    }
}
