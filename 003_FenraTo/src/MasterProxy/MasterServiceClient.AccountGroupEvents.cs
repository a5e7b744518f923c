/*
 * Declares the completion events of the MasterServiceClient proxy for exchange, book, account
 * group, charges, employee target and client operations. Each event has its own typed event-args
 * class, so a subscriber's handler reads that operation's outcome from the argument. Because the
 * class is partial, these events become part of the same MasterServiceClient type as its other
 * parts.
 */
namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// A field-like event stays null until a handler is added, so code that raises it must
        /// check for null first.
        /// </summary>
        public event System.EventHandler<GetContractSTPSettingCompletedEventArgs> GetContractSTPSettingCompleted;
        public event System.EventHandler<GetContractSTPDetailsCompletedEventArgs> GetContractSTPDetailsCompleted;
        public event System.EventHandler<getExchangeMasterCompletedEventArgs> getExchangeMasterCompleted;
        public event System.EventHandler<getEmployeeTargetMasterCompletedEventArgs> getEmployeeTargetMasterCompleted;
        public event System.EventHandler<GetExchangeMasterDetailCompletedEventArgs> GetExchangeMasterDetailCompleted;
        public event System.EventHandler<SetEmpTargetMasterCompletedEventArgs> SetEmpTargetMasterCompleted;
        public event System.EventHandler<getGroupExchangeBookCompletedEventArgs> getGroupExchangeBookCompleted;
        public event System.EventHandler<getGroupExchangeBookDetailCompletedEventArgs> getGroupExchangeBookDetailCompleted;
        public event System.EventHandler<getExchBookTypeComboCompletedEventArgs> getExchBookTypeComboCompleted;
        /// <summary>
        /// The next five events cover account group detail, master, code update, combo data and the
        /// group code check.
        /// </summary>
        public event System.EventHandler<getAccountGroupDetailCompletedEventArgs> getAccountGroupDetailCompleted;
        public event System.EventHandler<getAccountGroupMasterCompletedEventArgs> getAccountGroupMasterCompleted;
        public event System.EventHandler<getGroupCodeUpdateCompletedEventArgs> getGroupCodeUpdateCompleted;
        public event System.EventHandler<getAccountGroupComboCompletedEventArgs> getAccountGroupComboCompleted;
        public event System.EventHandler<CheckGroupCodeCompletedEventArgs> CheckGroupCodeCompleted;
        /// <summary>
        /// These four events belong to the global and per-charge master data.
        /// </summary>
        public event System.EventHandler<getGlobalChargesDetailsCompletedEventArgs> getGlobalChargesDetailsCompleted;
        public event System.EventHandler<getGlobalChargesUpdateCompletedEventArgs> getGlobalChargesUpdateCompleted;
        public event System.EventHandler<getChargesUpdateDetailsCompletedEventArgs> getChargesUpdateDetailsCompleted;
        public event System.EventHandler<getChargesMasterGridCompletedEventArgs> getChargesMasterGridCompleted;
        /// <summary>
        /// The last four events report client master information, the maximum client count,
        /// individual client details and client search results.
        /// </summary>
        public event System.EventHandler<ClientMasterInfoCompletedEventArgs> ClientMasterInfoCompleted;
        public event System.EventHandler<getClientMaxCountCompletedEventArgs> getClientMaxCountCompleted;
        public event System.EventHandler<getIndClientDetCompletedEventArgs> getIndClientDetCompleted;
        public event System.EventHandler<getSearchClientCompletedEventArgs> getSearchClientCompleted;
    }
}
