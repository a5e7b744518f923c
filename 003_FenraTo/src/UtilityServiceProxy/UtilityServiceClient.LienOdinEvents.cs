/*
 * Declares the completion events of a partial WCF client proxy that derives from
 * ClientBase<UtilityService> and implements UtilityService. Each member is a field-like event
 * typed as a generic EventHandler. Its argument type fixes what a subscriber receives. Subscribers
 * attach with += and detach with -=.
 */
namespace FenraTo.UtilityServiceProxy {
    using System;

    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {
        
        /// <summary>
        /// As a field-like event, its backing delegate is null while nothing is subscribed, so code
        /// invoking it has to check for null first.
        /// </summary>
        public event System.EventHandler<getExchangeDetailsCompletedEventArgs> getExchangeDetailsCompleted;
        
        public event System.EventHandler<getClientMasterExportGridDataCompletedEventArgs> getClientMasterExportGridDataCompleted;
        
        public event System.EventHandler<ClientexportCompletedEventArgs> ClientexportCompleted;
        
        public event System.EventHandler<getFirmMasterCompletedEventArgs> getFirmMasterCompleted;
        
        public event System.EventHandler<LienPayinPayoutDetailsCompletedEventArgs> LienPayinPayoutDetailsCompleted;
        
        public event System.EventHandler<AsianlienCompletedEventArgs> AsianlienCompleted;
        
        /// <summary>
        /// Unlike the other events, this one uses the base AsyncCompletedEventArgs, so handlers get
        /// only Error, Cancelled and UserState, with no typed result.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveLienGridValueCompleted;
        
        public event System.EventHandler<HrrtlienCompletedEventArgs> HrrtlienCompleted;
        
        public event System.EventHandler<getDeletDayDataCompletedEventArgs> getDeletDayDataCompleted;
        
        public event System.EventHandler<ExProcDelDayDataCompletedEventArgs> ExProcDelDayDataCompleted;

        public event System.EventHandler<getDelDematDetailCompletedEventArgs> getDelDematDetailCompleted;
        
        public event System.EventHandler<OpPayDateCompletedEventArgs> OpPayDateCompleted;

        public event System.EventHandler<ExProcDelDemEntryCompletedEventArgs> ExProcDelDemEntryCompleted;
        
        public event System.EventHandler<getFtOdinMarginDetailsCompletedEventArgs> getFtOdinMarginDetailsCompleted;

        public event System.EventHandler<getOdinMarginUploadExportCompletedEventArgs> getOdinMarginUploadExportCompleted;
        
        public event System.EventHandler<ExportCompletedEventArgs> ExportCompleted;

        public event System.EventHandler<getOdinGridDataCompletedEventArgs> getOdinGridDataCompleted;
        
        public event System.EventHandler<getExchDPC9CompletedEventArgs> getExchDPC9Completed;
        
        public event System.EventHandler<GetDPc9convertCompletedEventArgs> GetDPc9convertCompleted;
        
        public event System.EventHandler<Getdpc9fileCompletedEventArgs> Getdpc9fileCompleted;
        
        public event System.EventHandler<GetExchBooktypeCompletedEventArgs> GetExchBooktypeCompleted;
        
        public event System.EventHandler<GetsetupparamCompletedEventArgs> GetsetupparamCompleted;
        
        public event System.EventHandler<GetMasterDetailsCompletedEventArgs> GetMasterDetailsCompleted;

        /// <summary>
        /// Event names and argument types are part of the proxy's public surface, so renaming one
        /// or changing its argument type breaks any code that subscribes to it.
        /// </summary>
        public event System.EventHandler<getFTDelMastExportCompletedEventArgs> getFTDelMastExportCompleted;
    }
}
