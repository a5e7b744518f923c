/*
 * Two extra asynchronous entry points on the data service client that pass their arguments,
 * unchanged and in order, to other asynchronous methods of this client, so results arrive through
 * the completion event of the method they forward to.
 */
namespace FenraTo.QueryDataProxy {
    using Model;
    
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        
        public void getPledgeDetailsDosFileAsync(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcFileName, int tnCopies, string p_OutputType, object userState = null) {
            GetPledgeDetailsDosFileAsync(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcFileName, tnCopies, p_OutputType, userState);
        }
        
        /// <summary>
        /// Adapts a single PoolDetailsparam argument to getPoolDetailsDosfileAsync, keeping the
        /// caller's userState.
        /// </summary>
        public void DOSPoolDetailsAsync(PoolDetailsparam param, object userState = null) {
            getPoolDetailsDosfileAsync(param, userState);
        }
    }
}
