namespace FenraTo.ReportDataProxy
{
    using System;
    using System.ServiceModel;
    using System.ServiceModel.Channels;
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService
    {
        
        /// <summary>
        /// Each event's add and remove work on its own delegate field, so handlers for one call
        /// never see another call's completion. Adding the same handler twice makes it run twice
        /// per completion.
        /// </summary>
        public event System.EventHandler<GetTxnClientEmailSendCompletedEventArgs> GetTxnClientEmailSendCompleted
        {
            // The stored delegate holds a reference to each handler's target, so a subscriber
            // stays reachable as long as this client does until it unsubscribes.
            add { this.adld += value; }
            // Removing a handler that was never added leaves the list unchanged and throws
            // nothing. If a handler was added more than once, one remove takes off only its last
            // occurrence.
            remove { this.adld -= value; }
        }
        
        public event System.EventHandler<ExportNotionalProfitLossRptCompletedEventArgs> ExportNotionalProfitLossRptCompleted
        {
            add { this.adle += value; }
            remove { this.adle -= value; }
        }
        
        public event System.EventHandler<GetTxnReportNameCompletedEventArgs> GetTxnReportNameCompleted
        {
            add { this.adlf += value; }
            remove { this.adlf -= value; }
        }
        
        public event System.EventHandler<ExporttransactionRptCompletedEventArgs> ExporttransactionRptCompleted
        {
            add { this.adlg += value; }
            remove { this.adlg -= value; }
        }

        public event System.EventHandler<GetBrokTallyReportNameCompletedEventArgs> GetBrokTallyReportNameCompleted
        {
            add { this.adlh += value; }
            remove { this.adlh -= value; }
        }
        
        /// <summary>
        /// The lowercase name is kept as it stands because callers subscribe by this exact name.
        /// </summary>
        public event System.EventHandler<getFinStatmntDatFilesCompletedEventArgs> getFinStatmntDatFilesCompleted
        {
            add { this.adli += value; }
            remove { this.adli -= value; }
        }
        
        public event System.EventHandler<GetFinancialReportNameCompletedEventArgs> GetFinancialReportNameCompleted
        {
            add { this.adlj += value; }
            remove { this.adlj -= value; }
        }
        
        public event System.EventHandler<GetFinancialReportNameOrgCompletedEventArgs> GetFinancialReportNameOrgCompleted
        {
            add { this.adlk += value; }
            remove { this.adlk -= value; }
        }
        
        public event System.EventHandler<ExportFinancialReportCompletedEventArgs> ExportFinancialReportCompleted
        {
            add { this.adll += value; }
            remove { this.adll -= value; }
        }
        
        /// <summary>
        /// Unlike the other events, this one uses the plain AsyncCompletedEventArgs, so handlers
        /// get no result value, only Error, Cancelled and UserState. Check Error before treating
        /// the ledger PDF call as done.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getLedgerPdfCompleted
        {
            add { this.adlm += value; }
            remove { this.adlm -= value; }
        }
        
        public event System.EventHandler<getBritevanFinancialstatementPDFCompletedEventArgs> getBritevanFinancialstatementPDFCompleted
        {
            add { this.adln += value; }
            remove { this.adln -= value; }
        }
        
        public event System.EventHandler<getBritevanGlobalCashfostatementPDFCompletedEventArgs> getBritevanGlobalCashfostatementPDFCompleted
        {
            add { this.adlo += value; }
            remove { this.adlo -= value; }
        }
        
        public event System.EventHandler<getBritevanContractFilePDFCompletedEventArgs> getBritevanContractFilePDFCompleted
        {
            add { this.adlp += value; }
            remove { this.adlp -= value; }
        }
        
        public event System.EventHandler<GetProbableShortageReportCompletedEventArgs> GetProbableShortageReportCompleted
        {
            add { this.adlq += value; }
            remove { this.adlq -= value; }
        }
        
        public event System.EventHandler<GetShortageReportNameCompletedEventArgs> GetShortageReportNameCompleted
        {
            add { this.adlr += value; }
            remove { this.adlr -= value; }
        }
        
        public event System.EventHandler<RefreshBenChgParamCompletedEventArgs> RefreshBenChgParamCompleted
        {
            add { this.adls += value; }
            remove { this.adls -= value; }
        }
        
        public event System.EventHandler<BenChgCSVCompletedEventArgs> BenChgCSVCompleted
        {
            add { this.adlt += value; }
            remove { this.adlt -= value; }
        }

        public event System.EventHandler<GetBenificiaryClientPDFCompletedEventArgs> GetBenificiaryClientPDFCompleted
        {
            add { this.adlu += value; }
            remove { this.adlu -= value; }
        }
        
        public event System.EventHandler<GetSpaninterestcalculationPDFCompletedEventArgs> GetSpaninterestcalculationPDFCompleted
        {
            add { this.adlv += value; }
            remove { this.adlv -= value; }
        }
        
        public event System.EventHandler<GetPayoutInstructionCompletedEventArgs> GetPayoutInstructionCompleted
        {
            add { this.adlw += value; }
            remove { this.adlw -= value; }
        }
        
        public event System.EventHandler<getPayoutInstructionDosFileCompletedEventArgs> getPayoutInstructionDosFileCompleted
        {
            add { this.adlx += value; }
            remove { this.adlx -= value; }
        }
        
        public event System.EventHandler<GetActualDematDataCompletedEventArgs> GetActualDematDataCompleted
        {
            add { this.adly += value; }
            remove { this.adly -= value; }
        }

    }
}
