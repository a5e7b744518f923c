/*
 * Declares the completion events of a WCF client that derives from ClientBase over the
 * SystemSupportService contract and also implements that contract, one EventHandler per operation
 * name, each typed to its own event-args class. Because the class is partial, these events belong
 * to the same type as the client's other members, and any of them can raise the events. The events
 * hold no state beyond their handler lists.
 */
namespace FenraTo.SystemSupportProxy {
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<FenraTo.SystemSupportProxy.SystemSupportService>, FenraTo.SystemSupportProxy.SystemSupportService {
        
        /// <summary>
        /// As a field-like event it stays null until a handler is added, so code raising it must
        /// check for null or copy it to a local first, since a handler removed at the same moment
        /// could leave the call on null.
        /// </summary>
        public event System.EventHandler<ImportExchangeCompletedEventArgs> ImportExchangeCompleted;
        
        public event System.EventHandler<getCloseOutTranDateCompletedEventArgs> getCloseOutTranDateCompleted;
        
        public event System.EventHandler<focloseoutCompletedEventArgs> focloseoutCompleted;
        
        public event System.EventHandler<GetMasterFileTransmissionUpdateCompletedEventArgs> GetMasterFileTransmissionUpdateCompleted;
        
        public event System.EventHandler<GetOperatorWiseProfileSettingsCompletedEventArgs> GetOperatorWiseProfileSettingsCompleted;
        
        public event System.EventHandler<SaveOperatorWiseProfileSettingCompletedEventArgs> SaveOperatorWiseProfileSettingCompleted;
        
        public event System.EventHandler<getProCliDtlsCompletedEventArgs> getProCliDtlsCompleted;
        
        public event System.EventHandler<ServiceGetdatLandevexCompletedEventArgs> ServiceGetdatLandevexCompleted;
        
        public event System.EventHandler<getExchangeBooktypeDetailCompletedEventArgs> getExchangeBooktypeDetailCompleted;
        
        public event System.EventHandler<getMutualTradesCompletedEventArgs> getMutualTradesCompleted;
        
        public event System.EventHandler<getRecReqMISCompletedEventArgs> getRecReqMISCompleted;
        
        /// <summary>
        /// The add and remove accessors C# supplies for field-like events update the handler list
        /// atomically, so handlers may be attached from any thread.
        /// </summary>
        public event System.EventHandler<ImportIlliquidCompletedEventArgs> ImportIlliquidCompleted;
        
        public event System.EventHandler<ImportBenTransctionCompletedEventArgs> ImportBenTransctionCompleted;
        
        public event System.EventHandler<GetExchDetCompletedEventArgs> GetExchDetCompleted;
        
        public event System.EventHandler<ImportNavDetailsCompletedEventArgs> ImportNavDetailsCompleted;
        
        public event System.EventHandler<ImportExposureMarginCompletedEventArgs> ImportExposureMarginCompleted;
        
        public event System.EventHandler<prodCodeUpdateCompletedEventArgs> prodCodeUpdateCompleted;
        
        public event System.EventHandler<BFTransCompletedEventArgs> BFTransCompleted;
        
        public event System.EventHandler<getDematBalCompletedEventArgs> getDematBalCompleted;
        
        public event System.EventHandler<getFinBalCompletedEventArgs> getFinBalCompleted;
        
        public event System.EventHandler<UnRecoEntriesCompletedEventArgs> UnRecoEntriesCompleted;
        
        public event System.EventHandler<getProdDescCompletedEventArgs> getProdDescCompleted;
        
        /// <summary>
        /// Handlers added with += run in the order they were added, and removing with -= a handler
        /// that was never added leaves the list unchanged.
        /// </summary>
        public event System.EventHandler<getScriptCodeCompletedEventArgs> getScriptCodeCompleted;
    }
}
