namespace FenraTo.MasterProxy {
   using System;
   
   
   public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
       
       /// <summary>
       /// Every event in this class uses the same lock-free accessor pattern. The delegate in the
       /// backing field is never changed in place. Each add or remove builds a new delegate and
       /// publishes it only if the field still holds the one it started from. Keep this shape when
       /// adding events, so concurrent subscribers on the UI thread and on completion threads
       /// cannot lose each other's handlers.
       /// </summary>
       public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ClientQuerySaveCompleted {
           add {
               // The field is read once before the loop. On every later pass, caughtEvent already
               // holds the value CompareExchange observed, so the retry never needs a second plain
               // read.
               System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> caughtEvent = this.aclm;
               System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> handler;
               do {
                   // handler must be reassigned from caughtEvent at the top of each pass. If a
                   // stale handler were reused, the comparison would never succeed, or it would
                   // overwrite a concurrent change.
                   handler = caughtEvent;
                   // Delegate.Combine returns handler unchanged when value is null, so subscribing
                   // null is a no-op. Subscribing the same handler twice stores it twice, and it
                   // will be invoked twice per completion.
                   System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> newHandler = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   // CompareExchange writes newHandler only if aclm still equals handler, and it
                   // always returns what the field held before the call. If another thread changed
                   // aclm in the meantime, the returned value differs from handler, and the loop
                   // retries with that fresher value.
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclm, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               // Removal follows the same snapshot-and-retry order as add, so a remove racing with
               // an add cannot restore a list that lacks the newly added handler.
               System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> caughtEvent = this.aclm;
               System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   // Delegate.Remove takes out only the last occurrence of value in the invocation
                   // list. If value was never added, or is null, it returns handler as is, and the
                   // exchange then rewrites the same reference harmlessly. Removing the last
                   // remaining handler yields null, which leaves the event with no subscribers.
                   System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> newHandler = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclm, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Raised when getClientQueryDetails finishes asynchronously. Add and remove go through the
       /// backing field acln, using the same compare-and-swap loop as ClientQuerySaveCompleted.
       /// </summary>
       public event System.EventHandler<MasterProxy.getClientQueryDetailsCompletedEventArgs> getClientQueryDetailsCompleted {
           add {
               System.EventHandler<MasterProxy.getClientQueryDetailsCompletedEventArgs> caughtEvent = this.acln;
               System.EventHandler<MasterProxy.getClientQueryDetailsCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getClientQueryDetailsCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getClientQueryDetailsCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   // A failed exchange leaves acln untouched, so retrying cannot duplicate or drop
                   // a subscriber.
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acln, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           // Example: if the list holds A, B, A and A is removed, the result is A, B, because only
           // the trailing A goes.
           remove {
               System.EventHandler<MasterProxy.getClientQueryDetailsCompletedEventArgs> caughtEvent = this.acln;
               System.EventHandler<MasterProxy.getClientQueryDetailsCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getClientQueryDetailsCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getClientQueryDetailsCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   // Unsubscribing a handler that is not attached leaves acln as it was.
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acln, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for getClientQryIndDet. It is backed by aclo, and its accessors follow
       /// the shared retry pattern.
       /// </summary>
       public event System.EventHandler<MasterProxy.getClientQryIndDetCompletedEventArgs> getClientQryIndDetCompleted {
           add {
               System.EventHandler<MasterProxy.getClientQryIndDetCompletedEventArgs> caughtEvent = this.aclo;
               System.EventHandler<MasterProxy.getClientQryIndDetCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getClientQryIndDetCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getClientQryIndDetCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclo, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.getClientQryIndDetCompletedEventArgs> caughtEvent = this.aclo;
               System.EventHandler<MasterProxy.getClientQryIndDetCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getClientQryIndDetCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getClientQryIndDetCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclo, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for getQueryDetails, backed by aclp. A handler added twice runs twice,
       /// because Combine keeps duplicates.
       /// </summary>
       public event System.EventHandler<MasterProxy.getQueryDetailsCompletedEventArgs> getQueryDetailsCompleted {
           add {
               System.EventHandler<MasterProxy.getQueryDetailsCompletedEventArgs> caughtEvent = this.aclp;
               System.EventHandler<MasterProxy.getQueryDetailsCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getQueryDetailsCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getQueryDetailsCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclp, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.getQueryDetailsCompletedEventArgs> caughtEvent = this.aclp;
               System.EventHandler<MasterProxy.getQueryDetailsCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getQueryDetailsCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getQueryDetailsCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclp, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for getQueryDetailsTest, backed by aclq. It follows the same accessor
       /// rules as the events above.
       /// </summary>
       public event System.EventHandler<MasterProxy.getQueryDetailsTestCompletedEventArgs> getQueryDetailsTestCompleted {
           add {
               System.EventHandler<MasterProxy.getQueryDetailsTestCompletedEventArgs> caughtEvent = this.aclq;
               System.EventHandler<MasterProxy.getQueryDetailsTestCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getQueryDetailsTestCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getQueryDetailsTestCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclq, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.getQueryDetailsTestCompletedEventArgs> caughtEvent = this.aclq;
               System.EventHandler<MasterProxy.getQueryDetailsTestCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getQueryDetailsTestCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getQueryDetailsTestCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclq, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetClientMastDPID, backed by aclr. Handlers receive
       /// GetClientMastDPIDCompletedEventArgs.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetClientMastDPIDCompletedEventArgs> GetClientMastDPIDCompleted {
           add {
               System.EventHandler<MasterProxy.GetClientMastDPIDCompletedEventArgs> caughtEvent = this.aclr;
               System.EventHandler<MasterProxy.GetClientMastDPIDCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetClientMastDPIDCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetClientMastDPIDCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclr, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetClientMastDPIDCompletedEventArgs> caughtEvent = this.aclr;
               System.EventHandler<MasterProxy.GetClientMastDPIDCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetClientMastDPIDCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetClientMastDPIDCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclr, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetSplitDPMaster, backed by acls.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetSplitDPMasterCompletedEventArgs> GetSplitDPMasterCompleted {
           add {
               System.EventHandler<MasterProxy.GetSplitDPMasterCompletedEventArgs> caughtEvent = this.acls;
               System.EventHandler<MasterProxy.GetSplitDPMasterCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetSplitDPMasterCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetSplitDPMasterCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acls, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetSplitDPMasterCompletedEventArgs> caughtEvent = this.acls;
               System.EventHandler<MasterProxy.GetSplitDPMasterCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetSplitDPMasterCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetSplitDPMasterCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acls, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for getdpSearchMaster, backed by aclt. The field stays null until the
       /// first handler is added.
       /// </summary>
       public event System.EventHandler<MasterProxy.getdpSearchMasterCompletedEventArgs> getdpSearchMasterCompleted {
           add {
               System.EventHandler<MasterProxy.getdpSearchMasterCompletedEventArgs> caughtEvent = this.aclt;
               System.EventHandler<MasterProxy.getdpSearchMasterCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getdpSearchMasterCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getdpSearchMasterCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclt, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.getdpSearchMasterCompletedEventArgs> caughtEvent = this.aclt;
               System.EventHandler<MasterProxy.getdpSearchMasterCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getdpSearchMasterCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getdpSearchMasterCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclt, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetdpidDetails, backed by aclu.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetdpidDetailsCompletedEventArgs> GetdpidDetailsCompleted {
           add {
               System.EventHandler<MasterProxy.GetdpidDetailsCompletedEventArgs> caughtEvent = this.aclu;
               System.EventHandler<MasterProxy.GetdpidDetailsCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetdpidDetailsCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetdpidDetailsCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclu, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetdpidDetailsCompletedEventArgs> caughtEvent = this.aclu;
               System.EventHandler<MasterProxy.GetdpidDetailsCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetdpidDetailsCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetdpidDetailsCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclu, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for DematDetailsCheck, backed by aclv.
       /// </summary>
       public event System.EventHandler<MasterProxy.DematDetailsCheckCompletedEventArgs> DematDetailsCheckCompleted {
           add {
               System.EventHandler<MasterProxy.DematDetailsCheckCompletedEventArgs> caughtEvent = this.aclv;
               System.EventHandler<MasterProxy.DematDetailsCheckCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.DematDetailsCheckCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.DematDetailsCheckCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclv, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.DematDetailsCheckCompletedEventArgs> caughtEvent = this.aclv;
               System.EventHandler<MasterProxy.DematDetailsCheckCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.DematDetailsCheckCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.DematDetailsCheckCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclv, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for getSearchMaster, backed by aclw.
       /// </summary>
       public event System.EventHandler<MasterProxy.getSearchMasterCompletedEventArgs> getSearchMasterCompleted {
           add {
               System.EventHandler<MasterProxy.getSearchMasterCompletedEventArgs> caughtEvent = this.aclw;
               System.EventHandler<MasterProxy.getSearchMasterCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getSearchMasterCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getSearchMasterCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclw, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.getSearchMasterCompletedEventArgs> caughtEvent = this.aclw;
               System.EventHandler<MasterProxy.getSearchMasterCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getSearchMasterCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getSearchMasterCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclw, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetClientAddress, backed by aclx.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetClientAddressCompletedEventArgs> GetClientAddressCompleted {
           add {
               System.EventHandler<MasterProxy.GetClientAddressCompletedEventArgs> caughtEvent = this.aclx;
               System.EventHandler<MasterProxy.GetClientAddressCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetClientAddressCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetClientAddressCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclx, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetClientAddressCompletedEventArgs> caughtEvent = this.aclx;
               System.EventHandler<MasterProxy.GetClientAddressCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetClientAddressCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetClientAddressCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclx, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for getstatecitylookup, backed by acly.
       /// </summary>
       public event System.EventHandler<MasterProxy.getstatecitylookupCompletedEventArgs> getstatecitylookupCompleted {
           add {
               System.EventHandler<MasterProxy.getstatecitylookupCompletedEventArgs> caughtEvent = this.acly;
               System.EventHandler<MasterProxy.getstatecitylookupCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getstatecitylookupCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getstatecitylookupCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acly, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.getstatecitylookupCompletedEventArgs> caughtEvent = this.acly;
               System.EventHandler<MasterProxy.getstatecitylookupCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getstatecitylookupCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getstatecitylookupCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acly, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetAddressDetails, backed by aclz.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetAddressDetailsCompletedEventArgs> GetAddressDetailsCompleted {
           add {
               System.EventHandler<MasterProxy.GetAddressDetailsCompletedEventArgs> caughtEvent = this.aclz;
               System.EventHandler<MasterProxy.GetAddressDetailsCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetAddressDetailsCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetAddressDetailsCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclz, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetAddressDetailsCompletedEventArgs> caughtEvent = this.aclz;
               System.EventHandler<MasterProxy.GetAddressDetailsCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetAddressDetailsCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetAddressDetailsCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.aclz, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetUccDetails, backed by acma.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetUccDetailsCompletedEventArgs> GetUccDetailsCompleted {
           add {
               System.EventHandler<MasterProxy.GetUccDetailsCompletedEventArgs> caughtEvent = this.acma;
               System.EventHandler<MasterProxy.GetUccDetailsCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetUccDetailsCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetUccDetailsCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acma, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetUccDetailsCompletedEventArgs> caughtEvent = this.acma;
               System.EventHandler<MasterProxy.GetUccDetailsCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetUccDetailsCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetUccDetailsCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acma, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetUccUpdate, backed by acmb.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetUccUpdateCompletedEventArgs> GetUccUpdateCompleted {
           add {
               System.EventHandler<MasterProxy.GetUccUpdateCompletedEventArgs> caughtEvent = this.acmb;
               System.EventHandler<MasterProxy.GetUccUpdateCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetUccUpdateCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetUccUpdateCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmb, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetUccUpdateCompletedEventArgs> caughtEvent = this.acmb;
               System.EventHandler<MasterProxy.GetUccUpdateCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetUccUpdateCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetUccUpdateCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmb, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetNomineeUpdate, backed by acmc.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetNomineeUpdateCompletedEventArgs> GetNomineeUpdateCompleted {
           add {
               System.EventHandler<MasterProxy.GetNomineeUpdateCompletedEventArgs> caughtEvent = this.acmc;
               System.EventHandler<MasterProxy.GetNomineeUpdateCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetNomineeUpdateCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetNomineeUpdateCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmc, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetNomineeUpdateCompletedEventArgs> caughtEvent = this.acmc;
               System.EventHandler<MasterProxy.GetNomineeUpdateCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetNomineeUpdateCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetNomineeUpdateCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmc, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for getClientGlobalOption, backed by acmd.
       /// </summary>
       public event System.EventHandler<MasterProxy.getClientGlobalOptionCompletedEventArgs> getClientGlobalOptionCompleted {
           add {
               System.EventHandler<MasterProxy.getClientGlobalOptionCompletedEventArgs> caughtEvent = this.acmd;
               System.EventHandler<MasterProxy.getClientGlobalOptionCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getClientGlobalOptionCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getClientGlobalOptionCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmd, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.getClientGlobalOptionCompletedEventArgs> caughtEvent = this.acmd;
               System.EventHandler<MasterProxy.getClientGlobalOptionCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.getClientGlobalOptionCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.getClientGlobalOptionCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmd, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetGlobalOptUpdate, backed by acme.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetGlobalOptUpdateCompletedEventArgs> GetGlobalOptUpdateCompleted {
           add {
               System.EventHandler<MasterProxy.GetGlobalOptUpdateCompletedEventArgs> caughtEvent = this.acme;
               System.EventHandler<MasterProxy.GetGlobalOptUpdateCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetGlobalOptUpdateCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetGlobalOptUpdateCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acme, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetGlobalOptUpdateCompletedEventArgs> caughtEvent = this.acme;
               System.EventHandler<MasterProxy.GetGlobalOptUpdateCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetGlobalOptUpdateCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetGlobalOptUpdateCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acme, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetClientMastBrok, backed by acmf.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetClientMastBrokCompletedEventArgs> GetClientMastBrokCompleted {
           add {
               System.EventHandler<MasterProxy.GetClientMastBrokCompletedEventArgs> caughtEvent = this.acmf;
               System.EventHandler<MasterProxy.GetClientMastBrokCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetClientMastBrokCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetClientMastBrokCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmf, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetClientMastBrokCompletedEventArgs> caughtEvent = this.acmf;
               System.EventHandler<MasterProxy.GetClientMastBrokCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetClientMastBrokCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetClientMastBrokCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmf, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetBrokMaster, backed by acmg.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetBrokMasterCompletedEventArgs> GetBrokMasterCompleted {
           add {
               System.EventHandler<MasterProxy.GetBrokMasterCompletedEventArgs> caughtEvent = this.acmg;
               System.EventHandler<MasterProxy.GetBrokMasterCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetBrokMasterCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetBrokMasterCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmg, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetBrokMasterCompletedEventArgs> caughtEvent = this.acmg;
               System.EventHandler<MasterProxy.GetBrokMasterCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetBrokMasterCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetBrokMasterCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmg, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetChargeCodeMaster, backed by acmh.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetChargeCodeMasterCompletedEventArgs> GetChargeCodeMasterCompleted {
           add {
               System.EventHandler<MasterProxy.GetChargeCodeMasterCompletedEventArgs> caughtEvent = this.acmh;
               System.EventHandler<MasterProxy.GetChargeCodeMasterCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetChargeCodeMasterCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetChargeCodeMasterCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmh, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetChargeCodeMasterCompletedEventArgs> caughtEvent = this.acmh;
               System.EventHandler<MasterProxy.GetChargeCodeMasterCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetChargeCodeMasterCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetChargeCodeMasterCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmh, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
       
       /// <summary>
       /// Completion event for GetBrokUpdate, backed by acmi. Each event owns its own field, so
       /// subscriptions to different events never contend in the same exchange.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetBrokUpdateCompletedEventArgs> GetBrokUpdateCompleted {
           add {
               System.EventHandler<MasterProxy.GetBrokUpdateCompletedEventArgs> caughtEvent = this.acmi;
               System.EventHandler<MasterProxy.GetBrokUpdateCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetBrokUpdateCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetBrokUpdateCompletedEventArgs>)(System.Delegate.Combine(handler, value)));
                   // The loop runs until one exchange succeeds. Under contention it may take
                   // several passes, but each pass does only constant work before it retries.
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmi, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
           remove {
               System.EventHandler<MasterProxy.GetBrokUpdateCompletedEventArgs> caughtEvent = this.acmi;
               System.EventHandler<MasterProxy.GetBrokUpdateCompletedEventArgs> handler;
               do {
                   handler = caughtEvent;
                   System.EventHandler<MasterProxy.GetBrokUpdateCompletedEventArgs> newHandler = ((System.EventHandler<MasterProxy.GetBrokUpdateCompletedEventArgs>)(System.Delegate.Remove(handler, value)));
                   caughtEvent = System.Threading.Interlocked.CompareExchange(ref this.acmi, newHandler, handler);
               }
               while (((object)caughtEvent != (object)handler));
           }
       }
   }
}
