/*
 * Declares three events on the partial WCF client class, one each for the GetRolesDetails,
 * getProbableBreak and getExchProbableBreak completions.
 */
namespace FenraTo.QueryDataProxy {
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        
        public event System.EventHandler<GetRolesDetailsCompletedEventArgs> GetRolesDetailsCompleted;
        
        /// <summary>
        /// Each event has its own typed args class, so a handler receives only that call's result
        /// type.
        /// </summary>
        public event System.EventHandler<getProbableBreakCompletedEventArgs> getProbableBreakCompleted;
        
        public event System.EventHandler<getExchProbableBreakCompletedEventArgs> getExchProbableBreakCompleted;
    }
}
