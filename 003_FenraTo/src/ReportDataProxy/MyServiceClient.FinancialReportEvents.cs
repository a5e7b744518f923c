/*
 * Declares a set of public completion events on a partial WCF client class that derives from
 * ClientBase<MyService> and implements MyService. The events cover report, export, PDF, payout and
 * demat operations. Each one is a generic EventHandler whose argument type is named after its
 * operation, and nothing here raises them.
 */
namespace FenraTo.ReportDataProxy
{
    using System;
    using System.ServiceModel;
    using System.ServiceModel.Channels;
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService
    {
        
        /// <summary>
        /// As field-like events, each holds null until a handler is added, so any code invoking one
        /// must check for null first.
        /// </summary>
        public event System.EventHandler<GetTxnClientEmailSendCompletedEventArgs> GetTxnClientEmailSendCompleted;
        
        public event System.EventHandler<ExportNotionalProfitLossRptCompletedEventArgs> ExportNotionalProfitLossRptCompleted;
        
        public event System.EventHandler<GetTxnReportNameCompletedEventArgs> GetTxnReportNameCompleted;
        
        public event System.EventHandler<ExporttransactionRptCompletedEventArgs> ExporttransactionRptCompleted;

        public event System.EventHandler<GetBrokTallyReportNameCompletedEventArgs> GetBrokTallyReportNameCompleted;
        
        /// <summary>
        /// C# is case-sensitive, so subscriptions must match these mixed-case names exactly, for
        /// example getFinStatmntDatFilesCompleted with a lowercase g.
        /// </summary>
        public event System.EventHandler<getFinStatmntDatFilesCompletedEventArgs> getFinStatmntDatFilesCompleted;
        
        public event System.EventHandler<GetFinancialReportNameCompletedEventArgs> GetFinancialReportNameCompleted;
        
        public event System.EventHandler<GetFinancialReportNameOrgCompletedEventArgs> GetFinancialReportNameOrgCompleted;
        
        public event System.EventHandler<ExportFinancialReportCompletedEventArgs> ExportFinancialReportCompleted;
        
        /// <summary>
        /// Unlike its neighbours, this event uses the base AsyncCompletedEventArgs, which exposes
        /// only Error, Cancelled and UserState, so subscribers receive no result value from it.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getLedgerPdfCompleted;
        
        public event System.EventHandler<getBritevanFinancialstatementPDFCompletedEventArgs> getBritevanFinancialstatementPDFCompleted;
        
        public event System.EventHandler<getBritevanGlobalCashfostatementPDFCompletedEventArgs> getBritevanGlobalCashfostatementPDFCompleted;
        
        public event System.EventHandler<getBritevanContractFilePDFCompletedEventArgs> getBritevanContractFilePDFCompleted;
        
        public event System.EventHandler<GetProbableShortageReportCompletedEventArgs> GetProbableShortageReportCompleted;
        
        public event System.EventHandler<GetShortageReportNameCompletedEventArgs> GetShortageReportNameCompleted;
        
        public event System.EventHandler<RefreshBenChgParamCompletedEventArgs> RefreshBenChgParamCompleted;
        
        public event System.EventHandler<BenChgCSVCompletedEventArgs> BenChgCSVCompleted;

        public event System.EventHandler<GetBenificiaryClientPDFCompletedEventArgs> GetBenificiaryClientPDFCompleted;
        
        public event System.EventHandler<GetSpaninterestcalculationPDFCompletedEventArgs> GetSpaninterestcalculationPDFCompleted;
        
        public event System.EventHandler<GetPayoutInstructionCompletedEventArgs> GetPayoutInstructionCompleted;
        
        public event System.EventHandler<getPayoutInstructionDosFileCompletedEventArgs> getPayoutInstructionDosFileCompleted;
        
        /// <summary>
        /// Subscribers attach with += and should detach with -= when finished, since the client
        /// keeps a reference to each handler and its target while subscribed.
        /// </summary>
        public event System.EventHandler<GetActualDematDataCompletedEventArgs> GetActualDematDataCompleted;

    }
}
