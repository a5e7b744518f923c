/*
 * Declares on the service client a group of events, and each event gives its subscribers its own
 * typed event-argument object. The events are field-like, so each holds a multicast delegate that
 * starts null and grows as handlers are added with +=.
 */
namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// Adding the same handler twice makes it run twice each time the event is raised, and -=
        /// removes one occurrence.
        /// </summary>
        public event System.EventHandler<getBrokerDetailsCompletedEventArgs> getBrokerDetailsCompleted;
        public event System.EventHandler<UpdateBrokerMasterCompletedEventArgs> UpdateBrokerMasterCompleted;
        public event System.EventHandler<getScripvaluationCompletedEventArgs> getScripvaluationCompleted;
        public event System.EventHandler<SaveclientscripvalCompletedEventArgs> SaveclientscripvalCompleted;
        /// <summary>
        /// Handlers receive the sender and an ImportScripFileCompletedEventArgs rather than a plain
        /// EventArgs, so they need no cast.
        /// </summary>
        public event System.EventHandler<ImportScripFileCompletedEventArgs> ImportScripFileCompleted;
        public event System.EventHandler<getClientBrokDetailsCompletedEventArgs> getClientBrokDetailsCompleted;
        public event System.EventHandler<getpoductCodeCompletedEventArgs> getpoductCodeCompleted;
        public event System.EventHandler<getBrokCodeCompletedEventArgs> getBrokCodeCompleted;
        public event System.EventHandler<getExtraChargesCodeCompletedEventArgs> getExtraChargesCodeCompleted;
        public event System.EventHandler<SaveBrokVariatnCompletedEventArgs> SaveBrokVariatnCompleted;
        public event System.EventHandler<SaveExtraVariatnCompletedEventArgs> SaveExtraVariatnCompleted;
        /// <summary>
        /// Field-like event accessors update the delegate atomically, so subscribing from several
        /// threads does not lose handlers.
        /// </summary>
        public event System.EventHandler<getHSNDetailsCompletedEventArgs> getHSNDetailsCompleted;
        public event System.EventHandler<InsertHSNDetailsCompletedEventArgs> InsertHSNDetailsCompleted;
        public event System.EventHandler<getDisplayJvInvoicenumberCompletedEventArgs> getDisplayJvInvoicenumberCompleted;
        public event System.EventHandler<getGenerateJvInvoicenumberCompletedEventArgs> getGenerateJvInvoicenumberCompleted;
        public event System.EventHandler<GetDetailCompletedEventArgs> GetDetailCompleted;
        public event System.EventHandler<SetSpanshortperCompletedEventArgs> SetSpanshortperCompleted;
        public event System.EventHandler<ChargecodedetCompletedEventArgs> ChargecodedetCompleted;
        public event System.EventHandler<getTermCompletedEventArgs> getTermCompleted;
        public event System.EventHandler<setTermCompletedEventArgs> setTermCompleted;
        public event System.EventHandler<getUserdefinedModirecCompletedEventArgs> getUserdefinedModirecCompleted;
        public event System.EventHandler<UpdateUserdefinedrecCompletedEventArgs> UpdateUserdefinedrecCompleted;
        /// <summary>
        /// Handlers run in subscription order, and an exception thrown by one stops the handlers
        /// after it.
        /// </summary>
        public event System.EventHandler<getMFscripexchangeCompletedEventArgs> getMFscripexchangeCompleted;
    }
}
