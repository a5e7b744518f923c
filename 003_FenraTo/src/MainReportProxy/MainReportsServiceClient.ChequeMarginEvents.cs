/*
 * Declares the completion notifications for twenty-three report operations on this partial service
 * client. Each operation has a private handler field and a public event, both typed with that
 * operation's own completion-args class. Callers subscribe to an event before they start the
 * matching call. In the asynchronous pattern used elsewhere in this class, a completion is raised
 * only when the event is non-null when it fires, so a late subscriber misses the result.
 */
namespace FenraTo.MainReportProxy {
    using System;
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// The twenty-three private fields pair one-to-one by name with the twenty-three public
        /// events below, and each pair uses the same args type. When adding an operation, add a
        /// field and an event with matching names and args class so the two lists stay aligned.
        /// </summary>
        private System.EventHandler<ChequedetailsCompletedEventArgs> ChequedetailsCompleted_Field;
        
        private System.EventHandler<ChequeexportCompletedEventArgs> ChequeexportCompleted_Field;
        
        private System.EventHandler<createChequeZipCompletedEventArgs> createChequeZipCompleted_Field;
        
        private System.EventHandler<getChequeDetailsCompletedEventArgs> getChequeDetailsCompleted_Field;
        
        private System.EventHandler<PrintCompletedEventArgs> PrintCompleted_Field;
        
        private System.EventHandler<getPhysicalregisterCompletedEventArgs> getPhysicalregisterCompleted_Field;
        
        private System.EventHandler<getMargindetailsCompletedEventArgs> getMargindetailsCompleted_Field;
        
        /// <summary>
        /// The Dos-prefixed members sit next to their plain counterparts but use distinct args
        /// classes. A handler written for one cannot be attached to the other, and their
        /// completions are delivered separately.
        /// </summary>
        private System.EventHandler<getDosMarginCompletedEventArgs> getDosMarginCompleted_Field;
        
        private System.EventHandler<getFundReleaseClientCompletedEventArgs> getFundReleaseClientCompleted_Field;
        
        private System.EventHandler<getImageSEBICompletedEventArgs> getImageSEBICompleted_Field;
        
        private System.EventHandler<getBouncedRecordsPDFCompletedEventArgs> getBouncedRecordsPDFCompleted_Field;
        
        private System.EventHandler<getBranchCodeCompletedEventArgs> getBranchCodeCompleted_Field;
        
        private System.EventHandler<getclientlistMainReportCompletedEventArgs> getclientlistMainReportCompleted_Field;
        
        private System.EventHandler<getSMSDetailsCompletedEventArgs> getSMSDetailsCompleted_Field;
        
        private System.EventHandler<DosSMSDetailsCompletedEventArgs> DosSMSDetailsCompleted_Field;
        
        private System.EventHandler<getZonalCompairDetailCompletedEventArgs> getZonalCompairDetailCompleted_Field;
        
        private System.EventHandler<getbrokdatecompareCompletedEventArgs> getbrokdatecompareCompleted_Field;
        
        private System.EventHandler<getdosbrokdatecompareCompletedEventArgs> getdosbrokdatecompareCompleted_Field;
        
        private System.EventHandler<NbfcctrlCompletedEventArgs> NbfcctrlCompleted_Field;
        
        private System.EventHandler<DosNbfcctrlCompletedEventArgs> DosNbfcctrlCompleted_Field;
        
        private System.EventHandler<GetIvrMasterDetailsCompletedEventArgs> GetIvrMasterDetailsCompleted_Field;
        
        private System.EventHandler<DematreversalCompletedEventArgs> DematreversalCompleted_Field;
        
        private System.EventHandler<SaveDematreversalCompletedEventArgs> SaveDematreversalCompleted_Field;
        
        /// <summary>
        /// These are field-like events, so each keeps its own subscriber list, apart from the
        /// private fields above. Code that raises one checks the event itself for null to learn
        /// whether anyone is listening. Adding a handler with += and removing it with -= changes
        /// only that event's list.
        /// </summary>
        public event System.EventHandler<ChequedetailsCompletedEventArgs> ChequedetailsCompleted;
        
        public event System.EventHandler<ChequeexportCompletedEventArgs> ChequeexportCompleted;
        
        public event System.EventHandler<createChequeZipCompletedEventArgs> createChequeZipCompleted;
        
        public event System.EventHandler<getChequeDetailsCompletedEventArgs> getChequeDetailsCompleted;
        
        public event System.EventHandler<PrintCompletedEventArgs> PrintCompleted;
        
        public event System.EventHandler<getPhysicalregisterCompletedEventArgs> getPhysicalregisterCompleted;
        
        public event System.EventHandler<getMargindetailsCompletedEventArgs> getMargindetailsCompleted;
        
        public event System.EventHandler<getDosMarginCompletedEventArgs> getDosMarginCompleted;
        
        public event System.EventHandler<getFundReleaseClientCompletedEventArgs> getFundReleaseClientCompleted;
        
        public event System.EventHandler<getImageSEBICompletedEventArgs> getImageSEBICompleted;
        
        public event System.EventHandler<getBouncedRecordsPDFCompletedEventArgs> getBouncedRecordsPDFCompleted;
        
        public event System.EventHandler<getBranchCodeCompletedEventArgs> getBranchCodeCompleted;
        
        public event System.EventHandler<getclientlistMainReportCompletedEventArgs> getclientlistMainReportCompleted;
        
        public event System.EventHandler<getSMSDetailsCompletedEventArgs> getSMSDetailsCompleted;
        
        public event System.EventHandler<DosSMSDetailsCompletedEventArgs> DosSMSDetailsCompleted;
        
        public event System.EventHandler<getZonalCompairDetailCompletedEventArgs> getZonalCompairDetailCompleted;
        
        public event System.EventHandler<getbrokdatecompareCompletedEventArgs> getbrokdatecompareCompleted;
        
        public event System.EventHandler<getdosbrokdatecompareCompletedEventArgs> getdosbrokdatecompareCompleted;
        
        public event System.EventHandler<NbfcctrlCompletedEventArgs> NbfcctrlCompleted;
        
        public event System.EventHandler<DosNbfcctrlCompletedEventArgs> DosNbfcctrlCompleted;
        
        public event System.EventHandler<GetIvrMasterDetailsCompletedEventArgs> GetIvrMasterDetailsCompleted;
        
        public event System.EventHandler<DematreversalCompletedEventArgs> DematreversalCompleted;
        
        /// <summary>
        /// Dematreversal and SaveDematreversal report through separate events with different args
        /// types. A screen that starts both calls needs a handler on each event. The userState
        /// passed to the call lets a handler tell which request a reply belongs to.
        /// </summary>
        public event System.EventHandler<SaveDematreversalCompletedEventArgs> SaveDematreversalCompleted;
    }
}
