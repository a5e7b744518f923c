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
		/// Subscriptions are lock-free: each accessor builds a new delegate from a snapshot of the
		/// backing field and publishes it only if no other thread changed the field in the
		/// meantime. Delegates are immutable, so a snapshot can never be altered after it is read.
		/// Every event below follows the same rule, each with its own backing field.
		/// </summary>
		public event EventHandler<UpdatePosLimitCompletedEventArgs> UpdatePosLimitCompleted
		{
			add
			{
				// Read the current invocation list once. Later passes of the loop reuse the value
				// that CompareExchange returned instead of reading the field again.
				EventHandler<UpdatePosLimitCompletedEventArgs> eventHandler = this.acrr;
				EventHandler<UpdatePosLimitCompletedEventArgs> eventHandler2;
				// The loop repeats until the swap succeeds. With no contention it runs once. A
				// concurrent add or remove on the same event makes it run again.
				do
				{
					// This must be the exact reference passed to CompareExchange as the comparand
					// below. If the field were read a second time here, a change made by another
					// thread could go unnoticed and be overwritten.
					eventHandler2 = eventHandler;
					// Combine yields a new list and leaves the snapshot unchanged. A null snapshot
					// yields just value, and a null value yields the snapshot itself, so
					// subscribing null changes nothing. Subscribing the same handler twice puts it
					// in the list twice, and it will then run twice per completion.
					EventHandler<UpdatePosLimitCompletedEventArgs> value2 = (EventHandler<UpdatePosLimitCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					// The new list is stored only if the field still holds the snapshot. The call
					// always returns what the field held beforehand. If that differs from the
					// snapshot, another thread won the race, and that returned value becomes the
					// next snapshot.
					eventHandler = Interlocked.CompareExchange<EventHandler<UpdatePosLimitCompletedEventArgs>>(ref this.acrr, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				// Removal follows the same snapshot, build and swap order as add.
				EventHandler<UpdatePosLimitCompletedEventArgs> eventHandler = this.acrr;
				EventHandler<UpdatePosLimitCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					// Remove takes out only the last occurrence of value. A handler that was added
					// twice therefore needs two removals. Removing a handler that is not
					// subscribed, or removing null, returns the snapshot unchanged, and the swap
					// then stores the same reference again. Removing the only handler yields null,
					// so callers raising the event must allow for an empty list.
					EventHandler<UpdatePosLimitCompletedEventArgs> value2 = (EventHandler<UpdatePosLimitCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					// This swap can lose to a concurrent add. In that case the loop rebuilds the
					// removal from the newer list, so the other thread's handler is kept.
					eventHandler = Interlocked.CompareExchange<EventHandler<UpdatePosLimitCompletedEventArgs>>(ref this.acrr, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same lock-free add and remove pattern as UpdatePosLimitCompleted,
		/// with acrs as its backing field.
		/// </summary>
		public event EventHandler<getClientClosingListCompletedEventArgs> getClientClosingListCompleted
		{
			add
			{
				EventHandler<getClientClosingListCompletedEventArgs> eventHandler = this.acrs;
				EventHandler<getClientClosingListCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					// Combine with a snapshot that was null gives just the new handler. A
					// duplicate handler is appended, not merged.
					EventHandler<getClientClosingListCompletedEventArgs> value2 = (EventHandler<getClientClosingListCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<getClientClosingListCompletedEventArgs>>(ref this.acrs, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<getClientClosingListCompletedEventArgs> eventHandler = this.acrs;
				EventHandler<getClientClosingListCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					// Only the last matching entry is removed. An unknown handler leaves the list
					// as it was.
					EventHandler<getClientClosingListCompletedEventArgs> value2 = (EventHandler<getClientClosingListCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<getClientClosingListCompletedEventArgs>>(ref this.acrs, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acrt as its backing field.
		/// </summary>
		public event EventHandler<getSegmentClosureDocumentCompletedEventArgs> getSegmentClosureDocumentCompleted
		{
			add
			{
				EventHandler<getSegmentClosureDocumentCompletedEventArgs> eventHandler = this.acrt;
				EventHandler<getSegmentClosureDocumentCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<getSegmentClosureDocumentCompletedEventArgs> value2 = (EventHandler<getSegmentClosureDocumentCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					// A failed swap hands back the newer list, and the next pass combines against
					// that.
					eventHandler = Interlocked.CompareExchange<EventHandler<getSegmentClosureDocumentCompletedEventArgs>>(ref this.acrt, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<getSegmentClosureDocumentCompletedEventArgs> eventHandler = this.acrt;
				EventHandler<getSegmentClosureDocumentCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<getSegmentClosureDocumentCompletedEventArgs> value2 = (EventHandler<getSegmentClosureDocumentCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<getSegmentClosureDocumentCompletedEventArgs>>(ref this.acrt, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acru as its backing field.
		/// </summary>
		public event EventHandler<getFirmCompletedEventArgs> getFirmCompleted
		{
			add
			{
				EventHandler<getFirmCompletedEventArgs> eventHandler = this.acru;
				EventHandler<getFirmCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<getFirmCompletedEventArgs> value2 = (EventHandler<getFirmCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<getFirmCompletedEventArgs>>(ref this.acru, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<getFirmCompletedEventArgs> eventHandler = this.acru;
				EventHandler<getFirmCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					// Removing the sole subscriber leaves acru null.
					EventHandler<getFirmCompletedEventArgs> value2 = (EventHandler<getFirmCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<getFirmCompletedEventArgs>>(ref this.acru, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acrv as its backing field.
		/// </summary>
		public event EventHandler<GetSynchDetailsCompletedEventArgs> GetSynchDetailsCompleted
		{
			add
			{
				EventHandler<GetSynchDetailsCompletedEventArgs> eventHandler = this.acrv;
				EventHandler<GetSynchDetailsCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetSynchDetailsCompletedEventArgs> value2 = (EventHandler<GetSynchDetailsCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					// The swap only succeeds when acrv still equals the snapshot taken on this
					// pass.
					eventHandler = Interlocked.CompareExchange<EventHandler<GetSynchDetailsCompletedEventArgs>>(ref this.acrv, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<GetSynchDetailsCompletedEventArgs> eventHandler = this.acrv;
				EventHandler<GetSynchDetailsCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetSynchDetailsCompletedEventArgs> value2 = (EventHandler<GetSynchDetailsCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetSynchDetailsCompletedEventArgs>>(ref this.acrv, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acrw as its backing field.
		/// </summary>
		public event EventHandler<GetTurnBrokClilistCompletedEventArgs> GetTurnBrokClilistCompleted
		{
			add
			{
				EventHandler<GetTurnBrokClilistCompletedEventArgs> eventHandler = this.acrw;
				EventHandler<GetTurnBrokClilistCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetTurnBrokClilistCompletedEventArgs> value2 = (EventHandler<GetTurnBrokClilistCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetTurnBrokClilistCompletedEventArgs>>(ref this.acrw, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<GetTurnBrokClilistCompletedEventArgs> eventHandler = this.acrw;
				EventHandler<GetTurnBrokClilistCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetTurnBrokClilistCompletedEventArgs> value2 = (EventHandler<GetTurnBrokClilistCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetTurnBrokClilistCompletedEventArgs>>(ref this.acrw, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acrx as its backing field.
		/// </summary>
		public event EventHandler<InsertDataCompletedEventArgs> InsertDataCompleted
		{
			add
			{
				EventHandler<InsertDataCompletedEventArgs> eventHandler = this.acrx;
				EventHandler<InsertDataCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<InsertDataCompletedEventArgs> value2 = (EventHandler<InsertDataCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					// A lost race is retried against the list that the winning thread stored.
					eventHandler = Interlocked.CompareExchange<EventHandler<InsertDataCompletedEventArgs>>(ref this.acrx, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<InsertDataCompletedEventArgs> eventHandler = this.acrx;
				EventHandler<InsertDataCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<InsertDataCompletedEventArgs> value2 = (EventHandler<InsertDataCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<InsertDataCompletedEventArgs>>(ref this.acrx, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acry as its backing field.
		/// </summary>
		public event EventHandler<DeleteDataCompletedEventArgs> DeleteDataCompleted
		{
			add
			{
				EventHandler<DeleteDataCompletedEventArgs> eventHandler = this.acry;
				EventHandler<DeleteDataCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<DeleteDataCompletedEventArgs> value2 = (EventHandler<DeleteDataCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<DeleteDataCompletedEventArgs>>(ref this.acry, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<DeleteDataCompletedEventArgs> eventHandler = this.acry;
				EventHandler<DeleteDataCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					// A handler that was never added leaves acry unchanged.
					EventHandler<DeleteDataCompletedEventArgs> value2 = (EventHandler<DeleteDataCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<DeleteDataCompletedEventArgs>>(ref this.acry, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acrz as its backing field.
		/// </summary>
		public event EventHandler<GetJournalDetailCompletedEventArgs> GetJournalDetailCompleted
		{
			add
			{
				EventHandler<GetJournalDetailCompletedEventArgs> eventHandler = this.acrz;
				EventHandler<GetJournalDetailCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetJournalDetailCompletedEventArgs> value2 = (EventHandler<GetJournalDetailCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetJournalDetailCompletedEventArgs>>(ref this.acrz, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<GetJournalDetailCompletedEventArgs> eventHandler = this.acrz;
				EventHandler<GetJournalDetailCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetJournalDetailCompletedEventArgs> value2 = (EventHandler<GetJournalDetailCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetJournalDetailCompletedEventArgs>>(ref this.acrz, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acsa as its backing field.
		/// </summary>
		public event EventHandler<CheckClientMasterCompletedEventArgs> CheckClientMasterCompleted
		{
			add
			{
				EventHandler<CheckClientMasterCompletedEventArgs> eventHandler = this.acsa;
				EventHandler<CheckClientMasterCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<CheckClientMasterCompletedEventArgs> value2 = (EventHandler<CheckClientMasterCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<CheckClientMasterCompletedEventArgs>>(ref this.acsa, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<CheckClientMasterCompletedEventArgs> eventHandler = this.acsa;
				EventHandler<CheckClientMasterCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<CheckClientMasterCompletedEventArgs> value2 = (EventHandler<CheckClientMasterCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<CheckClientMasterCompletedEventArgs>>(ref this.acsa, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acsb as its backing field.
		/// </summary>
		public event EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs> RoleCheckforTurnBrokStDtCompleted
		{
			add
			{
				EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs> eventHandler = this.acsb;
				EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs> value2 = (EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs>>(ref this.acsb, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs> eventHandler = this.acsb;
				EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs> value2 = (EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs>>(ref this.acsb, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acsc as its backing field.
		/// </summary>
		public event EventHandler<BrokTypeClientlistCompletedEventArgs> BrokTypeClientlistCompleted
		{
			add
			{
				EventHandler<BrokTypeClientlistCompletedEventArgs> eventHandler = this.acsc;
				EventHandler<BrokTypeClientlistCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<BrokTypeClientlistCompletedEventArgs> value2 = (EventHandler<BrokTypeClientlistCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<BrokTypeClientlistCompletedEventArgs>>(ref this.acsc, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<BrokTypeClientlistCompletedEventArgs> eventHandler = this.acsc;
				EventHandler<BrokTypeClientlistCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<BrokTypeClientlistCompletedEventArgs> value2 = (EventHandler<BrokTypeClientlistCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<BrokTypeClientlistCompletedEventArgs>>(ref this.acsc, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acsd as its backing field.
		/// </summary>
		public event EventHandler<GetExchangeListCompletedEventArgs> GetExchangeListCompleted
		{
			add
			{
				EventHandler<GetExchangeListCompletedEventArgs> eventHandler = this.acsd;
				EventHandler<GetExchangeListCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetExchangeListCompletedEventArgs> value2 = (EventHandler<GetExchangeListCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetExchangeListCompletedEventArgs>>(ref this.acsd, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<GetExchangeListCompletedEventArgs> eventHandler = this.acsd;
				EventHandler<GetExchangeListCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetExchangeListCompletedEventArgs> value2 = (EventHandler<GetExchangeListCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetExchangeListCompletedEventArgs>>(ref this.acsd, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acse as its backing field.
		/// </summary>
		public event EventHandler<GetBrokTypeDataCompletedEventArgs> GetBrokTypeDataCompleted
		{
			add
			{
				EventHandler<GetBrokTypeDataCompletedEventArgs> eventHandler = this.acse;
				EventHandler<GetBrokTypeDataCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetBrokTypeDataCompletedEventArgs> value2 = (EventHandler<GetBrokTypeDataCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetBrokTypeDataCompletedEventArgs>>(ref this.acse, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<GetBrokTypeDataCompletedEventArgs> eventHandler = this.acse;
				EventHandler<GetBrokTypeDataCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetBrokTypeDataCompletedEventArgs> value2 = (EventHandler<GetBrokTypeDataCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetBrokTypeDataCompletedEventArgs>>(ref this.acse, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acsf as its backing field.
		/// </summary>
		public event EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs> GetBrokeTypeBrokCodeCompleted
		{
			add
			{
				EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs> eventHandler = this.acsf;
				EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs> value2 = (EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs>>(ref this.acsf, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs> eventHandler = this.acsf;
				EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs> value2 = (EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs>>(ref this.acsf, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acsg as its backing field.
		/// </summary>
		public event EventHandler<InsertBrokTypeDataCompletedEventArgs> InsertBrokTypeDataCompleted
		{
			add
			{
				EventHandler<InsertBrokTypeDataCompletedEventArgs> eventHandler = this.acsg;
				EventHandler<InsertBrokTypeDataCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<InsertBrokTypeDataCompletedEventArgs> value2 = (EventHandler<InsertBrokTypeDataCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<InsertBrokTypeDataCompletedEventArgs>>(ref this.acsg, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<InsertBrokTypeDataCompletedEventArgs> eventHandler = this.acsg;
				EventHandler<InsertBrokTypeDataCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<InsertBrokTypeDataCompletedEventArgs> value2 = (EventHandler<InsertBrokTypeDataCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<InsertBrokTypeDataCompletedEventArgs>>(ref this.acsg, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acsh as its backing field.
		/// </summary>
		public event EventHandler<ClientCodeExistCompletedEventArgs> ClientCodeExistCompleted
		{
			add
			{
				EventHandler<ClientCodeExistCompletedEventArgs> eventHandler = this.acsh;
				EventHandler<ClientCodeExistCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<ClientCodeExistCompletedEventArgs> value2 = (EventHandler<ClientCodeExistCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<ClientCodeExistCompletedEventArgs>>(ref this.acsh, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<ClientCodeExistCompletedEventArgs> eventHandler = this.acsh;
				EventHandler<ClientCodeExistCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<ClientCodeExistCompletedEventArgs> value2 = (EventHandler<ClientCodeExistCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<ClientCodeExistCompletedEventArgs>>(ref this.acsh, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acsi as its backing field.
		/// </summary>
		public event EventHandler<GetClientNamelistCompletedEventArgs> GetClientNamelistCompleted
		{
			add
			{
				EventHandler<GetClientNamelistCompletedEventArgs> eventHandler = this.acsi;
				EventHandler<GetClientNamelistCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetClientNamelistCompletedEventArgs> value2 = (EventHandler<GetClientNamelistCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetClientNamelistCompletedEventArgs>>(ref this.acsi, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<GetClientNamelistCompletedEventArgs> eventHandler = this.acsi;
				EventHandler<GetClientNamelistCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<GetClientNamelistCompletedEventArgs> value2 = (EventHandler<GetClientNamelistCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<GetClientNamelistCompletedEventArgs>>(ref this.acsi, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}

		/// <summary>
		/// This event uses the same pattern, with acsj as its backing field.
		/// </summary>
		public event EventHandler<getStatelookupCompletedEventArgs> getStatelookupCompleted
		{
			add
			{
				EventHandler<getStatelookupCompletedEventArgs> eventHandler = this.acsj;
				EventHandler<getStatelookupCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<getStatelookupCompletedEventArgs> value2 = (EventHandler<getStatelookupCompletedEventArgs>)Delegate.Combine(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<getStatelookupCompletedEventArgs>>(ref this.acsj, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
			remove
			{
				EventHandler<getStatelookupCompletedEventArgs> eventHandler = this.acsj;
				EventHandler<getStatelookupCompletedEventArgs> eventHandler2;
				do
				{
					eventHandler2 = eventHandler;
					EventHandler<getStatelookupCompletedEventArgs> value2 = (EventHandler<getStatelookupCompletedEventArgs>)Delegate.Remove(eventHandler2, value);
					eventHandler = Interlocked.CompareExchange<EventHandler<getStatelookupCompletedEventArgs>>(ref this.acsj, value2, eventHandler2);
				}
				while (eventHandler != eventHandler2);
			}
		}
        /// <summary>
        /// Raised on the UI thread once getcommodityDetAsync has finished, carrying the result or
        /// the captured exception.
        /// </summary>
        public event System.EventHandler<getcommodityDetCompletedEventArgs> getcommodityDetCompleted;


        public event System.EventHandler<InsertUpdateComDetCompletedEventArgs> InsertUpdateComDetCompleted;


        public event System.EventHandler<getStateWiseStampCompletedEventArgs> getStateWiseStampCompleted;


        public event System.EventHandler<SetStateWiseStampCompletedEventArgs> SetStateWiseStampCompleted;
	}
}
