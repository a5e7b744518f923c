/*
 * Adds fire-and-forget asynchronous versions of the report service operations to the WCF client
 * proxy. Each method queues a task with Task.Factory.StartNew, and that task passes the method's
 * arguments unchanged and in the same order to the matching synchronous operation on the inherited
 * Channel. The calling thread returns as soon as the task is queued. The caller gets no task,
 * result or completion signal back. All of these methods share the one client channel, so several
 * requests can be in progress on it at once.
 */
namespace FenraTo.MainReportProxy {
    using System.ServiceModel;
    using System.Threading.Tasks;
    using System;
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// The lambda captures the parameters, so the values sent are the ones passed at call time.
        /// The request itself runs later, on the current task scheduler, which is the thread pool
        /// when the caller is not already inside a task.
        /// </summary>
        public void getClientPrintInformationAsync(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients, object userState = null) {
            // Wrapping the call in an Action means the operation's return value is not kept
            // anywhere.
            Task.Factory.StartNew(new Action(() =>
              Channel.getClientPrintInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularexchange, tcExchangecode, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients)));
        }
        
        /// <summary>
        /// Takes exactly the same argument list as the print variant and forwards it to the email
        /// operation instead.
        /// </summary>
        public void getClientEmailInformationAsync(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getClientEmailInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularexchange, tcExchangecode, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients)));
        }
        
        /// <summary>
        /// Unlike the print and email variants, tcMainString sits between tcExchangecode and
        /// tnPrintacctwithouttran. The positional forwarding below has to keep that order for the
        /// values to reach the right contract parameters.
        /// </summary>
        public void getClientFDInformationAsync(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularExchange, string tcExchangecode, string tcMainString, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getClientFDInformation(tcClientFilter, tnSortOrder, dtStartDate, dtEndDate, tnOnlyClient, tcAngleSelection, tnParticularExchange, tcExchangecode, tcMainString, tnPrintacctwithouttran, tnEconfirmFlag, tnOnlyactiveclients)));
        }
        
        /// <summary>
        /// The dates come first here, and the client filter comes after the beneficiary and scrip
        /// filters and the two int flags.
        /// </summary>
        public void GetHoldingStatementDetailsAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, int tnIncludenotionalentries, int tnAngleSelection, string tcClientfilter, int tnchkIncomplete, string lcOptionType, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.GetHoldingStatementDetails(tdStartdate, tdEnddate, tcBeneficiaryfilter, tcScripfilter, tnIncludenotionalentries, tnAngleSelection, tcClientfilter, tnchkIncomplete, lcOptionType)));
        }
        
        /// <summary>
        /// The filters and Option are forwarded as strings, exactly as given.
        /// </summary>
        public void DematTransactionReconciliationAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, string tcDematfilter, string Option, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.DematTransactionReconciliation(tdStartdate, tdEnddate, tcBeneficiaryfilter, tcScripfilter, tcDematfilter, Option)));
        }
        
        public void ContractregisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOptiontyp, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.Contractregister(tdStartdate, tdEnddate, tcOptiontyp)));
        }
        
        public void getDosContractregisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, int OrderBy, object userState = null) {
            // The operation declares an out parameter, so the lambda supplies a local
            // p_OutputType. Its value is visible only inside the lambda.
            Task.Factory.StartNew(new Action(() =>
              Channel.getDosContractregister(out string p_OutputType, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OrderBy)));
        }
        
        /// <summary>
        /// The batch number is a long and is forwarded without conversion.
        /// </summary>
        public void getCBCodeAsync(long tnBatchnumber, object userState = null) {
            Task.Factory.StartNew(new Action(() =>
              Channel.getCBCode(tnBatchnumber)));
        }
        
        public void ChequedetailsAsync(string tcStartchequeno, string tcEndchequeno, string tcExportcriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStartPhysicalno, string tcCashbankcode, string tcRtgsExportFormat, string tcAcceptedmode, Model.PaymentDetailsSC _PaymentDetailsSC, int tnchqprintforreversal, object userState = null) {
            // As with getDosContractregister, the out value p_OutputType is created and kept only
            // inside the lambda. The remaining arguments, including the PaymentDetailsSC model,
            // follow it in the same order as this method's parameters.
            Task.Factory.StartNew(new Action(() =>
              Channel.Chequedetails(out string p_OutputType, tcStartchequeno, tcEndchequeno, tcExportcriteria, tdStartdate, tdEnddate, tnStartPhysicalno, tcCashbankcode, tcRtgsExportFormat, tcAcceptedmode, _PaymentDetailsSC, tnchqprintforreversal)));
        }
        
        
    }
}
