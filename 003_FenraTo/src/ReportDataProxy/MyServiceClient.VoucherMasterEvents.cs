/*
 * Declares the completion events of a WCF client built on ClientBase<MyService>, one per query,
 * each typed with its own EventArgs class named after the event plus "EventArgs". Callers attach a
 * handler to the event that matches the query they start and read the result from the arguments
 * that handler receives. Nothing here raises the events, and each event keeps its own delegate, so
 * handlers on one never see another's results.
 */
namespace FenraTo.ReportDataProxy
{
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService
    {
        /// <summary>
        /// As a field-like event, its backing delegate stays null until a handler is attached, so
        /// any code raising it must check for null first; handlers added with += run in the order
        /// they were added.
        /// </summary>
        public event System.EventHandler<getCourierRegisterCompletedEventArgs> getCourierRegisterCompleted;
        
        public event System.EventHandler<getDosCourierRegisterCompletedEventArgs> getDosCourierRegisterCompleted;
        
        public event System.EventHandler<getDosUpFrontMarginCompletedEventArgs> getDosUpFrontMarginCompleted;
        
        public event System.EventHandler<getVoucherdetailsCompletedEventArgs> getVoucherdetailsCompleted;
        
        public event System.EventHandler<getHighLowChequeDtlsCompletedEventArgs> getHighLowChequeDtlsCompleted;
        
        public event System.EventHandler<getDosJournalVoucherDetailsCompletedEventArgs> getDosJournalVoucherDetailsCompleted;
        
        public event System.EventHandler<getJournalVoucherCompletedEventArgs> getJournalVoucherCompleted;
        
        public event System.EventHandler<getDosJournalVoucherCompletedEventArgs> getDosJournalVoucherCompleted;
        
        public event System.EventHandler<getForm10dbDatFilesCompletedEventArgs> getForm10dbDatFilesCompleted;
        
        public event System.EventHandler<getSTTClientListCompletedEventArgs> getSTTClientListCompleted;
        
        public event System.EventHandler<getSttcalculationCompletedEventArgs> getSttcalculationCompleted;
        
        /// <summary>
        /// Names from here on start with an upper-case letter while earlier ones do not, and C#
        /// names are case-sensitive, so subscribers must match each spelling exactly.
        /// </summary>
        public event System.EventHandler<GetDosSTTAnnexurePrintOutCompletedEventArgs> GetDosSTTAnnexurePrintOutCompleted;
        
        public event System.EventHandler<GetFinanceDematReportCompletedEventArgs> GetFinanceDematReportCompleted;
        
        public event System.EventHandler<GetDosExchangeObligationCompletedEventArgs> GetDosExchangeObligationCompleted;
        
        public event System.EventHandler<GetDosNormalBrokerageCompletedEventArgs> GetDosNormalBrokerageCompleted;
        
        public event System.EventHandler<GetMarginDosDeclarationCompletedEventArgs> GetMarginDosDeclarationCompleted;
        
        public event System.EventHandler<GetDosFamilyMasterCompletedEventArgs> GetDosFamilyMasterCompleted;
        
        public event System.EventHandler<GetDosSubFamilyMasterCompletedEventArgs> GetDosSubFamilyMasterCompleted;
        
        public event System.EventHandler<GetDosSetupAccountsMasterCompletedEventArgs> GetDosSetupAccountsMasterCompleted;
        
        public event System.EventHandler<GetDosDeliveryBrokerageCompletedEventArgs> GetDosDeliveryBrokerageCompleted;
        
        public event System.EventHandler<GetDosBrokerageSharingCompletedEventArgs> GetDosBrokerageSharingCompleted;
        
        /// <summary>
        /// As with every event above, removing with -= a handler that was never added leaves the
        /// list unchanged rather than throwing.
        /// </summary>
        public event System.EventHandler<GetDosDealerMasterCompletedEventArgs> GetDosDealerMasterCompleted;
    }
}
