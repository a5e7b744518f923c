/*
 * Declares a service client, derived from System.ServiceModel.ClientBase over the
 * MISReportsService contract, that holds one completion event for each operation. Each event
 * carries its own typed event arguments. These are field-like events, so each one is null until a
 * handler is attached, and code that raises one must check for null first.
 */
namespace FenraTo.MISReportProxy {
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        /// <summary>
        /// Handlers attached with += run in the order they were attached. Each stays attached until
        /// it is removed with -=, so a long-lived subscriber also receives later completions.
        /// </summary>
        public event System.EventHandler<GetLayoutStreamGridCompletedEventArgs> GetLayoutStreamGridCompleted;
        
        public event System.EventHandler<SaveLayoutGridCompletedEventArgs> SaveLayoutGridCompleted;
        
        public event System.EventHandler<DeleteLayoutGridCompletedEventArgs> DeleteLayoutGridCompleted;
        
        public event System.EventHandler<CTCLTerminalBrokCompletedEventArgs> CTCLTerminalBrokCompleted;
        
        public event System.EventHandler<getCTCLMasterDetailsCompletedEventArgs> getCTCLMasterDetailsCompleted;
        
        public event System.EventHandler<FamilycrossmonthCompletedEventArgs> FamilycrossmonthCompleted;
        
        public event System.EventHandler<DalvezoInterfaceCompletedEventArgs> DalvezoInterfaceCompleted;
        
        /// <summary>
        /// The export variant has its own event, separate from DalvezoInterfaceCompleted, so a
        /// handler on one is not called when the other completes.
        /// </summary>
        public event System.EventHandler<ExportDalvezoInterfaceCompletedEventArgs> ExportDalvezoInterfaceCompleted;
        
        public event System.EventHandler<getDataCategoryCompletedEventArgs> getDataCategoryCompleted;
        
        public event System.EventHandler<DownloadZipCompletedEventArgs> DownloadZipCompleted;
        
        public event System.EventHandler<FambreakupbrokmthCompletedEventArgs> FambreakupbrokmthCompleted;
        
        public event System.EventHandler<IntrobrokmthCompletedEventArgs> IntrobrokmthCompleted;
        
        public event System.EventHandler<IntrobrokcompmthCompletedEventArgs> IntrobrokcompmthCompleted;
        
        public event System.EventHandler<IntrocrossmonthCompletedEventArgs> IntrocrossmonthCompleted;
        
        public event System.EventHandler<IntrobreakupbrokmthCompletedEventArgs> IntrobreakupbrokmthCompleted;
        
        public event System.EventHandler<getValtetoSchedulerCompletedEventArgs> getValtetoSchedulerCompleted;
        
        public event System.EventHandler<OutSourceStaticCompletedEventArgs> OutSourceStaticCompleted;
        
        public event System.EventHandler<GetFirmListCompletedEventArgs> GetFirmListCompleted;
        
        public event System.EventHandler<GetTransactionlessdateCompletedEventArgs> GetTransactionlessdateCompleted;
        
        public event System.EventHandler<OutSourceStaticSummaryCompletedEventArgs> OutSourceStaticSummaryCompleted;
        
        public event System.EventHandler<OutSourceStaticnewformatCompletedEventArgs> OutSourceStaticnewformatCompleted;
        
        /// <summary>
        /// The mobile and email duplicate checks report through separate events with different
        /// argument types, so a handler has to be attached to each event it needs.
        /// </summary>
        public event System.EventHandler<DuplicateMobileDetailsCompletedEventArgs> DuplicateMobileDetailsCompleted;
        
        public event System.EventHandler<DuplicateEmailDetailsCompletedEventArgs> DuplicateEmailDetailsCompleted;
    }
}
