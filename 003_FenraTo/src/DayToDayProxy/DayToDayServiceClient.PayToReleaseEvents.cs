/*
 * Declares completion events for this part of the partial service client, each with its own typed
 * event-args class, so callers can attach handlers that learn when a matching call finishes. Each
 * is a field-like event whose delegate stays null until a handler is added.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {

        /// <summary>
        /// The generic EventHandler type means a handler here must take
        /// GetExContractprintCompletedEventArgs, and the compiler rejects one written for another
        /// event's args.
        /// </summary>
        public event System.EventHandler<GetExContractprintCompletedEventArgs> GetExContractprintCompleted;

        public event System.EventHandler<GetSTPClientDetCompletedEventArgs> GetSTPClientDetCompleted;

        public event System.EventHandler<GetBlockOmgeoCompletedEventArgs> GetBlockOmgeoCompleted;

        public event System.EventHandler<GetOmgeoBreakupCompletedEventArgs> GetOmgeoBreakupCompleted;

        public event System.EventHandler<GetOmgeoLevelrecdetCompletedEventArgs> GetOmgeoLevelrecdetCompleted;

        /// <summary>
        /// Event names are case-sensitive, so subscribers must spell this lower-case name exactly,
        /// not as GetDefaultDownloadCompleted.
        /// </summary>
        public event System.EventHandler<getdefaultdownloadCompletedEventArgs> getdefaultdownloadCompleted;

        public event System.EventHandler<RoleCheckCompletedEventArgs> RoleCheckCompleted;

        public event System.EventHandler<getGstvaluesCompletedEventArgs> getGstvaluesCompleted;

        public event System.EventHandler<FillSubscriptionChargesCompletedEventArgs> FillSubscriptionChargesCompleted;

        public event System.EventHandler<getlookupCompletedEventArgs> getlookupCompleted;

        public event System.EventHandler<GetSubScrpChargeCompletedEventArgs> GetSubScrpChargeCompleted;

        public event System.EventHandler<GetLiqLayoutDetailCompletedEventArgs> GetLiqLayoutDetailCompleted;

        public event System.EventHandler<PaymentDeterminationDetailsCompletedEventArgs> PaymentDeterminationDetailsCompleted;

        public event System.EventHandler<getLastChqNoCompletedEventArgs> getLastChqNoCompleted;

        public event System.EventHandler<getRTGSLastCheqNoCompletedEventArgs> getRTGSLastCheqNoCompleted;

        /// <summary>
        /// This is a separate event from PaytoreleasesaveCompleted, so a handler on one is not
        /// called when the other is raised.
        /// </summary>
        public event System.EventHandler<PaytoreleasenormalCompletedEventArgs> PaytoreleasenormalCompleted;

        public event System.EventHandler<PaytoreleasesaveCompletedEventArgs> PaytoreleasesaveCompleted;

        public event System.EventHandler<getPayDetLastChqNoCompletedEventArgs> getPayDetLastChqNoCompleted;

        public event System.EventHandler<getSettelmentMasterDetailsCompletedEventArgs> getSettelmentMasterDetailsCompleted;

        public event System.EventHandler<ExProcSettleMastCompletedEventArgs> ExProcSettleMastCompleted;

        public event System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs> getDosReportSettelmentMasterCompleted;

        /// <summary>
        /// Each += appends a handler, all attached handlers run when the event is raised, and -=
        /// removes only the one given.
        /// </summary>
        public event System.EventHandler<getBankCodeDetailsCompletedEventArgs> getBankCodeDetailsCompleted;
    }
}
