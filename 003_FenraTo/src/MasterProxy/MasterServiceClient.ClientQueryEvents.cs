/*
 * Declares the completion events of a WCF client for the MasterService contract, one event per
 * operation, which callers subscribe to in order to receive operation outcomes. Each event is an
 * EventHandler with its own arguments type, so a handler gets the sending client and the outcome
 * of just that operation. The events share no state with each other, and subscribing to one has no
 * effect on any other.
 */
namespace FenraTo.MasterProxy {
   using System;
   
   
   public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
       
       /// <summary>
       /// AsyncCompletedEventArgs has no Result property, so a handler here can only tell success
       /// from failure: the operation succeeded when Error is null and Cancelled is false.
       /// </summary>
       public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ClientQuerySaveCompleted;
       
       /// <summary>
       /// From here on each event uses an arguments type of its own from MasterProxy, so a handler
       /// written for one operation cannot be attached to another event without a matching
       /// signature.
       /// </summary>
       public event System.EventHandler<MasterProxy.getClientQueryDetailsCompletedEventArgs> getClientQueryDetailsCompleted;
       
       public event System.EventHandler<MasterProxy.getClientQryIndDetCompletedEventArgs> getClientQryIndDetCompleted;
       
       public event System.EventHandler<MasterProxy.getQueryDetailsCompletedEventArgs> getQueryDetailsCompleted;
       
       public event System.EventHandler<MasterProxy.getQueryDetailsTestCompletedEventArgs> getQueryDetailsTestCompleted;
       
       public event System.EventHandler<MasterProxy.GetClientMastDPIDCompletedEventArgs> GetClientMastDPIDCompleted;
       
       public event System.EventHandler<MasterProxy.GetSplitDPMasterCompletedEventArgs> GetSplitDPMasterCompleted;
       
       public event System.EventHandler<MasterProxy.getdpSearchMasterCompletedEventArgs> getdpSearchMasterCompleted;
       
       public event System.EventHandler<MasterProxy.GetdpidDetailsCompletedEventArgs> GetdpidDetailsCompleted;
       
       public event System.EventHandler<MasterProxy.DematDetailsCheckCompletedEventArgs> DematDetailsCheckCompleted;
       
       public event System.EventHandler<MasterProxy.getSearchMasterCompletedEventArgs> getSearchMasterCompleted;
       
       public event System.EventHandler<MasterProxy.GetClientAddressCompletedEventArgs> GetClientAddressCompleted;
       
       public event System.EventHandler<MasterProxy.getstatecitylookupCompletedEventArgs> getstatecitylookupCompleted;
       
       public event System.EventHandler<MasterProxy.GetAddressDetailsCompletedEventArgs> GetAddressDetailsCompleted;
       
       public event System.EventHandler<MasterProxy.GetUccDetailsCompletedEventArgs> GetUccDetailsCompleted;
       
       /// <summary>
       /// Several handlers may be attached to one event; the multicast delegate calls them in the
       /// order they were added.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetUccUpdateCompletedEventArgs> GetUccUpdateCompleted;
       
       public event System.EventHandler<MasterProxy.GetNomineeUpdateCompletedEventArgs> GetNomineeUpdateCompleted;
       
       public event System.EventHandler<MasterProxy.getClientGlobalOptionCompletedEventArgs> getClientGlobalOptionCompleted;
       
       public event System.EventHandler<MasterProxy.GetGlobalOptUpdateCompletedEventArgs> GetGlobalOptUpdateCompleted;
       
       public event System.EventHandler<MasterProxy.GetClientMastBrokCompletedEventArgs> GetClientMastBrokCompleted;
       
       public event System.EventHandler<MasterProxy.GetBrokMasterCompletedEventArgs> GetBrokMasterCompleted;
       
       public event System.EventHandler<MasterProxy.GetChargeCodeMasterCompletedEventArgs> GetChargeCodeMasterCompleted;
       
       /// <summary>
       /// The client keeps a reference to every attached handler until it is removed with -=, so a
       /// subscriber that never unsubscribes stays alive as long as this client does.
       /// </summary>
       public event System.EventHandler<MasterProxy.GetBrokUpdateCompletedEventArgs> GetBrokUpdateCompleted;
   }
}
