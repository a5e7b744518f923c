#pragma warning disable 1591

namespace FenraTo.DayToDayProxy {
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        /// <summary>
        /// A handler sees only completions raised after it was added, so subscribe before starting
        /// the matching call.
        /// </summary>
        public event System.EventHandler<getSharesDematDetailsCompletedEventArgs> getSharesDematDetailsCompleted;
        public event System.EventHandler<InsertScripDataCompletedEventArgs> InsertScripDataCompleted;
        public event System.EventHandler<CheckRoleCompletedEventArgs> CheckRoleCompleted;
        public event System.EventHandler<CheckSettlementCompletedEventArgs> CheckSettlementCompleted;
        public event System.EventHandler<CheckRoleOpeningBooksCompletedEventArgs> CheckRoleOpeningBooksCompleted;
        public event System.EventHandler<getOpeningStockdetailsCompletedEventArgs> getOpeningStockdetailsCompleted;
        public event System.EventHandler<savePortfolioCompletedEventArgs> savePortfolioCompleted;
        public event System.EventHandler<SearchCashCompanyMasterCompletedEventArgs> SearchCashCompanyMasterCompleted;
        /// <summary>
        /// Read and save operations come in pairs, so a screen usually subscribes to both the get
        /// and the save event of the same area.
        /// </summary>
        public event System.EventHandler<getInternalCloseOutDetailsCompletedEventArgs> getInternalCloseOutDetailsCompleted;
        public event System.EventHandler<SaveinternalCloseOutCompletedEventArgs> SaveinternalCloseOutCompleted;
        public event System.EventHandler<getNBFCtoPOAdetailsCompletedEventArgs> getNBFCtoPOAdetailsCompleted;
        public event System.EventHandler<SaveNBFCtoPOACompletedEventArgs> SaveNBFCtoPOACompleted;
        public event System.EventHandler<getBuyInBookTypeCompletedEventArgs> getBuyInBookTypeCompleted;
        public event System.EventHandler<SaveBuyinReversalCompletedEventArgs> SaveBuyinReversalCompleted;
        public event System.EventHandler<getBentoBendetailsCompletedEventArgs> getBentoBendetailsCompleted;
        public event System.EventHandler<SaveBentoBenCompletedEventArgs> SaveBentoBenCompleted;
        public event System.EventHandler<getCustodialMarkupdetailsCompletedEventArgs> getCustodialMarkupdetailsCompleted;
        public event System.EventHandler<SaveCustodialMarkCompletedEventArgs> SaveCustodialMarkCompleted;
        /// <summary>
        /// The maker-checker data is read through this event and written through
        /// InsertMakerCheckerCompleted, so the names of a pair do not always share a stem.
        /// </summary>
        public event System.EventHandler<getJVCheckerMakerDataCompletedEventArgs> getJVCheckerMakerDataCompleted;
        public event System.EventHandler<InsertMakerCheckerCompletedEventArgs> InsertMakerCheckerCompleted;
        public event System.EventHandler<getpledgeSummaryDetailsCompletedEventArgs> getpledgeSummaryDetailsCompleted;
        /// <summary>
        /// Save events are separate from their get events, so a save handler must not expect the
        /// read's data in its arguments.
        /// </summary>
        public event System.EventHandler<SavepledgeSummaryDetailsCompletedEventArgs> SavepledgeSummaryDetailsCompleted;
    }
}

#pragma warning restore 1591
