/*
 * Declares the completion events that callers of this MasterService client proxy subscribe to, one
 * public field-like event per named operation. Each event is typed with EventHandler over that
 * operation's own args class, so a handler receives a strongly typed payload rather than a plain
 * EventArgs.
 */
namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        /// <summary>
        /// As a field-like event, its backing delegate stays null until a handler is attached with
        /// +=, so any code invoking it must allow for an empty handler list.
        /// </summary>
        public event System.EventHandler<getDosInstMastCompletedEventArgs> getDosInstMastCompleted;

        public event System.EventHandler<ExProcInstrumentMastCompletedEventArgs> ExProcInstrumentMastCompleted;

        public event System.EventHandler<getNarrtionMasterDetailsCompletedEventArgs> getNarrtionMasterDetailsCompleted;

        public event System.EventHandler<ExProcNarrtionMastCompletedEventArgs> ExProcNarrtionMastCompleted;

        public event System.EventHandler<getDosNarrMastCompletedEventArgs> getDosNarrMastCompleted;

        public event System.EventHandler<getEmailButtonEnDeCompletedEventArgs> getEmailButtonEnDeCompleted;

        public event System.EventHandler<getEmailFaxAutomateCompletedEventArgs> getEmailFaxAutomateCompleted;

        /// <summary>
        /// The exact spelling of each event name, such as Opning or Narrtion, is public API;
        /// renaming one breaks any code that subscribes to it by that name.
        /// </summary>
        public event System.EventHandler<ClientEmailFaxSaveCompletedEventArgs> ClientEmailFaxSaveCompleted;

        public event System.EventHandler<getEmailFaxAutomateGridCompletedEventArgs> getEmailFaxAutomateGridCompleted;

        public event System.EventHandler<getOpeningBalDetailsCompletedEventArgs> getOpeningBalDetailsCompleted;

        public event System.EventHandler<getOpeningBalancesCompletedEventArgs> getOpeningBalancesCompleted;

        public event System.EventHandler<OpningBalSaveCompletedEventArgs> OpningBalSaveCompleted;

        public event System.EventHandler<GetDosOpbalMasterCompletedEventArgs> GetDosOpbalMasterCompleted;

        public event System.EventHandler<getSqOffCtclTerminalDetailsCompletedEventArgs> getSqOffCtclTerminalDetailsCompleted;

        public event System.EventHandler<ExProcSqOffTermMastCompletedEventArgs> ExProcSqOffTermMastCompleted;

        /// <summary>
        /// The Get and Set events use distinct args types, so a handler written for one cannot be
        /// attached to the other.
        /// </summary>
        public event System.EventHandler<GetSetupParametersCompletedEventArgs> GetSetupParametersCompleted;

        public event System.EventHandler<SetSetupParametersCompletedEventArgs> SetSetupParametersCompleted;

        public event System.EventHandler<getBankPledgeMasterCompletedEventArgs> getBankPledgeMasterCompleted;

        public event System.EventHandler<SearchBankPledgeMasterCompletedEventArgs> SearchBankPledgeMasterCompleted;

        public event System.EventHandler<BankPledgeUpdateDeleteCompletedEventArgs> BankPledgeUpdateDeleteCompleted;

        public event System.EventHandler<getBankPledgeScripCompletedEventArgs> getBankPledgeScripCompleted;

        /// <summary>
        /// Subscription through compiler-generated add and remove accessors is thread-safe, but
        /// handlers run on whatever thread raises the event.
        /// </summary>
        public event System.EventHandler<BankPledgeScripSaveCompletedEventArgs> BankPledgeScripSaveCompleted;
    }
}
