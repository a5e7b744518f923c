/*
 * Declares public events on the partial WCF client proxy, which derives from ClientBase for the
 * QuanevoDataService contract and implements that contract. Each event carries its own typed
 * argument object, one per service operation. Nothing here raises them, so callers subscribe and
 * other members of the class decide when each fires.
 */
namespace FenraTo.QueryDataProxy
{
    using System.CodeDom.Compiler;
    using System.ServiceModel;


    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<FenraTo.QueryDataProxy.QuanevoDataService>, FenraTo.QueryDataProxy.QuanevoDataService
    {
        /// <summary>
        /// Each event is field-like, so its delegate stays null until a handler is attached, and
        /// any code raising it must check for null first. Attaching and detaching handlers are
        /// atomic operations, so they may be done from any thread.
        /// </summary>
        public event System.EventHandler<getLastTradeDateCompletedEventArgs> getLastTradeDateCompleted;

        public event System.EventHandler<getDosArbitrageSmryCompletedEventArgs> getDosArbitrageSmryCompleted;

        public event System.EventHandler<getDetailsForExciseCompletedEventArgs> getDetailsForExciseCompleted;

        public event System.EventHandler<getClientTurnplusbrokCompletedEventArgs> getClientTurnplusbrokCompleted;

        public event System.EventHandler<getTurnovrClientCompletedEventArgs> getTurnovrClientCompleted;

        public event System.EventHandler<getDosClientTurnplusbrokCompletedEventArgs> getDosClientTurnplusbrokCompleted;

        public event System.EventHandler<getActualsettlementofclfundCompletedEventArgs> getActualsettlementofclfundCompleted;

        public event System.EventHandler<SaveUpdateActualsettlementofclFundCompletedEventArgs> SaveUpdateActualsettlementofclFundCompleted;

        public event System.EventHandler<getDateforFundAndSecurityCompletedEventArgs> getDateforFundAndSecurityCompleted;

        public event System.EventHandler<getActualprofitlossCompletedEventArgs> getActualprofitlossCompleted;

        /// <summary>
        /// Every event uses its own EventArgs type, so a handler written for one operation's result
        /// cannot be attached to another's without a matching signature.
        /// </summary>
        public event System.EventHandler<getDosActualprofitlossCompletedEventArgs> getDosActualprofitlossCompleted;

        public event System.EventHandler<getStockAgeingCompletedEventArgs> getStockAgeingCompleted;

        public event System.EventHandler<getStockAgeingDosfileCompletedEventArgs> getStockAgeingDosfileCompleted;

        public event System.EventHandler<getPledgeDetailsDosFileCompletedEventArgs> getPledgeDetailsDosFileCompleted;

        public event System.EventHandler<getStockValuationCompletedEventArgs> getStockValuationCompleted;

        public event System.EventHandler<getDosStockValuationCompletedEventArgs> getDosStockValuationCompleted;

        public event System.EventHandler<getBillSummaryDosReportCompletedEventArgs> getBillSummaryDosReportCompleted;

        public event System.EventHandler<getBillsummaryInformationCompletedEventArgs> getBillsummaryInformationCompleted;

        public event System.EventHandler<getDematClientLstCompletedEventArgs> getDematClientLstCompleted;

        public event System.EventHandler<getCompanyListCompletedEventArgs> getCompanyListCompleted;

        public event System.EventHandler<getScripMasterCompletedEventArgs> getScripMasterCompleted;

        public event System.EventHandler<getDematpluspledgeholdingCompletedEventArgs> getDematpluspledgeholdingCompleted;

        /// <summary>
        /// The client keeps a reference to each attached handler, and so to its subscriber, for as
        /// long as the client lives. A subscriber should detach with -= when it no longer needs the
        /// result.
        /// </summary>
        public event System.EventHandler<getShareIODematDosFileCompletedEventArgs> getShareIODematDosFileCompleted;
    }
}
