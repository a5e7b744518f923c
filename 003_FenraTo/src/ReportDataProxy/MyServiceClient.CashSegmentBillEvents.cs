namespace FenraTo.ReportDataProxy {
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// Completion event for the liquidation layout call. Like every event below, it keeps its
        /// handlers in one backing delegate field and changes that field only through a lock-free
        /// compare-and-swap loop, so subscribing and unsubscribing from several threads at once
        /// never loses a handler.
        /// </summary>
        public event System.EventHandler<GetLiqLayoutDetail_WPFCompletedEventArgs> GetLiqLayoutDetail_WPFCompleted;
        
        /// <summary>
        /// Completion event for sending liquidation letter mail. Its handlers are kept in SendLiquidationLetterMailCompleted with
        /// the same compare-and-swap pattern as above.
        /// </summary>
        public event System.EventHandler<SendLiquidationLetterMailCompletedEventArgs> SendLiquidationLetterMailCompleted;
        
        /// <summary>
        /// Completion event for the contract print call, backed by GetExContractprintCompleted. The field and the delegate
        /// type have to match in every line of both accessors, or handlers end up in the wrong list
        /// or the cast fails.
        /// </summary>
        public event System.EventHandler<GetExContractprintCompletedEventArgs> GetExContractprintCompleted;
        
        /// <summary>
        /// Completion event for the cash equivalents call, backed by GetCashEquivalentsCompleted.
        /// </summary>
        public event System.EventHandler<GetCashEquivalentsCompletedEventArgs> GetCashEquivalentsCompleted;
        
        /// <summary>
        /// Completion event for the collateral register print call, backed by adpo. The lowercase
        /// name is the public event name, so subscribers must use that exact spelling.
        /// </summary>
        public event System.EventHandler<getCollateralRegisterPrintCompletedEventArgs> getCollateralRegisterPrintCompleted;
        
        /// <summary>
        /// Completion event for the opening balance master call, backed by adpp.
        /// </summary>
        public event System.EventHandler<GetDosOpbalMasterCompletedEventArgs> GetDosOpbalMasterCompleted;
        
        /// <summary>
        /// Completion event for the cash and bank details call, backed by adpq.
        /// </summary>
        public event System.EventHandler<getcashbankdetailsCompletedEventArgs> getcashbankdetailsCompleted;
        
        /// <summary>
        /// Completion event for the narration master call, backed by adpr.
        /// </summary>
        public event System.EventHandler<getDosNarrMastCompletedEventArgs> getDosNarrMastCompleted;
        
        /// <summary>
        /// Completion event for the brokerage call, backed by adps.
        /// </summary>
        public event System.EventHandler<getBrokerageCompletedEventArgs> getBrokerageCompleted;
        
        /// <summary>
        /// Completion event for the exposure figures call, backed by adpt.
        /// </summary>
        public event System.EventHandler<getNbfcExpoCompletedEventArgs> getNbfcExpoCompleted;
        
        /// <summary>
        /// Completion event for the cash-segment report, backed by adpu. It is separate from the
        /// cash-segment details event below, so a handler on one never fires for the other.
        /// </summary>
        public event System.EventHandler<GetCashSegmentReportCompletedEventArgs> GetCashSegmentReportCompleted;
        
        /// <summary>
        /// Completion event for the cash-segment details call, backed by adpv.
        /// </summary>
        public event System.EventHandler<getCashSegmentDetailsCompletedEventArgs> getCashSegmentDetailsCompleted;
        
        /// <summary>
        /// Completion event for the net position export, backed by adpw.
        /// </summary>
        public event System.EventHandler<ExportNetPositionRptCompletedEventArgs> ExportNetPositionRptCompleted;
        
        /// <summary>
        /// Completion event for the cost-base PDF call, backed by adpx.
        /// </summary>
        public event System.EventHandler<CostBaseEtrPdfCompletedEventArgs> CostBaseEtrPdfCompleted;
        
        /// <summary>
        /// Completion event for the cash-segment cost-basis report, backed by adpy.
        /// </summary>
        public event System.EventHandler<getCashSegmentCostBasisRptCompletedEventArgs> getCashSegmentCostBasisRptCompleted;
        
        /// <summary>
        /// Completion event for the client bill report, backed by adpz. The client bill events that
        /// follow each have their own field, so a screen has to subscribe to each call it starts.
        /// </summary>
        public event System.EventHandler<getClientBillRptCompletedEventArgs> getClientBillRptCompleted;
        public event System.EventHandler<ExportClientBillRptCompletedEventArgs> ExportClientBillRptCompleted;

        public event System.EventHandler<GetClientBillDatFilesCompletedEventArgs> GetClientBillDatFilesCompleted;

        public event System.EventHandler<GetClientBillDatDownloadCompletedEventArgs> GetClientBillDatDownloadCompleted;

        public event System.EventHandler<getClientBillExportListCompletedEventArgs> getClientBillExportListCompleted;

        public event System.EventHandler<GetClientBillEntireBillRptCompletedEventArgs> GetClientBillEntireBillRptCompleted;

        public event System.EventHandler<GetClientBillDosReportCompletedEventArgs> GetClientBillDosReportCompleted;
    }
}
