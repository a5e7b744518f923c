/*
 * Declares part of the partial SystemSupportServiceClient, a WCF ClientBase proxy over the
 * SystemSupportService contract: a set of public events, each typed with its own
 * completed-event-args class so that a handler gets a payload specific to that operation. Nothing
 * here raises the events. A caller has to subscribe with += before the event is raised, because a
 * handler added afterwards does not see the earlier raise.
 */
namespace FenraTo.SystemSupportProxy {
    using System;
    
    
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {

        /// <summary>
        /// This is a field-like event, so its backing delegate stays null until a handler is
        /// attached, and code that raises it has to check for null or use the ?. operator.
        /// </summary>
        public event System.EventHandler<SaveInvalidBenfecRecCompletedEventArgs> SaveInvalidBenfecRecCompleted;

        public event System.EventHandler<CheckClientCodeCompletedEventArgs> CheckClientCodeCompleted;

        public event System.EventHandler<GetCompDetailsCompletedEventArgs> GetCompDetailsCompleted;

        public event System.EventHandler<getUserDetailsCompletedEventArgs> getUserDetailsCompleted;

        public event System.EventHandler<getRoleGridDetailsCompletedEventArgs> getRoleGridDetailsCompleted;

        public event System.EventHandler<ExProcMenuLvlSecCompletedEventArgs> ExProcMenuLvlSecCompleted;

        public event System.EventHandler<UpdateInsertMenusCompletedEventArgs> UpdateInsertMenusCompleted;

        public event System.EventHandler<getDPIDdetailsCompletedEventArgs> getDPIDdetailsCompleted;

        public event System.EventHandler<PoaBenimpoCompletedEventArgs> PoaBenimpoCompleted;

        public event System.EventHandler<getGroupDetailsCompletedEventArgs> getGroupDetailsCompleted;

        public event System.EventHandler<getMenuRoleDetailsCompletedEventArgs> getMenuRoleDetailsCompleted;

        public event System.EventHandler<UpdateInsertGroupCompletedEventArgs> UpdateInsertGroupCompleted;

        public event System.EventHandler<getUserGroupRoleDetailsCompletedEventArgs> getUserGroupRoleDetailsCompleted;

        public event System.EventHandler<UserDetailsUpdateCompletedEventArgs> UserDetailsUpdateCompleted;

        public event System.EventHandler<getUserAprrovDetailsCompletedEventArgs> getUserAprrovDetailsCompleted;

        public event System.EventHandler<UpdateUserApprovalCompletedEventArgs> UpdateUserApprovalCompleted;

        public event System.EventHandler<getGroupApprovDetailsCompletedEventArgs> getGroupApprovDetailsCompleted;

        public event System.EventHandler<GetSearchClientforUccCompletedEventArgs> GetSearchClientforUccCompleted;

        public event System.EventHandler<GetfirmDetCompletedEventArgs> GetfirmDetCompleted;

        public event System.EventHandler<GetBranchCompletedEventArgs> GetBranchCompleted;

        public event System.EventHandler<GetExchforUCCCompletedEventArgs> GetExchforUCCCompleted;

        public event System.EventHandler<UpdateUccresponceCompletedEventArgs> UpdateUccresponceCompleted;

        /// <summary>
        /// Several handlers can be attached to one event. When it is raised, they run in the order
        /// they were added, and an exception in one stops the rest.
        /// </summary>
        public event System.EventHandler<getUccClientCompletedEventArgs> getUccClientCompleted;
    }
}
