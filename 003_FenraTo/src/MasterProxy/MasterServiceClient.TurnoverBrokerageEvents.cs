/*
 * Declares the completion events of the service client, one for each remote operation, each with
 * its own event-args type. They fall into groups per record kind, mostly View, Browse, Update and
 * Dos variants. A caller attaches a handler to the event whose name matches the operation it
 * calls.
 */
using System;
using System.ServiceModel;

namespace FenraTo.MasterProxy
{
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterProxy.MasterService>, MasterProxy.MasterService
    {
        
        /// <summary>
        /// Each field-like event's backing delegate stays null until a handler is attached, and
        /// attaching the same handler twice makes it run twice.
        /// </summary>
        public event System.EventHandler<GetDosTerminalBrokerageCompletedEventArgs> GetDosTerminalBrokerageCompleted;
        
        /// <summary>
        /// The lowercase names in this group are the real member names, so subscribers must spell
        /// them exactly.
        /// </summary>
        public event System.EventHandler<getBSETranBasicDtlsCompletedEventArgs> getBSETranBasicDtlsCompleted;
        
        public event System.EventHandler<getBSETranBasicDtlsBrowseCompletedEventArgs> getBSETranBasicDtlsBrowseCompleted;
        
        public event System.EventHandler<getBSETranBasicDtlsViewCompletedEventArgs> getBSETranBasicDtlsViewCompleted;
        
        public event System.EventHandler<getBSETranBasicDtlsCrudCompletedEventArgs> getBSETranBasicDtlsCrudCompleted;
        
        /// <summary>
        /// The OptionWriter, CarryForward and TurnOver groups below repeat the View, Browse, Update
        /// and Dos pattern.
        /// </summary>
        public event System.EventHandler<GetOptionWriterBrokerageViewCompletedEventArgs> GetOptionWriterBrokerageViewCompleted;
        
        public event System.EventHandler<GetOptionWriterBrokerageBrowseCompletedEventArgs> GetOptionWriterBrokerageBrowseCompleted;
        
        public event System.EventHandler<GetOptionWriterBrokerageUpdateCompletedEventArgs> GetOptionWriterBrokerageUpdateCompleted;
        
        public event System.EventHandler<GetDosOptionWriterBrokerageCompletedEventArgs> GetDosOptionWriterBrokerageCompleted;
        
        public event System.EventHandler<GetCarryForwardBrokerageViewCompletedEventArgs> GetCarryForwardBrokerageViewCompleted;
        
        public event System.EventHandler<GetCarryForwardBrokerageBrowseCompletedEventArgs> GetCarryForwardBrokerageBrowseCompleted;
        
        public event System.EventHandler<GetCarryForwardBrokerageUpdateCompletedEventArgs> GetCarryForwardBrokerageUpdateCompleted;
        
        public event System.EventHandler<GetDosCarryForwardBrokerageCompletedEventArgs> GetDosCarryForwardBrokerageCompleted;
        
        public event System.EventHandler<GetTurnoverBrokerageViewCompletedEventArgs> GetTurnoverBrokerageViewCompleted;
        
        /// <summary>
        /// The casing here is TurnOver, while the View event above uses Turnover; C# names are
        /// case-sensitive, so a handler must use each spelling as declared.
        /// </summary>
        public event System.EventHandler<GetTurnOverBrokerageBrowseCompletedEventArgs> GetTurnOverBrokerageBrowseCompleted;
        
        public event System.EventHandler<GetTurnOverBrokerageUpdateCompletedEventArgs> GetTurnOverBrokerageUpdateCompleted;
        
        public event System.EventHandler<GetDosTurnOverBrokerageCompletedEventArgs> GetDosTurnOverBrokerageCompleted;
        
        public event System.EventHandler<GetClientScripBrokerageViewCompletedEventArgs> GetClientScripBrokerageViewCompleted;
        
        public event System.EventHandler<GetClientScripBrokerageBrowseCompletedEventArgs> GetClientScripBrokerageBrowseCompleted;
        
        /// <summary>
        /// The ClientScrip group has no Update event; Search takes its place.
        /// </summary>
        public event System.EventHandler<SearchClientScripBrokerageCompletedEventArgs> SearchClientScripBrokerageCompleted;
    }
}
