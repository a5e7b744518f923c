/*
 * Declares the public completion events of a UtilityService client, one per operation:
 * inactive-client and client-list deletion, exchange turnover import, cheque, bill and contract
 * setup, branch code lookups, and book-type and scrip transfer. Each event has its own typed
 * event-args class. Each is a field-like event whose multicast delegate starts as null and gains a
 * handler with every += subscription.
 */
namespace FenraTo.UtilityServiceProxy {
    using System;
    
    
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {
        
        /// <summary>
        /// A handler added twice, for instance on each screen load, runs twice every time the event
        /// fires, so subscribe once or remove it with -= first.
        /// </summary>
        public event System.EventHandler<delInactiveClientCompletedEventArgs> delInactiveClientCompleted;
        
        public event System.EventHandler<delClientListCompletedEventArgs> delClientListCompleted;
        
        public event System.EventHandler<getExchImpExchTurnoverCompletedEventArgs> getExchImpExchTurnoverCompleted;
        
        public event System.EventHandler<ImportExchTurnoverCompletedEventArgs> ImportExchTurnoverCompleted;
        
        public event System.EventHandler<getCBCodeForPrePrintCompletedEventArgs> getCBCodeForPrePrintCompleted;
        
        /// <summary>
        /// Cheque setup has a plain pair of events and a separate Win pair, so subscribing here
        /// does not deliver results of the Win operations.
        /// </summary>
        public event System.EventHandler<SaveChequeSetupCompletedEventArgs> SaveChequeSetupCompleted;
        
        public event System.EventHandler<getChequeSetupCompletedEventArgs> getChequeSetupCompleted;
        
        public event System.EventHandler<getCBCodeForPrePrintWinCompletedEventArgs> getCBCodeForPrePrintWinCompleted;
        
        public event System.EventHandler<SaveChequeSetupWinCompletedEventArgs> SaveChequeSetupWinCompleted;
        
        public event System.EventHandler<getChequeSetupWinCompletedEventArgs> getChequeSetupWinCompleted;
        
        public event System.EventHandler<getExchangeBranchCodeCompletedEventArgs> getExchangeBranchCodeCompleted;
        
        public event System.EventHandler<getCommonContractSetupCompletedEventArgs> getCommonContractSetupCompleted;
        
        public event System.EventHandler<SaveCommonContractSetupCompletedEventArgs> SaveCommonContractSetupCompleted;
        
        /// <summary>
        /// The NSDEX and CALTATRA saves each have their own event apart from
        /// SaveCommonContractSetupCompleted, so a screen must subscribe to whichever save it calls.
        /// </summary>
        public event System.EventHandler<SaveCommonContractNSDEXSetupCompletedEventArgs> SaveCommonContractNSDEXSetupCompleted;
        
        public event System.EventHandler<SaveCommonContractCALTATRACompletedEventArgs> SaveCommonContractCALTATRACompleted;
        
        public event System.EventHandler<getBranchCodeNSDXCompletedEventArgs> getBranchCodeNSDXCompleted;
        
        /// <summary>
        /// Branch code lookups are split across the NSDX, plain and Cash events, so a subscriber to
        /// one of them hears nothing from the other two.
        /// </summary>
        public event System.EventHandler<getBranchCodeCompletedEventArgs> getBranchCodeCompleted;
        
        public event System.EventHandler<getBranchCodeCashCompletedEventArgs> getBranchCodeCashCompleted;
        
        public event System.EventHandler<getBillSetupCompletedEventArgs> getBillSetupCompleted;
        
        public event System.EventHandler<SaveBillSetupCompletedEventArgs> SaveBillSetupCompleted;
        
        /// <summary>
        /// Cash bill setup saves report through this event, not through SaveBillSetupCompleted.
        /// </summary>
        public event System.EventHandler<SaveBillSetupCashCompletedEventArgs> SaveBillSetupCashCompleted;
        
        public event System.EventHandler<TransferNseBooktypeCompletedEventArgs> TransferNseBooktypeCompleted;

        /// <summary>
        /// A subscribed handler holds a reference to its subscriber, so the subscriber stays
        /// reachable for as long as the client is.
        /// </summary>
        public event System.EventHandler<BSENseScripcreationCompletedEventArgs> BSENseScripcreationCompleted;
    }
}
