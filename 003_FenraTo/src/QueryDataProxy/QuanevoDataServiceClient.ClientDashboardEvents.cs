/*
 * Declares public events on the QuanevoDataService client, a WCF ClientBase subclass that also
 * implements the QuanevoDataService contract itself. Each event uses the generic EventHandler with
 * its own CompletedEventArgs type, so a subscriber receives the sender plus a typed argument
 * object.
 */
namespace FenraTo.QueryDataProxy {
    using System;

    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        /// <summary>
        /// Each field-like event keeps its handlers in a multicast delegate that is null while
        /// nobody is subscribed, so raising one needs a null check; handlers added with += run in
        /// the order they were added.
        /// </summary>
        public event System.EventHandler<SaveSebimtfSaudaothertransferCompletedEventArgs> SaveSebimtfSaudaothertransferCompleted;
        public event System.EventHandler<GetClientEmailDetailsCompletedEventArgs> GetClientEmailDetailsCompleted;
        public event System.EventHandler<getbenaccountCompletedEventArgs> getbenaccountCompleted;
        public event System.EventHandler<getbenfilexportCompletedEventArgs> getbenfilexportCompleted;
        public event System.EventHandler<getregofsecCompletedEventArgs> getregofsecCompleted;
        public event System.EventHandler<getGlobalposaddCompletedEventArgs> getGlobalposaddCompleted;
        /// <summary>
        /// Attaching the same handler twice makes it run twice per raise, and -= removes only the
        /// most recent matching subscription.
        /// </summary>
        public event System.EventHandler<GetDashBoardSelectionCriteriaCompletedEventArgs> GetDashBoardSelectionCriteriaCompleted;
        public event System.EventHandler<GetDashBoradClientListTableCompletedEventArgs> GetDashBoradClientListTableCompleted;
        public event System.EventHandler<GetClientInformationCompletedEventArgs> GetClientInformationCompleted;
        public event System.EventHandler<GetClientImagesCompletedEventArgs> GetClientImagesCompleted;
        public event System.EventHandler<GetClientNotesCompletedEventArgs> GetClientNotesCompleted;
        public event System.EventHandler<DPClientWiseHoldingCompletedEventArgs> DPClientWiseHoldingCompleted;
        public event System.EventHandler<GetCDSLClosingDate22CompletedEventArgs> GetCDSLClosingDate22Completed;
        public event System.EventHandler<DPClientWiseTransactionCompletedEventArgs> DPClientWiseTransactionCompleted;
        public event System.EventHandler<DPClientWiseLedgerCompletedEventArgs> DPClientWiseLedgerCompleted;
        public event System.EventHandler<DPClientInstructionsCompletedEventArgs> DPClientInstructionsCompleted;
        public event System.EventHandler<DPClientInformationCompletedEventArgs> DPClientInformationCompleted;
        public event System.EventHandler<GetDPParamCompletedEventArgs> GetDPParamCompleted;
        public event System.EventHandler<getMiscDetailsCompletedEventArgs> getMiscDetailsCompleted;
        public event System.EventHandler<GetClientlisttableCompletedEventArgs> GetClientlisttableCompleted;
        public event System.EventHandler<GetCashDerFinPortfolioCompletedEventArgs> GetCashDerFinPortfolioCompleted;
        public event System.EventHandler<NbfcctrlCompletedEventArgs> NbfcctrlCompleted;
        /// <summary>
        /// An event keeps a reference to every subscribed handler's target, so subscribers stay
        /// reachable as long as this client instance does unless they detach with -=.
        /// </summary>
        public event System.EventHandler<IVRLogDetailsCompletedEventArgs> IVRLogDetailsCompleted;
    }
}
