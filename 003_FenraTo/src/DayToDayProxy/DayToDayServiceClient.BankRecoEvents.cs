/*
 * Declares typed completion events on the partial service client, which derives from ClientBase
 * over the DayToDayService contract and also implements that contract. Each event is paired with
 * an event-args type of the same name prefix, so a subscriber learns which operation finished from
 * the event it attached to. The events hold no other shared state, and handlers can be attached in
 * any order.
 */
namespace FenraTo.DayToDayProxy
{
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {

        #region asynchronous events

        /// <summary>
        /// As a field-like event, its backing delegate is null until the first handler is added
        /// with +=, so any code that raises it must check for null first. When several handlers are
        /// attached, they run in the order they were added.
        /// </summary>
        public event System.EventHandler<GetBankRecoDetailsCompletedEventArgs> GetBankRecoDetailsCompleted;

        /// <summary>
        /// Event names keep the casing of their args types, so getPayoutDateLimitCompleted starts
        /// lower-case while GetBankRecoDetailsCompleted does not, and subscribers must match each
        /// name exactly.
        /// </summary>
        public event System.EventHandler<getPayoutDateLimitCompletedEventArgs> getPayoutDateLimitCompleted;

        public event System.EventHandler<InsertReconcileRecordsCompletedEventArgs> InsertReconcileRecordsCompleted;

        public event System.EventHandler<createReceiptImportFileCompletedEventArgs> createReceiptImportFileCompleted;

        public event System.EventHandler<getJvDetailsCompletedEventArgs> getJvDetailsCompleted;

        public event System.EventHandler<JvSaveDetailsCompletedEventArgs> JvSaveDetailsCompleted;

        public event System.EventHandler<getBankDetailsCompletedEventArgs> getBankDetailsCompleted;

        public event System.EventHandler<GetMannualRecoDetailsCompletedEventArgs> GetMannualRecoDetailsCompleted;

        public event System.EventHandler<SaveMannualRecoDetailsCompletedEventArgs> SaveMannualRecoDetailsCompleted;

        public event System.EventHandler<getMonthYearDetailsCompletedEventArgs> getMonthYearDetailsCompleted;

        public event System.EventHandler<getClientSecurityCompletedEventArgs> getClientSecurityCompleted;

        public event System.EventHandler<GetIBTLookupCompletedEventArgs> GetIBTLookupCompleted;

        public event System.EventHandler<UpdateIBTCompletedEventArgs> UpdateIBTCompleted;

        public event System.EventHandler<getCustodialClientlisttableCompletedEventArgs> getCustodialClientlisttableCompleted;

        public event System.EventHandler<SetCustodialDVPBreakupCompletedEventArgs> SetCustodialDVPBreakupCompleted;

        public event System.EventHandler<getNoDeliveryInformationCompletedEventArgs> getNoDeliveryInformationCompleted;

        public event System.EventHandler<GetXMLFileNameCompletedEventArgs> GetXMLFileNameCompleted;

        public event System.EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompleted;

        public event System.EventHandler<ShortageAllocationCompletedEventArgs> ShortageAllocationCompleted;

        public event System.EventHandler<GetShortageXMLFileCompletedEventArgs> GetShortageXMLFileCompleted;

        public event System.EventHandler<GetInternalCodeCompletedEventArgs> GetInternalCodeCompleted;

        public event System.EventHandler<YesBankCompletedEventArgs> YesBankCompleted;

        /// <summary>
        /// Removing a handler with -= that was never added leaves the handler list unchanged
        /// instead of throwing.
        /// </summary>
        public event System.EventHandler<getAccountNumberCompletedEventArgs> getAccountNumberCompleted;

        #endregion
    }
}
