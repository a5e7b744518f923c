#pragma warning disable 1591

namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {

        /// <summary>
        /// Each field-like event stays null until a handler is attached, so code that raises it
        /// must check for null first. A handler added more than once runs once for each time it was
        /// added.
        /// </summary>
        public event System.EventHandler<ScripSearchCompletedEventArgs> ScripSearchCompleted;

        public event System.EventHandler<ScripexbooktypeaddCompletedEventArgs> ScripexbooktypeaddCompleted;

        public event System.EventHandler<getReciptExsitingDetailsCompletedEventArgs> getReciptExsitingDetailsCompleted;

        public event System.EventHandler<InsertUpdateReceiptCompletedEventArgs> InsertUpdateReceiptCompleted;

        public event System.EventHandler<getExchangesBranchCompletedEventArgs> getExchangesBranchCompleted;

        public event System.EventHandler<SetBeneFiciaryIDMapCompletedEventArgs> SetBeneFiciaryIDMapCompleted;

        public event System.EventHandler<getPOAIDMasterCompletedEventArgs> getPOAIDMasterCompleted;

        public event System.EventHandler<getPOAIDDosFileCompletedEventArgs> getPOAIDDosFileCompleted;

        public event System.EventHandler<GetPOAIDDetailsCompletedEventArgs> GetPOAIDDetailsCompleted;

        public event System.EventHandler<getChqbouncemasterCompletedEventArgs> getChqbouncemasterCompleted;

        public event System.EventHandler<RoleCheckforReqprocmastCompletedEventArgs> RoleCheckforReqprocmastCompleted;

        public event System.EventHandler<GetdataCompletedEventArgs> GetdataCompleted;

        public event System.EventHandler<InsertRequestprocMasCompletedEventArgs> InsertRequestprocMasCompleted;

        public event System.EventHandler<InsertCodeChangeCompletedEventArgs> InsertCodeChangeCompleted;

        public event System.EventHandler<RoleCheckCompletedEventArgs> RoleCheckCompleted;

        public event System.EventHandler<GetDetailsfromtblCompletedEventArgs> GetDetailsfromtblCompleted;

        public event System.EventHandler<GetDetailsfromImpCompletedEventArgs> GetDetailsfromImpCompleted;

        public event System.EventHandler<getScripCodeCompletedEventArgs> getScripCodeCompleted;

        public event System.EventHandler<CheckActiveBranchCompletedEventArgs> CheckActiveBranchCompleted;

        public event System.EventHandler<SearchAccountTableCompletedEventArgs> SearchAccountTableCompleted;

        public event System.EventHandler<FillBranchLookupCompletedEventArgs> FillBranchLookupCompleted;

        public event System.EventHandler<getExchangeCompletedEventArgs> getExchangeCompleted;

        /// <summary>
        /// The client instance holds every handler attached here and on the other events, so those
        /// handlers live as long as the client unless they are removed with -=.
        /// </summary>
        public event System.EventHandler<getPosLimitCompletedEventArgs> getPosLimitCompleted;
    }
}

#pragma warning restore 1591
