/*
 * Declares public completion events that callers subscribe to on the master-data service client,
 * each typed by the event-args class its handlers receive.
 */
namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// Every event here is field-like, so its backing delegate stays null until the first
        /// handler is added, and whatever raises it must check for null before invoking.
        /// </summary>
        public event System.EventHandler<GetLiqLetterExtraDetailsCompletedEventArgs> GetLiqLetterExtraDetailsCompleted;
        
        public event System.EventHandler<GetCodeChangeConstraintsCompletedEventArgs> GetCodeChangeConstraintsCompleted;
        
        public event System.EventHandler<GetCodeChangeUpdateCompletedEventArgs> GetCodeChangeUpdateCompleted;
        
        public event System.EventHandler<GetScripChgsExceptionCompletedEventArgs> GetScripChgsExceptionCompleted;
        
        public event System.EventHandler<SearchScripChgsExceptionCompletedEventArgs> SearchScripChgsExceptionCompleted;
        
        public event System.EventHandler<GetScripChgsExceptionUpdateCompletedEventArgs> GetScripChgsExceptionUpdateCompleted;
        
        public event System.EventHandler<GetPostingAccountCompletedEventArgs> GetPostingAccountCompleted;
        
        public event System.EventHandler<GetPostingAccountDetailCompletedEventArgs> GetPostingAccountDetailCompleted;
        
        public event System.EventHandler<GetPostAccountDtlUpdateCompletedEventArgs> GetPostAccountDtlUpdateCompleted;
        
        /// <summary>
        /// Unlike its neighbours, this event uses plain AsyncCompletedEventArgs, so handlers get
        /// only Error, Cancelled and UserState and no result value.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SpecialBrokDeleCompleted;
        
        public event System.EventHandler<getSpecialBrokOtherDtlsCompletedEventArgs> getSpecialBrokOtherDtlsCompleted;
        
        public event System.EventHandler<GetSpecialTermsBrokDetailsCompletedEventArgs> GetSpecialTermsBrokDetailsCompleted;
        
        public event System.EventHandler<GetSpecialTermCondBrokerageUpdateCompletedEventArgs> GetSpecialTermCondBrokerageUpdateCompleted;
        
        public event System.EventHandler<GetDealerMasterViewCompletedEventArgs> GetDealerMasterViewCompleted;
        
        public event System.EventHandler<GetDealerMasterDetailsCompletedEventArgs> GetDealerMasterDetailsCompleted;
        
        public event System.EventHandler<SearchDealerMasterCompletedEventArgs> SearchDealerMasterCompleted;
        
        public event System.EventHandler<GetDealerMasterUpdateCompletedEventArgs> GetDealerMasterUpdateCompleted;
        
        public event System.EventHandler<GetBranchMasterViewCompletedEventArgs> GetBranchMasterViewCompleted;
        
        public event System.EventHandler<GetBranchMasterDetailsCompletedEventArgs> GetBranchMasterDetailsCompleted;
        
        public event System.EventHandler<GetBranchMasterUpdateCompletedEventArgs> GetBranchMasterUpdateCompleted;
        
        /// <summary>
        /// A handler added with += keeps its subscriber reachable from this client until it is
        /// removed with -=, so short-lived subscribers should detach.
        /// </summary>
        public event System.EventHandler<GetSetupBankUniqueNoCompletedEventArgs> GetSetupBankUniqueNoCompleted;
    }
}
