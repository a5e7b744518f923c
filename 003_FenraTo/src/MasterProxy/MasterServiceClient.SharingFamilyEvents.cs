/*
 * Declares the completion events that screens subscribe to in order to learn when a master service
 * request ends, each typed with its own event-args class. In the raise pattern this client uses
 * for its other requests, the event is checked for null before it is invoked. A request that
 * finishes with no handler attached reports nothing.
 */
namespace FenraTo.MasterProxy {
    using System.Diagnostics;

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        /// <summary>
        /// Handlers get the client as sender and read results from the typed args. In the shown
        /// raise pattern those args also carry the request's userState, so a screen with several
        /// requests in flight can tell their completions apart.
        /// </summary>
        public event System.EventHandler<GetClientScripBrokerageUpdateCompletedEventArgs> GetClientScripBrokerageUpdateCompleted;

        public event System.EventHandler<GetDosClientScripBrokerageCompletedEventArgs> GetDosClientScripBrokerageCompleted;

        /// <summary>
        /// Starts lower-case, unlike its neighbours. C# names are case-sensitive, so subscribers
        /// must use this exact spelling.
        /// </summary>
        public event System.EventHandler<getClientScripCompanyCompletedEventArgs> getClientScripCompanyCompleted;

        public event System.EventHandler<GetClientScripnNameCompletedEventArgs> GetClientScripnNameCompleted;

        public event System.EventHandler<GetConsolidatedScripViewCompletedEventArgs> GetConsolidatedScripViewCompleted;

        public event System.EventHandler<GetConsolidatedScripBrkBrowseCompletedEventArgs> GetConsolidatedScripBrkBrowseCompleted;

        public event System.EventHandler<GetConsolidatedScripBrokerageUpdateCompletedEventArgs> GetConsolidatedScripBrokerageUpdateCompleted;

        public event System.EventHandler<GetDosConsolidatedScripBrokerageCompletedEventArgs> GetDosConsolidatedScripBrokerageCompleted;

        public event System.EventHandler<GetBrokerageSharingViewCompletedEventArgs> GetBrokerageSharingViewCompleted;

        public event System.EventHandler<GetBrokerageSharingBrowseCompletedEventArgs> GetBrokerageSharingBrowseCompleted;

        public event System.EventHandler<GetBrokerageSharingUpdateCompletedEventArgs> GetBrokerageSharingUpdateCompleted;

        public event System.EventHandler<GetDosBrokerageSharingCompletedEventArgs> GetDosBrokerageSharingCompleted;

        public event System.EventHandler<getNRIFileExpClientCompletedEventArgs> getNRIFileExpClientCompleted;

        public event System.EventHandler<GetFamilyDetailsCompletedEventArgs> GetFamilyDetailsCompleted;

        public event System.EventHandler<GetBlankFamilySegmentActivationCompletedEventArgs> GetBlankFamilySegmentActivationCompleted;

        public event System.EventHandler<GetFamilySegmentActivationCompletedEventArgs> GetFamilySegmentActivationCompleted;

        public event System.EventHandler<GetFamilyOtherDetailsCompletedEventArgs> GetFamilyOtherDetailsCompleted;

        /// <summary>
        /// Same casing note applies here and to the other lower-case events.
        /// </summary>
        public event System.EventHandler<getfamilyCompletedEventArgs> getfamilyCompleted;

        public event System.EventHandler<SetFamilyDetailsCompletedEventArgs> SetFamilyDetailsCompleted;

        public event System.EventHandler<getfamilyMasterSearchCompletedEventArgs> getfamilyMasterSearchCompleted;

        public event System.EventHandler<GetCourierMasterCompletedEventArgs> GetCourierMasterCompleted;
    }
}
