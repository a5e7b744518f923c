/*
 * Declares completion events for a WCF client proxy that derives from ClientBase and implements
 * the SystemSupportService contract, one field-like event per operation, each with its own typed
 * argument class. A field-like event stays null until a handler is added, so any code raising one
 * must check for null first, and a handler attached after the event fires is not called for that
 * completion.
 */
namespace FenraTo.SystemSupportProxy {
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<FenraTo.SystemSupportProxy.SystemSupportService>, FenraTo.SystemSupportProxy.SystemSupportService {
        
        /// <summary>
        /// Each event is a separate multicast delegate: adding the same handler twice makes it run
        /// twice per raise, and one removal leaves one copy attached.
        /// </summary>
        public event System.EventHandler<getDalvezoMenuCompletedEventArgs> getDalvezoMenuCompleted;
        
        public event System.EventHandler<UpdateDalvezoMenuSecurityCompletedEventArgs> UpdateDalvezoMenuSecurityCompleted;
        
        public event System.EventHandler<getSettleMastImportCompletedEventArgs> getSettleMastImportCompleted;
        
        public event System.EventHandler<ExProcDeleteOpeningDetCompletedEventArgs> ExProcDeleteOpeningDetCompleted;
        
        public event System.EventHandler<TerminalUpdateCompletedEventArgs> TerminalUpdateCompleted;
        
        public event System.EventHandler<getBranchCodeCompletedEventArgs> getBranchCodeCompleted;
        
        public event System.EventHandler<getDirectPayoutddetailsCompletedEventArgs> getDirectPayoutddetailsCompleted;
        
        public event System.EventHandler<getAutobenformulaCompletedEventArgs> getAutobenformulaCompleted;
        
        /// <summary>
        /// The save and export payout events are independent, so a handler on one is not told when
        /// the other completes.
        /// </summary>
        public event System.EventHandler<SaveDirectpayoutCompletedEventArgs> SaveDirectpayoutCompleted;

        public event System.EventHandler<ExportDirectpayoutCompletedEventArgs> ExportDirectpayoutCompleted;

        public event System.EventHandler<getreportdetailsCompletedEventArgs> getreportdetailsCompleted;
        
        public event System.EventHandler<getReportwiseBodyCompletedEventArgs> getReportwiseBodyCompleted;
        
        public event System.EventHandler<SaveMailBodyCompletedEventArgs> SaveMailBodyCompleted;

        public event System.EventHandler<getClientdetailsCompletedEventArgs> getClientdetailsCompleted;

        public event System.EventHandler<getClientFiltereddetailsCompletedEventArgs> getClientFiltereddetailsCompleted;

        public event System.EventHandler<ServerfileuploadCompletedEventArgs> ServerfileuploadCompleted;

        public event System.EventHandler<getInternetTradingvolumeCompletedEventArgs> getInternetTradingvolumeCompleted;

        public event System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> getDosInternetTradingvolumeCompleted;

        public event System.EventHandler<CALTATRAContractSCCompletedEventArgs> CALTATRAContractSCCompleted;

        public event System.EventHandler<ExportNotionalDematCompletedEventArgs> ExportNotionalDematCompleted;

        public event System.EventHandler<CtclExportCompletedEventArgs> CtclExportCompleted;

        public event System.EventHandler<GetCreateNewFinancialYearCompletedEventArgs> GetCreateNewFinancialYearCompleted;

        /// <summary>
        /// Remove handlers with -= when their owner is done, since the client holds a reference to
        /// each handler's target and keeps that object alive for as long as the client lives.
        /// </summary>
        public event System.EventHandler<GetTestConnectionCompletedEventArgs> GetTestConnectionCompleted;
    }
}
