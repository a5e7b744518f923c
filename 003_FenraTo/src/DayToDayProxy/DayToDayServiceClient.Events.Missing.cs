// Events the client raises that no piece declared (the client pieces raise them by name and the screens
// subscribe to them); declared as the generated client declares its other events.
namespace FenraTo.DayToDayProxy {
    public partial class DayToDayServiceClient {
        /// <summary>
        /// Inside this class the event name reads as its delegate field, so raising code can invoke
        /// it directly. That field stays null until a handler is added with +=, so raising code
        /// must check for null first. Outside the class only += and -= compile.
        /// </summary>
        public event System.EventHandler<getClientAngleCompletedEventArgs> getClientAngleCompleted;
        
        public event System.EventHandler<getClientListCompletedEventArgs> getClientListCompleted;
        
        public event System.EventHandler<getSEBQtrlySummaryCompletedEventArgs> getSEBQtrlySummaryCompleted;
        
        public event System.EventHandler<getTurnoverChargesDetailsCompletedEventArgs> getTurnoverChargesDetailsCompleted;
        
        public event System.EventHandler<getProductFOBrokerageCompletedEventArgs> getProductFOBrokerageCompleted;
        
        /// <summary>
        /// Adding the same handler twice puts it in the invocation list twice, so it runs twice on
        /// each raise; one -= removes only one copy.
        /// </summary>
        public event System.EventHandler<getBranchListCompletedEventArgs> getBranchListCompleted;
        
        public event System.EventHandler<ExProcTurnbrokrestoremktprocCompletedEventArgs> ExProcTurnbrokrestoremktprocCompleted;
        
        public event System.EventHandler<NonEligibleScripsCompletedEventArgs> NonEligibleScripsCompleted;
        
        /// <summary>
        /// The event name starts with lowercase "get" while its args type starts with "Get", so
        /// raising and subscribing code must use the event name exactly as written here.
        /// </summary>
        public event System.EventHandler<GetAutoDematTransModificationCompletedEventArgs> getAutoDematTransModificationCompleted;
        
        public event System.EventHandler<getClientCompletedEventArgs> getClientCompleted;
        
        public event System.EventHandler<getCompanyListCompletedEventArgs> getCompanyListCompleted;
        
        public event System.EventHandler<getCustodialTradesNonPOARequestCompletedEventArgs> getCustodialTradesNonPOARequestCompleted;
        
        public event System.EventHandler<getCustodialTradesPOARequestCompletedEventArgs> getCustodialTradesPOARequestCompleted;
        
        public event System.EventHandler<getInterMktShortCompletedEventArgs> getInterMktShortCompleted;
        
        public event System.EventHandler<getSebiMtfSqrOffCompletedEventArgs> getSebiMtfSqrOffCompleted;
        
        public event System.EventHandler<getTurnoChargesRefundDetailsCompletedEventArgs> getTurnoChargesRefundDetailsCompleted;
        
        /// <summary>
        /// Here too the event name and its args type differ in case ("clientdefaulter" against
        /// "Clientdefaulter"), and C# names are case-sensitive.
        /// </summary>
        public event System.EventHandler<getClientdefaulterCompletedEventArgs> getclientdefaulterCompleted;
        
        public event System.EventHandler<getipoallocationCompletedEventArgs> getipoallocationCompleted;
        
        public event System.EventHandler<mtfstockmovementCompletedEventArgs> mtfstockmovementCompleted;
        
        /// <summary>
        /// Handlers run in the order they were added, on the thread that raises the event, and one
        /// that throws stops the handlers after it.
        /// </summary>
        public event System.EventHandler<saveipoallocCompletedEventArgs> saveipoallocCompleted;
        
        public event System.EventHandler<setCustodialTradesPOARequestCompletedEventArgs> setCustodialTradesPOARequestCompleted;
        
        public event System.EventHandler<getDPCodesCompletedEventArgs> getDPCodesCompleted;
        
        public event System.EventHandler<getDeliveryRequestCompletedEventArgs> getDeliveryRequestCompleted;
        
        public event System.EventHandler<InsertUpdateDeliveryRequestCompletedEventArgs> InsertUpdateDeliveryRequestCompleted;
        
        public event System.EventHandler<getSecuritytoNBFCCompletedEventArgs> getSecuritytoNBFCCompleted;
        
        /// <summary>
        /// Each event belongs to its client instance, so a screen receives completions only from
        /// the client object it subscribed on.
        /// </summary>
        public event System.EventHandler<ExportIntMktShortCompletedEventArgs> ExportIntMktShortCompleted;
    }
}
