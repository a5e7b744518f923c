/*
 * Declares the completion events of a partial WCF client class, each typed with its own event-args
 * class so a handler receives that operation's result type. The events hold no logic; a handler
 * must be attached before a result arrives in order to receive it.
 */
namespace FenraTo.MasterProxy {
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        /// <summary>
        /// As a field-like event, its backing delegate is null while no handler is attached, so any
        /// code raising it must check for null first.
        /// </summary>
        public event System.EventHandler<getSecurityNameCompletedEventArgs> getSecurityNameCompleted;
        
        public event System.EventHandler<GetAMLLoadCompletedEventArgs> GetAMLLoadCompleted;
        
        public event System.EventHandler<getAMLDosFileCompletedEventArgs> getAMLDosFileCompleted;
        
        public event System.EventHandler<GetAMLProfileCodeeOprCompletedEventArgs> GetAMLProfileCodeeOprCompleted;
        
        /// <summary>
        /// Holiday results come as a Get, Set and getHolidayDosFile trio, and the same trio recurs
        /// for notes prefix and risk profile.
        /// </summary>
        public event System.EventHandler<GetHolidayCompletedEventArgs> GetHolidayCompleted;
        
        public event System.EventHandler<SetHolidayCompletedEventArgs> SetHolidayCompleted;
        
        public event System.EventHandler<getHolidayDosFileCompletedEventArgs> getHolidayDosFileCompleted;
        
        /// <summary>
        /// These names keep mixed getX and GetX casing as they stand, and subscribers must match it
        /// exactly because C# is case-sensitive.
        /// </summary>
        public event System.EventHandler<CtclTermMappingUpdateCompletedEventArgs> CtclTermMappingUpdateCompleted;
        
        public event System.EventHandler<getCTCLTerminalLoadCompletedEventArgs> getCTCLTerminalLoadCompleted;
        
        public event System.EventHandler<getClientNameCompletedEventArgs> getClientNameCompleted;
        
        public event System.EventHandler<GetCTCLTerminalOprCompletedEventArgs> GetCTCLTerminalOprCompleted;
        
        public event System.EventHandler<getWholeCTCLTerminalCompletedEventArgs> getWholeCTCLTerminalCompleted;
        
        public event System.EventHandler<getClientListTableCTCLCompletedEventArgs> getClientListTableCTCLCompleted;
        
        public event System.EventHandler<getCTCLDosFileCompletedEventArgs> getCTCLDosFileCompleted;
        
        public event System.EventHandler<GetNotesPrefixCompletedEventArgs> GetNotesPrefixCompleted;
        
        public event System.EventHandler<SetNotesPrefixCompletedEventArgs> SetNotesPrefixCompleted;
        
        public event System.EventHandler<getNotesDosFileCompletedEventArgs> getNotesDosFileCompleted;
        
        public event System.EventHandler<getSettlementDetailsCompletedEventArgs> getSettlementDetailsCompleted;
        
        public event System.EventHandler<GetRiskProfileCompletedEventArgs> GetRiskProfileCompleted;
        
        public event System.EventHandler<getRiskProfileDosFileCompletedEventArgs> getRiskProfileDosFileCompleted;
        
        public event System.EventHandler<SetRiskProfileCompletedEventArgs> SetRiskProfileCompleted;
        
        public event System.EventHandler<GetbllChqBookLoadCompletedEventArgs> GetbllChqBookLoadCompleted;
        
        /// <summary>
        /// Handlers run in the order they were attached, and an exception in one stops the handlers
        /// after it.
        /// </summary>
        public event System.EventHandler<getBankNameCompletedEventArgs> getBankNameCompleted;
    }
}
