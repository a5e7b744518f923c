/*
 * Declares public completion events on the partial service client, which derives from ClientBase
 * over the MasterService contract and also implements it. Each event pairs the generic
 * EventHandler with its own completed-event-args type, so a subscriber gets the sender plus a
 * typed argument for that call. All are field-like events with no custom add or remove logic.
 */
using System;
using System.Threading;
using System.Collections.Generic;
using System.ServiceModel;
using FenraTo;
namespace FenraTo.MasterProxy
{
	public partial class MasterServiceClient : ClientBase<MasterService>, MasterService
	{
		/// <summary>
		/// A field-like event stays null until a handler is attached, so any code raising it must
		/// check for null first.
		/// </summary>
		public event EventHandler<UpdatePosLimitCompletedEventArgs> UpdatePosLimitCompleted;

		public event EventHandler<getClientClosingListCompletedEventArgs> getClientClosingListCompleted;

		public event EventHandler<getSegmentClosureDocumentCompletedEventArgs> getSegmentClosureDocumentCompleted;

		public event EventHandler<getFirmCompletedEventArgs> getFirmCompleted;

		public event EventHandler<GetSynchDetailsCompletedEventArgs> GetSynchDetailsCompleted;

		public event EventHandler<GetTurnBrokClilistCompletedEventArgs> GetTurnBrokClilistCompleted;

		public event EventHandler<InsertDataCompletedEventArgs> InsertDataCompleted;

		public event EventHandler<DeleteDataCompletedEventArgs> DeleteDataCompleted;

		public event EventHandler<GetJournalDetailCompletedEventArgs> GetJournalDetailCompleted;

		public event EventHandler<CheckClientMasterCompletedEventArgs> CheckClientMasterCompleted;

		public event EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs> RoleCheckforTurnBrokStDtCompleted;

		public event EventHandler<BrokTypeClientlistCompletedEventArgs> BrokTypeClientlistCompleted;

		public event EventHandler<GetExchangeListCompletedEventArgs> GetExchangeListCompleted;

		public event EventHandler<GetBrokTypeDataCompletedEventArgs> GetBrokTypeDataCompleted;

		public event EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs> GetBrokeTypeBrokCodeCompleted;

		public event EventHandler<InsertBrokTypeDataCompletedEventArgs> InsertBrokTypeDataCompleted;

		public event EventHandler<ClientCodeExistCompletedEventArgs> ClientCodeExistCompleted;

		public event EventHandler<GetClientNamelistCompletedEventArgs> GetClientNamelistCompleted;

		public event EventHandler<getStatelookupCompletedEventArgs> getStatelookupCompleted;
        /// <summary>
        /// System.EventHandler is the same type as the EventHandler used above, because System is
        /// imported; the full name changes nothing.
        /// </summary>
        public event System.EventHandler<getcommodityDetCompletedEventArgs> getcommodityDetCompleted;


        public event System.EventHandler<InsertUpdateComDetCompletedEventArgs> InsertUpdateComDetCompleted;


        public event System.EventHandler<getStateWiseStampCompletedEventArgs> getStateWiseStampCompleted;


        /// <summary>
        /// Attaching the same handler twice makes it run twice per raise, because delegate
        /// combination keeps duplicates.
        /// </summary>
        public event System.EventHandler<SetStateWiseStampCompletedEventArgs> SetStateWiseStampCompleted;
	}
}
