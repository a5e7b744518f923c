/*
 * Declares completion events for the master-data service client, one per service operation, each
 * typed with its own event-argument class so subscribers receive that operation's outcome through
 * the standard EventHandler signature.
 */
namespace FenraTo.MasterProxy
{
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService
    {
        /// <summary>
        /// Field-like events stay null until a handler is added, so code raising them must check
        /// for null first; handlers take (object sender, getBranchGrpMasterCompletedEventArgs e).
        /// </summary>
        public event System.EventHandler<getBranchGrpMasterCompletedEventArgs> getBranchGrpMasterCompleted;
        
        public event System.EventHandler<InsertBrGroupCompletedEventArgs> InsertBrGroupCompleted;
        
        public event System.EventHandler<DelBranchGrpCompletedEventArgs> DelBranchGrpCompleted;
        
        public event System.EventHandler<getCTCLIPMasterCompletedEventArgs> getCTCLIPMasterCompleted;
        
        public event System.EventHandler<SaveCTCLIPMastCompletedEventArgs> SaveCTCLIPMastCompleted;
        
        public event System.EventHandler<InsertUpdateAppPersonCompletedEventArgs> InsertUpdateAppPersonCompleted;
        
        public event System.EventHandler<InsertUpdateChqRetMasterCompletedEventArgs> InsertUpdateChqRetMasterCompleted;
        
        public event System.EventHandler<getChequeBounceBoxMasterCompletedEventArgs> getChequeBounceBoxMasterCompleted;
        
        public event System.EventHandler<InsertUpdateChqBoxCompletedEventArgs> InsertUpdateChqBoxCompleted;
        
        public event System.EventHandler<getSubProductMasterCompletedEventArgs> getSubProductMasterCompleted;
        
        public event System.EventHandler<GetSubProductDetailsCompletedEventArgs> GetSubProductDetailsCompleted;
        
        /// <summary>
        /// Each event argument type is distinct, so a handler written for one operation cannot be
        /// attached to another's event.
        /// </summary>
        public event System.EventHandler<getCouriermasterdaytodayCompletedEventArgs> getCouriermasterdaytodayCompleted;
        
        public event System.EventHandler<getCourierGridDetailsCompletedEventArgs> getCourierGridDetailsCompleted;
        
        public event System.EventHandler<InsertUpCorierDispatchCompletedEventArgs> InsertUpCorierDispatchCompleted;
        
        public event System.EventHandler<getSpanPickUpDetailsCompletedEventArgs> getSpanPickUpDetailsCompleted;
        
        public event System.EventHandler<ChargeCodeSearchCompletedEventArgs> ChargeCodeSearchCompleted;
        
        public event System.EventHandler<SpanPickupExcelScCompletedEventArgs> SpanPickupExcelScCompleted;
        
        public event System.EventHandler<ModifySpanDataCompletedEventArgs> ModifySpanDataCompleted;
        
        public event System.EventHandler<SpanPickupCompletedEventArgs> SpanPickupCompleted;
        
        public event System.EventHandler<getSExchangeDetailsCompletedEventArgs> getSExchangeDetailsCompleted;
        
        public event System.EventHandler<GetBrokerMasterCompletedEventArgs> GetBrokerMasterCompleted;
        
        /// <summary>
        /// Adding an operation here means declaring a matching event with its own EventArgs type,
        /// following the same pattern.
        /// </summary>
        public event System.EventHandler<getBrokerAccCriteriaCompletedEventArgs> getBrokerAccCriteriaCompleted;
    }
}
