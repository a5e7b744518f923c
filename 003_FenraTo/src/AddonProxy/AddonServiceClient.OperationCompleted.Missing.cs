/*
 * Holds one SendOrPostCallback field per named operation on the partial AddonServiceClient class,
 * so every part of that class can read or assign them. A SendOrPostCallback takes a single object
 * argument, the shape that SynchronizationContext.Post and AsyncOperation.Post deliver, so each
 * field can be handed to either. Each field starts as null until some code assigns it.
 */
namespace FenraTo.AddonProxy {

    // Callbacks of the generated client that its XAsync methods cache (written as the generated code declares them).
    public partial class AddonServiceClient {

        /// <summary>
        /// Each field is private and per instance, so every client object keeps its own set and two
        /// clients never share a callback.
        /// </summary>
        private System.Threading.SendOrPostCallback ExecYearSpanreverseOperationCompleted;

        private System.Threading.SendOrPostCallback GetDpMasterOperationCompleted;

        private System.Threading.SendOrPostCallback GetFirmChangeAmountHistoryOperationCompleted;

        private System.Threading.SendOrPostCallback GetFirmMasterOperationCompleted;

        private System.Threading.SendOrPostCallback ManualpositionOperationCompleted;

        private System.Threading.SendOrPostCallback PaymentRequest_BritevanOperationCompleted;

        private System.Threading.SendOrPostCallback PaymentRequest_Britevan_ClientListOperationCompleted;

        private System.Threading.SendOrPostCallback SaveChqRetDetailsOperationCompleted;

        private System.Threading.SendOrPostCallback UnMarkBankReconOperationCompleted;

        private System.Threading.SendOrPostCallback UpdateBankRecoVoucherDateOperationCompleted;

        private System.Threading.SendOrPostCallback UpdateSpanPenaltyOperationCompleted;

        private System.Threading.SendOrPostCallback VerifyDetailsOperationCompleted;

        /// <summary>
        /// Names that begin with a lowercase letter are kept exactly as spelled, and any other part
        /// of the class must use that casing to refer to them.
        /// </summary>
        private System.Threading.SendOrPostCallback getAccountDetailsOperationCompleted;

        private System.Threading.SendOrPostCallback getBasketBreakupOperationCompleted;

        private System.Threading.SendOrPostCallback getChqRetAuditDetailsOperationCompleted;

        private System.Threading.SendOrPostCallback getChqRetDetailsOperationCompleted;

        private System.Threading.SendOrPostCallback getExchangeDetailsWithBookTypeOperationCompleted;

        private System.Threading.SendOrPostCallback getImportClientMasterOperationCompleted;

        private System.Threading.SendOrPostCallback getLastRowCboxOperationCompleted;

        private System.Threading.SendOrPostCallback getSettlementMasterOperationCompleted;

        private System.Threading.SendOrPostCallback getSpanPenaltyMastersOperationCompleted;

        private System.Threading.SendOrPostCallback getStatusMemoDetailsOperationCompleted;

        /// <summary>
        /// Storing a delegate here does not run it. Invoking a field that is still null throws a
        /// NullReferenceException.
        /// </summary>
        private System.Threading.SendOrPostCallback getstockexhcangecodeOperationCompleted;
    }
}
