namespace FenraTo.ReportDataProxy {
    using System;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// Lock-free subscription to the completion notice. Add and remove never take a lock. Each
        /// one rebuilds the invocation list as a new delegate and installs it with a single atomic
        /// swap, so subscribe and unsubscribe calls from screens on different threads cannot
        /// corrupt the list. All of the events below follow exactly the same pattern, each over its
        /// own backing field. A change to one accessor pair should be made to every pair in the
        /// same way.
        /// </summary>
        public event System.EventHandler<DosNbfcctrlCompletedEventArgs> DosNbfcctrlCompleted;
        
        /// <summary>
        /// Same lock-free add and remove pattern, over the field adtt. It notifies when a
        /// stocks-to-unpledge request finishes.
        /// </summary>
        public event System.EventHandler<StockstoUnpledgeCompletedEventArgs> StockstoUnpledgeCompleted;
        
        /// <summary>
        /// Same pattern over adtu, for the securities firm request.
        /// </summary>
        public event System.EventHandler<SecuritiesFirmDosCompletedEventArgs> SecuritiesFirmDosCompleted;
        
        /// <summary>
        /// Same pattern over adtv, for the actual profit and loss request.
        /// </summary>
        public event System.EventHandler<getWinActualprofitlossCompletedEventArgs> getWinActualprofitlossCompleted;
        
        /// <summary>
        /// Same pattern over adtw, for the delivery position report.
        /// </summary>
        public event System.EventHandler<DeliveryPositionCompletedEventArgs> DeliveryPositionCompleted;
        
        /// <summary>
        /// Same pattern over adtx, for the delivery position file request. It is kept separate from
        /// DeliveryPositionCompleted, so a screen must subscribe to the one matching the call it
        /// made.
        /// </summary>
        public event System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs> getDeliveryPositionDosFileCompleted;
        
        /// <summary>
        /// Same pattern over adty, for the delivery position export.
        /// </summary>
        public event System.EventHandler<ExportDeliveryPositionCompletedEventArgs> ExportDeliveryPositionCompleted;
        
        /// <summary>
        /// Same pattern over adtz, for the stock ageing report.
        /// </summary>
        public event System.EventHandler<getStockAgeingCompletedEventArgs> getStockAgeingCompleted;
        
        /// <summary>
        /// Same pattern over adua, for the pledge instruction request.
        /// </summary>
        public event System.EventHandler<PledgeInstructionCompletedEventArgs> PledgeInstructionCompleted;
        
        /// <summary>
        /// Same pattern over adub, for the pledgee instruction file request.
        /// </summary>
        public event System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs> getPledgeeInstructionDosFileCompleted;
        
        /// <summary>
        /// Same pattern over UnPledgeInstructionCompleted, for the unpledge instruction request.
        /// </summary>
        public event System.EventHandler<UnPledgeInstructionCompletedEventArgs> UnPledgeInstructionCompleted;
        
        /// <summary>
        /// Same pattern over getUnPledgeeInstructionDosFileCompleted, for the unpledgee instruction file request.
        /// </summary>
        public event System.EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs> getUnPledgeeInstructionDosFileCompleted;
        
        /// <summary>
        /// Same pattern over getPoolDetailsRptCompleted, for the pool details report.
        /// </summary>
        public event System.EventHandler<getPoolDetailsRptCompletedEventArgs> getPoolDetailsRptCompleted;
        
        /// <summary>
        /// Same pattern over getDormantDosFileCompleted, for the dormant file request.
        /// </summary>
        public event System.EventHandler<getDormantDosFileCompletedEventArgs> getDormantDosFileCompleted;
        
        /// <summary>
        /// Same pattern over getDormantaccountdetailsCompleted, for the dormant account details request.
        /// </summary>
        public event System.EventHandler<getDormantaccountdetailsCompletedEventArgs> getDormantaccountdetailsCompleted;
        
        /// <summary>
        /// Same pattern over getBillsummaryInformationCompleted, for the bill summary information request.
        /// </summary>
        public event System.EventHandler<getBillsummaryInformationCompletedEventArgs> getBillsummaryInformationCompleted;
        
        /// <summary>
        /// Same pattern over getBillsummaryInformationMailCompleted, for the bill summary mail request. It is separate from
        /// getBillsummaryInformationCompleted, so subscribers to one are not told when the other
        /// finishes.
        /// </summary>
        public event System.EventHandler<getBillsummaryInformationMailCompletedEventArgs> getBillsummaryInformationMailCompleted;
        
        /// <summary>
        /// Same pattern over GetShareIOReportNameCompleted, for the share IO report name request.
        /// </summary>
        public event System.EventHandler<GetShareIOReportNameCompletedEventArgs> GetShareIOReportNameCompleted;
        
        /// <summary>
        /// Same pattern over ExportShareIOReportNameCompleted, for the share IO report export.
        /// </summary>
        public event System.EventHandler<ExportShareIOReportNameCompletedEventArgs> ExportShareIOReportNameCompleted;
        
        /// <summary>
        /// Same pattern over getRptStockValuationCompleted, for the stock valuation report.
        /// </summary>
        public event System.EventHandler<getRptStockValuationCompletedEventArgs> getRptStockValuationCompleted;
        
        /// <summary>
        /// Same pattern over DosBusinessVolumeCompleted, for the business volume request.
        /// </summary>
        public event System.EventHandler<DosBusinessVolumeCompletedEventArgs> DosBusinessVolumeCompleted;
        
        /// <summary>
        /// Same pattern over getDosInitialmarginCompleted, for the initial margin request.
        /// </summary>
        public event System.EventHandler<getDosInitialmarginCompletedEventArgs> getDosInitialmarginCompleted;
    }
}
