/*
 * Declares the Completed events through which the addon service client's event-based asynchronous
 * calls report back. Where a matching ...Async method exists, it raises the event on the
 * dispatcher thread with an args object built from a results array, the caught exception, a
 * cancelled flag of false and the caller's userState. If no handler is attached when that callback
 * runs, the outcome is dropped.
 */
namespace FenraTo.AddonProxy {
    using System;
    using System.ServiceModel;

    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {
        
        /// <summary>
        /// Built from a one-element results array holding the string returned by SaveChqRetDetails,
        /// or null when the call threw.
        /// </summary>
        public event System.EventHandler<SaveChqRetDetailsCompletedEventArgs> SaveChqRetDetailsCompleted;
        
        public event System.EventHandler<getLastRowCboxCompletedEventArgs> getLastRowCboxCompleted;
        
        public event System.EventHandler<getChqRetAuditDetailsCompletedEventArgs> getChqRetAuditDetailsCompleted;
        
        public event System.EventHandler<getImportClientMasterCompletedEventArgs> getImportClientMasterCompleted;
        
        /// <summary>
        /// Built from three results in a fixed order: the clsZipFile, the record count, then the
        /// role button list. Any handler that reads by position depends on that order.
        /// </summary>
        public event System.EventHandler<GetDpMasterCompletedEventArgs> GetDpMasterCompleted;
        
        public event System.EventHandler<getBasketBreakupCompletedEventArgs> getBasketBreakupCompleted;
        
        public event System.EventHandler<getExchangeDetailsWithBookTypeCompletedEventArgs> getExchangeDetailsWithBookTypeCompleted;
        
        public event System.EventHandler<UnMarkBankReconCompletedEventArgs> UnMarkBankReconCompleted;
        
        public event System.EventHandler<getstockexhcangecodeCompletedEventArgs> getstockexhcangecodeCompleted;
        
        public event System.EventHandler<UpdateBankRecoVoucherDateCompletedEventArgs> UpdateBankRecoVoucherDateCompleted;
        
        public event System.EventHandler<getSettlementMasterCompletedEventArgs> getSettlementMasterCompleted;
        
        public event System.EventHandler<getSpanPenaltyMastersCompletedEventArgs> getSpanPenaltyMastersCompleted;
        
        public event System.EventHandler<UpdateSpanPenaltyCompletedEventArgs> UpdateSpanPenaltyCompleted;
        
        public event System.EventHandler<getAccountDetailsCompletedEventArgs> getAccountDetailsCompleted;
        
        public event System.EventHandler<VerifyDetailsCompletedEventArgs> VerifyDetailsCompleted;
        
        /// <summary>
        /// The main clsZipFile comes first and the out clsZipFile second.
        /// </summary>
        public event System.EventHandler<GetFirmMasterCompletedEventArgs> GetFirmMasterCompleted;
        
        public event System.EventHandler<LASClientAutoMarkupCompletedEventArgs> LASClientAutoMarkupCompleted;

        /// <summary>
        /// Can be raised two ways: directly by GetFirmChangeAmountHistoryAsync, or by
        /// OnGetFirmChangeAmountHistoryOperationCompleted from an InvokeAsyncCompletedEventArgs
        /// state object.
        /// </summary>
        public event System.EventHandler<GetFirmChangeAmountHistoryCompletedEventArgs> GetFirmChangeAmountHistoryCompleted;
        
        public event System.EventHandler<ShortageTradeFileScCompletedEventArgs> ShortageTradeFileScCompleted;
        
        public event System.EventHandler<getArbitrialCloseOutCompletedEventArgs> getArbitrialCloseOutCompleted;
        
        public event System.EventHandler<ExchangeMasterCompletedEventArgs> ExchangeMasterCompleted;
        
        public event System.EventHandler<NilBrokerageCompletedEventArgs> NilBrokerageCompleted;
        
        public event System.EventHandler<JournalVoucherReinitilizeCompletedEventArgs> JournalVoucherReinitilizeCompleted;
    }
}
