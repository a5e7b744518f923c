/*
 * Declares public completion events on the partial WCF client class MyServiceClient, which derives
 * from ClientBase<MyService> and implements MyService. Each event is an EventHandler<T> with its
 * own completed-event-args type named after one operation. A subscriber therefore gets the args
 * type that belongs to a single brokerage, turnover, beneficiary-to-pool, delivery-position or
 * liquidation-letter request.
 */
using System;
using System.ServiceModel;

namespace FenraTo.ReportDataProxy
{
    public partial class MyServiceClient : ClientBase<MyService>, MyService
    {
        /// <summary>
        /// Every event here is field-like, so it stays null until a handler subscribes, and any
        /// code raising it has to allow for that null, for example with the null-conditional
        /// operator.
        /// </summary>
        public event EventHandler<GetDosCashCompanyMasterCompletedEventArgs> GetDosCashCompanyMasterCompleted;

        public event EventHandler<GetDosTerminalBrokerageCompletedEventArgs> GetDosTerminalBrokerageCompleted;

        public event EventHandler<GetDosCarryForwardBrokerageCompletedEventArgs> GetDosCarryForwardBrokerageCompleted;

        public event EventHandler<GetDosTurnOverBrokerageCompletedEventArgs> GetDosTurnOverBrokerageCompleted;

        public event EventHandler<GetDosClientScripBrokerageCompletedEventArgs> GetDosClientScripBrokerageCompleted;

        public event EventHandler<GetDosOptionWriterBrokerageCompletedEventArgs> GetDosOptionWriterBrokerageCompleted;

        public event EventHandler<GetDosConsolidatedScripBrokerageCompletedEventArgs> GetDosConsolidatedScripBrokerageCompleted;

        public event EventHandler<GetDosClientControlCompletedEventArgs> GetDosClientControlCompleted;

        public event EventHandler<GetTurnoverCompletedEventArgs> GetTurnoverCompleted;

        /// <summary>
        /// C# names are case-sensitive, so subscribers must use the lowercase-first event names
        /// here and below exactly as declared.
        /// </summary>
        public event EventHandler<getCrossmonthCompletedEventArgs> getCrossmonthCompleted;

        public event EventHandler<getExtraLeviesCompletedEventArgs> getExtraLeviesCompleted;

        public event EventHandler<GetBeneficiaryToClientCompletedEventArgs> GetBeneficiaryToClientCompleted;

        public event EventHandler<getBenToPoolDosFileCompletedEventArgs> getBenToPoolDosFileCompleted;

        public event EventHandler<GetBenToPoolExportCompletedEventArgs> GetBenToPoolExportCompleted;

        public event EventHandler<bentopoolnotionalCompletedEventArgs> bentopoolnotionalCompleted;

        public event EventHandler<GetDeliveryPositinDetCompletedEventArgs> GetDeliveryPositinDetCompleted;

        public event EventHandler<getDelPosDosFileCompletedEventArgs> getDelPosDosFileCompleted;

        public event EventHandler<DosDelBrokChkFileCreationCompletedEventArgs> DosDelBrokChkFileCreationCompleted;

        public event EventHandler<getDeliverybrokeragecheckCompletedEventArgs> getDeliverybrokeragecheckCompleted;

        public event EventHandler<LiquidationletterCompletedEventArgs> LiquidationletterCompleted;

        /// <summary>
        /// This is a separate event from LiquidationletterCompleted, with its own args type, so a
        /// handler on one is not called for the other.
        /// </summary>
        public event EventHandler<Liquidationletter_WPFCompletedEventArgs> Liquidationletter_WPFCompleted;

        public event EventHandler<GetLiqLayoutDetailCompletedEventArgs> GetLiqLayoutDetailCompleted;
    }
}
