/*
 * Declares public events on a WCF client class that derives from ClientBase<MISReportsService> and
 * implements the MISReportsService contract. Each event is a field-like event typed as
 * EventHandler of its own CompletedEventArgs class, so the argument type a handler receives is
 * fixed per event. The events share no state: each keeps its own delegate list, and subscribing to
 * one has no effect on any other.
 */
namespace FenraTo.MISReportProxy {
    using System;
    using System.ServiceModel;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        /// <summary>
        /// A field-like event stays null until a handler is added, so code raising it has to check
        /// for null first.
        /// </summary>
        public event System.EventHandler<FirmDetailsCompletedEventArgs> FirmDetailsCompleted;
        public event System.EventHandler<getHRRTReportCompletedEventArgs> getHRRTReportCompleted;
        
        public event System.EventHandler<SpanIntCalFillDetailsCompletedEventArgs> SpanIntCalFillDetailsCompleted;
        
        public event System.EventHandler<ArbitrageinterestCompletedEventArgs> ArbitrageinterestCompleted;
        
        public event System.EventHandler<getInstturnbrokerageCompletedEventArgs> getInstturnbrokerageCompleted;

        /// <summary>
        /// Handlers added with += run in the order they were added when the event is invoked, and
        /// removing with -= a handler that was never added leaves the list unchanged.
        /// </summary>
        public event System.EventHandler<GetClientRiskTemplateCompletedEventArgs> GetClientRiskTemplateCompleted;

        public event System.EventHandler<GetMarginTypeCompletedEventArgs> GetMarginTypeCompleted;
        
        public event System.EventHandler<GetRiskIDCompletedEventArgs> GetRiskIDCompleted;
        
        public event System.EventHandler<SetClientRiskTemplateCompletedEventArgs> SetClientRiskTemplateCompleted;

        public event System.EventHandler<GetTemplateCodeCompletedEventArgs> GetTemplateCodeCompleted;

        public event System.EventHandler<GetRiskTemplateDetailsCompletedEventArgs> GetRiskTemplateDetailsCompleted;
        
        public event System.EventHandler<SetClientRiskDetailsCompletedEventArgs> SetClientRiskDetailsCompleted;
        
        public event System.EventHandler<GetClientRiskDetailsCompletedEventArgs> GetClientRiskDetailsCompleted;
        
        public event System.EventHandler<GetClientRiskDetailsBrowseCompletedEventArgs> GetClientRiskDetailsBrowseCompleted;

        public event System.EventHandler<billplusfinanceCompletedEventArgs> billplusfinanceCompleted;

        public event System.EventHandler<GetStatusAndExchangeCompletedEventArgs> GetStatusAndExchangeCompleted;
        
        public event System.EventHandler<OrdAssistChrgDetailsCompletedEventArgs> OrdAssistChrgDetailsCompleted;
        
        public event System.EventHandler<getOrderAssistchargesCompletedEventArgs> getOrderAssistchargesCompleted;

        public event System.EventHandler<getCrossMonthDetailsCompletedEventArgs> getCrossMonthDetailsCompleted;
        
        public event System.EventHandler<getCrossmonthCompletedEventArgs> getCrossmonthCompleted;

        public event System.EventHandler<getExtraLeviesCompletedEventArgs> getExtraLeviesCompleted;

        /// <summary>
        /// Its args type differs from the one used by getExtraLeviesCompleted, so a handler written
        /// for one will not compile against the other.
        /// </summary>
        public event System.EventHandler<getExtraLeviesDosFileCompletedEventArgs> getExtraLeviesDosFileCompleted;

    }
}
