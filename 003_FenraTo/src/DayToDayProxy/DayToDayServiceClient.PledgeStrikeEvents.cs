/*
 * Declares, on one part of a partial WCF client class built on ClientBase, a set of public
 * field-like events, each typed with its own EventArgs class so handlers receive data specific to
 * that event. Callers attach handlers with += and detach them with -=. Each event keeps its own
 * delegate, so subscribing to one has no effect on the others.
 */
using System;
using System.ServiceModel;

namespace FenraTo.DayToDayProxy
{
	public partial class DayToDayServiceClient : ClientBase<DayToDayService>, DayToDayService
	{
		/// <summary>
		/// A field-like event's backing delegate stays null until the first handler is added, so
		/// any code raising it has to check for null first.
		/// </summary>
		public event EventHandler<SavePledgeResponceCompletedEventArgs> SavePledgeResponceCompleted;

		public event EventHandler<GetPledgeDetailsCompletedEventArgs> GetPledgeDetailsCompleted;

		public event EventHandler<getUnpledgeReqDetailsCompletedEventArgs> getUnpledgeReqDetailsCompleted;

		public event EventHandler<UpdateUnpledgerequestCompletedEventArgs> UpdateUnpledgerequestCompleted;

		public event EventHandler<getInsertStockDetailsCompletedEventArgs> getInsertStockDetailsCompleted;

		public event EventHandler<SaveInsertStockDetailsCompletedEventArgs> SaveInsertStockDetailsCompleted;

		public event EventHandler<ChequeBounceChargesDetailsCompletedEventArgs> ChequeBounceChargesDetailsCompleted;

		public event EventHandler<RefreshNBFCValScCompletedEventArgs> RefreshNBFCValScCompleted;

		public event EventHandler<NBFCDataSaveCompletedEventArgs> NBFCDataSaveCompleted;

		/// <summary>
		/// Several handlers may be attached; when the event is raised they run one after another,
		/// in the order they were added, on the raising thread.
		/// </summary>
		public event EventHandler<getStrikePriceDtlsCompletedEventArgs> getStrikePriceDtlsCompleted;

		public event EventHandler<RefreshStrikePriceCompletedEventArgs> RefreshStrikePriceCompleted;

		public event EventHandler<SaveStrikePriceCompletedEventArgs> SaveStrikePriceCompleted;

		public event EventHandler<getScripDemergerCompletedEventArgs> getScripDemergerCompleted;

		public event EventHandler<getScripDemergerSaveCompletedEventArgs> getScripDemergerSaveCompleted;

		public event EventHandler<GetChangeExecdateDetCompletedEventArgs> GetChangeExecdateDetCompleted;

		public event EventHandler<SaveChangeExecDateCompletedEventArgs> SaveChangeExecDateCompleted;

		public event EventHandler<getDeleteStockTransferCompletedEventArgs> getDeleteStockTransferCompleted;

		public event EventHandler<setDeleteStockTransferCompletedEventArgs> setDeleteStockTransferCompleted;

		public event EventHandler<SavePooltoPooltransferCompletedEventArgs> SavePooltoPooltransferCompleted;

		public event EventHandler<getPledgeChargesDetailCompletedEventArgs> getPledgeChargesDetailCompleted;

		public event EventHandler<ExProcPldgeeChargesCompletedEventArgs> ExProcPldgeeChargesCompleted;

		/// <summary>
		/// Removing a handler that was never added leaves the event unchanged rather than throwing.
		/// </summary>
		public event EventHandler<getDepositoryCompletedEventArgs> getDepositoryCompleted;
	}
}
