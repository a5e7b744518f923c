/*
 * Declares one public completion event per report, register or lookup operation on a partial
 * client class derived from ClientBase of the MainReportsService contract. Each event carries its
 * own strongly typed event-args class. Code that wants an operation's result subscribes to the
 * matching event. This part holds only event fields and no logic, so nothing here raises them or
 * fixes any call order.
 */
namespace FenraTo.MainReportProxy {
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MainReportProxy.MainReportsService>, FenraTo.MainReportProxy.MainReportsService {
        /// <summary>
        /// Field-like events are null until a handler is attached, so any code raising them must
        /// check for null first. Handlers run in the order they were added.
        /// </summary>
        public event System.EventHandler<getImportedPOAStkCompletedEventArgs> getImportedPOAStkCompleted;
        public event System.EventHandler<getDematRequestRegisterCompletedEventArgs> getDematRequestRegisterCompleted;
        public event System.EventHandler<getDosPledgeRegisterCompletedEventArgs> getDosPledgeRegisterCompleted;
        public event System.EventHandler<getDosNBFCRegisterCompletedEventArgs> getDosNBFCRegisterCompleted;
        public event System.EventHandler<getDosNotionalRegisterCompletedEventArgs> getDosNotionalRegisterCompleted;
        public event System.EventHandler<SaveDematReqRegisterCompletedEventArgs> SaveDematReqRegisterCompleted;
        public event System.EventHandler<getScheduleCompletedEventArgs> getScheduleCompleted;
        /// <summary>
        /// Every event here pairs its name with an args type named the same plus EventArgs, so
        /// callers can find an operation's args type from the event name.
        /// </summary>
        public event System.EventHandler<getBalanceSheetCompletedEventArgs> getBalanceSheetCompleted;
        public event System.EventHandler<getProfitlossCompletedEventArgs> getProfitlossCompleted;
        public event System.EventHandler<getSttClientSearchCompletedEventArgs> getSttClientSearchCompleted;
        public event System.EventHandler<getCourierMasterSearchCompletedEventArgs> getCourierMasterSearchCompleted;
        public event System.EventHandler<getDebitCreditNoteDetailsCompletedEventArgs> getDebitCreditNoteDetailsCompleted;
        public event System.EventHandler<getCashBankClientCompletedEventArgs> getCashBankClientCompleted;
        /// <summary>
        /// This event and ContractregisterCompleted drop the get prefix and use different casing,
        /// so subscribers must match the name exactly.
        /// </summary>
        public event System.EventHandler<FinancedigitalclifilterCompletedEventArgs> FinancedigitalclifilterCompleted;
        public event System.EventHandler<GetFinanceDematConfDetailsCompletedEventArgs> GetFinanceDematConfDetailsCompleted;
        public event System.EventHandler<getClientPrintInformationCompletedEventArgs> getClientPrintInformationCompleted;
        public event System.EventHandler<getClientEmailInformationCompletedEventArgs> getClientEmailInformationCompleted;
        public event System.EventHandler<getClientFDInformationCompletedEventArgs> getClientFDInformationCompleted;
        public event System.EventHandler<GetHoldingStatementDetailsCompletedEventArgs> GetHoldingStatementDetailsCompleted;
        public event System.EventHandler<DematTransactionReconciliationCompletedEventArgs> DematTransactionReconciliationCompleted;
        public event System.EventHandler<ContractregisterCompletedEventArgs> ContractregisterCompleted;
        public event System.EventHandler<getDosContractregisterCompletedEventArgs> getDosContractregisterCompleted;
        /// <summary>
        /// Because the class is partial, these events belong to the same client object as its other
        /// parts and share that instance's state.
        /// </summary>
        public event System.EventHandler<getCBCodeCompletedEventArgs> getCBCodeCompleted;
    }
}
