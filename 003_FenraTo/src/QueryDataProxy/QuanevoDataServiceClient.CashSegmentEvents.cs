/*
 * Declares the completion events on the Quanevo data service client, each typed by its own
 * CompletedEventArgs class, so subscribers get a typed arguments object for each result. The class
 * is partial, so these members merge with the rest of the class's declarations in the same
 * assembly. The only state declared here is each event's list of handlers.
 */
namespace FenraTo.QueryDataProxy {
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<FenraTo.QueryDataProxy.QuanevoDataService>, FenraTo.QueryDataProxy.QuanevoDataService {
        /// <summary>
        /// The event's delegate stays null until a handler is added with +=, so whatever raises it
        /// must check for null. Multiple handlers run in the order they were subscribed.
        /// </summary>
        public event System.EventHandler<FenraTo.QueryDataProxy.getCashPlustTransactionCompletedEventArgs> getCashPlustTransactionCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getCashSegClientListCompletedEventArgs> getCashSegClientListCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getCashSegmentClientPDFListCompletedEventArgs> getCashSegmentClientPDFListCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getCompanylisttableCompletedEventArgs> getCompanylisttableCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getGlobalNetPostionDosReportCompletedEventArgs> getGlobalNetPostionDosReportCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getCashSegmentDosReportCompletedEventArgs> getCashSegmentDosReportCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getCashSegCostBasisDosReportCompletedEventArgs> getCashSegCostBasisDosReportCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getCashSegmentCostBasisDetailsCompletedEventArgs> getCashSegmentCostBasisDetailsCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getJobbingDeliveryCompletedEventArgs> getJobbingDeliveryCompleted;

        /// <summary>
        /// Each arguments type is named after its event plus EventArgs, so a handler here has the
        /// signature (object sender, derpossummaryCompletedEventArgs e).
        /// </summary>
        public event System.EventHandler<FenraTo.QueryDataProxy.derpossummaryCompletedEventArgs> derpossummaryCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.OmnenowRisklimitfileCompletedEventArgs> OmnenowRisklimitfileCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.DosFONOPLFileCreationCompletedEventArgs> DosFONOPLFileCreationCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.BillSummaryCompletedEventArgs> BillSummaryCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.DosBillSumFileCreationCompletedEventArgs> DosBillSumFileCreationCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getPortfoliopositionCompletedEventArgs> getPortfoliopositionCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getPortfolioDosFileCompletedEventArgs> getPortfolioDosFileCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getExchProductDetailsCompletedEventArgs> getExchProductDetailsCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getIntialMarginGridCompletedEventArgs> getIntialMarginGridCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getIntialMarginClientlistCompletedEventArgs> getIntialMarginClientlistCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getDosInitialmarginCompletedEventArgs> getDosInitialmarginCompleted;

        public event System.EventHandler<FenraTo.QueryDataProxy.getStockLimitVioDosFileCompletedEventArgs> getStockLimitVioDosFileCompleted;

        /// <summary>
        /// Each event keeps its own separate list of handlers. A handler attached here does not run
        /// when getStockLimitVioDosFileCompleted fires, and the reverse is also true.
        /// </summary>
        public event System.EventHandler<FenraTo.QueryDataProxy.getStockLimitViolationCompletedEventArgs> getStockLimitViolationCompleted;
    }
    
}
