/*
 * Declares completion notifications for a set of calls on a WCF service client, as pairs of
 * members with matching handler types: a public event and a private delegate field. Callers
 * subscribe to an event with += before starting the matching call, and the handler receives that
 * call's own typed EventArgs. The private fields are separate storage, and nothing here links them
 * to the events.
 */
namespace FenraTo.MasterProxy {
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
		/// <summary>
		/// Has the same delegate type as the event below but is separate storage: adding a handler
		/// to the event does not put it here, and assigning this field subscribes nothing to the
		/// event.
		/// </summary>
		private System.EventHandler<getSubBrokFillMasterCompletedEventArgs> getSubBrokFillMasterCompletedHandler;
        /// <summary>
        /// Field-like event: each += appends a handler, and raising the event calls every
        /// subscribed handler in subscription order. With no subscribers its delegate is null, so
        /// code that raises it must check for null first.
        /// </summary>
        public event System.EventHandler<getSubBrokFillMasterCompletedEventArgs> getSubBrokFillMasterCompleted;
		
		/// <summary>
		/// Each event is typed to its own EventArgs class, so a handler written for one completion
		/// cannot be attached to a different one.
		/// </summary>
		private System.EventHandler<GetSubBrokVariationCompletedEventArgs> GetSubBrokVariationCompletedHandler;

		public event System.EventHandler<GetSubBrokVariationCompletedEventArgs> GetSubBrokVariationCompleted;
		
		private System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs> GetGlobalSelectionDetailsCompletedHandler;

		public event System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs> GetGlobalSelectionDetailsCompleted;
		
		private System.EventHandler<GetMarginDetailsCompletedEventArgs> GetMarginDetailsCompletedHandler;
        
        public event System.EventHandler<GetMarginDetailsCompletedEventArgs> GetMarginDetailsCompleted;
        
        private System.EventHandler<InsertMarginDetailsCompletedEventArgs> InsertMarginDetailsCompletedHandler;
        
        public event System.EventHandler<InsertMarginDetailsCompletedEventArgs> InsertMarginDetailsCompleted;
        
        private System.EventHandler<GetPeriodicityCompletedEventArgs> GetPeriodicityCompletedHandler;
        
        public event System.EventHandler<GetPeriodicityCompletedEventArgs> GetPeriodicityCompleted;
        
        private System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs> QuickSaveMarginDetailsCompletedHandler;
        
        public event System.EventHandler<QuickSaveMarginDetailsCompletedEventArgs> QuickSaveMarginDetailsCompleted;
        
        private System.EventHandler<getRegionalDetailsCompletedEventArgs> getRegionalDetailsCompletedHandler;
		
		public event System.EventHandler<getRegionalDetailsCompletedEventArgs> getRegionalDetailsCompleted;
		
		private System.EventHandler<ExProcRegionalMastCompletedEventArgs> ExProcRegionalMastCompletedHandler;

		public event System.EventHandler<ExProcRegionalMastCompletedEventArgs> ExProcRegionalMastCompleted;
		
		private System.EventHandler<get2or3dpdetailsCompletedEventArgs> get2or3dpdetailsCompletedHandler;
		
		public event System.EventHandler<get2or3dpdetailsCompletedEventArgs> get2or3dpdetailsCompleted;
		
		private System.EventHandler<WMSUpdateDataCompletedEventArgs> WMSUpdateDataCompletedHandler;

		public event System.EventHandler<WMSUpdateDataCompletedEventArgs> WMSUpdateDataCompleted;
		
		private System.EventHandler<getWMSClientlisttableCompletedEventArgs> getWMSClientlisttableCompletedHandler;
		
		public event System.EventHandler<getWMSClientlisttableCompletedEventArgs> getWMSClientlisttableCompleted;
		
		private System.EventHandler<getClientViewCompletedEventArgs> getClientViewCompletedHandler;
		
		public event System.EventHandler<getClientViewCompletedEventArgs> getClientViewCompleted;
		
		private System.EventHandler<getClientDetailViewCompletedEventArgs> getClientDetailViewCompletedHandler;
		
		public event System.EventHandler<getClientDetailViewCompletedEventArgs> getClientDetailViewCompleted;
		
		/// <summary>
		/// Subscribing the same handler twice makes it run twice per raise, and a single -= removes
		/// only one of those subscriptions.
		/// </summary>
		private System.EventHandler<getPreferenceDataCompletedEventArgs> getPreferenceDataCompletedHandler;

		public event System.EventHandler<getPreferenceDataCompletedEventArgs> getPreferenceDataCompleted;
		
		private System.EventHandler<InsertPreferenceDetailsCompletedEventArgs> InsertPreferenceDetailsCompletedHandler;
        
        public event System.EventHandler<InsertPreferenceDetailsCompletedEventArgs> InsertPreferenceDetailsCompleted;
        
        private System.EventHandler<getInstrumentDataCompletedEventArgs> getInstrumentDataCompletedHandler;
        
        public event System.EventHandler<getInstrumentDataCompletedEventArgs> getInstrumentDataCompleted;
        
        private System.EventHandler<GetRelifrontendprefCompletedEventArgs> GetRelifrontendprefCompletedHandler;
        
        public event System.EventHandler<GetRelifrontendprefCompletedEventArgs> GetRelifrontendprefCompleted;
        
        private System.EventHandler<getExchRuleCompletedEventArgs> getExchRuleCompletedHandler;
		
		public event System.EventHandler<getExchRuleCompletedEventArgs> getExchRuleCompleted;
		
		/// <summary>
		/// Using -= with a handler that was never added leaves the event unchanged and throws
		/// nothing.
		/// </summary>
		private System.EventHandler<UpdatefrontndprefCompletedEventArgs> UpdatefrontndprefCompletedHandler;
		
		public event System.EventHandler<UpdatefrontndprefCompletedEventArgs> UpdatefrontndprefCompleted;
		
		private System.EventHandler<ExportFrontendprefCompletedEventArgs> ExportFrontendprefCompletedHandler;
		
		public event System.EventHandler<ExportFrontendprefCompletedEventArgs> ExportFrontendprefCompleted;
		
		private System.EventHandler<getScripexbooktypeCompletedEventArgs> getScripexbooktypeCompletedHandler;
		
		public event System.EventHandler<getScripexbooktypeCompletedEventArgs> getScripexbooktypeCompleted;
		
		private System.EventHandler<getScripCodedetailsCompletedEventArgs> getScripCodedetailsCompletedHandler;

		/// <summary>
		/// If one subscriber throws while the event is raised, the handlers after it are not
		/// called, because the multicast delegate runs them one after another.
		/// </summary>
		public event System.EventHandler<getScripCodedetailsCompletedEventArgs> getScripCodedetailsCompleted;
    }
}
