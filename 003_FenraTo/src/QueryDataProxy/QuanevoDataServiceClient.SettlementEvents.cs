/*
 * Declares completion events on the partial service client, one for each listed operation, with
 * each event typed by its own completed-event-args class. They are field-like events, so
 * subscribing only stores a handler. The handler runs only when code raises that event, and the
 * result or error reaches it through the event-args object.
 */
namespace FenraTo.QueryDataProxy {
    using System;
    
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        /// <summary>
        /// Event names keep each operation's own casing, lower or upper, so a handler must
        /// subscribe under the exact spelling, such as getStocklimitMasterCompleted with its
        /// lowercase l.
        /// </summary>
        public event System.EventHandler<getStocklimitMasterCompletedEventArgs> getStocklimitMasterCompleted;

        public event System.EventHandler<GetExchangesCompletedEventArgs> GetExchangesCompleted;

        public event System.EventHandler<GetLastSlipNumberCompletedEventArgs> GetLastSlipNumberCompleted;

        public event System.EventHandler<getSavedSettlementsCompletedEventArgs> getSavedSettlementsCompleted;

        public event System.EventHandler<getSelectionDetailsCompletedEventArgs> getSelectionDetailsCompleted;

        public event System.EventHandler<getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted;

        public event System.EventHandler<getJVDetailsCompletedEventArgs> getJVDetailsCompleted;

        public event System.EventHandler<getClientInfoCompletedEventArgs> getClientInfoCompleted;
        
        public event System.EventHandler<getBillPrefixCompletedEventArgs> getBillPrefixCompleted;
        
        public event System.EventHandler<ExecuteProceduresCompletedEventArgs> ExecuteProceduresCompleted;
        
        /// <summary>
        /// Unlike the other events here, this one uses plain AsyncCompletedEventArgs, so handlers
        /// get only Error, Cancelled and UserState and no result value. Check Error before treating
        /// the operation as finished.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> Execute_ContractNumberCompleted;
        
        public event System.EventHandler<ValidateBillDataGenerationCompletedEventArgs> ValidateBillDataGenerationCompleted;
        
        public event System.EventHandler<GlobalBillDataGenerationCompletedEventArgs> GlobalBillDataGenerationCompleted;
        
        public event System.EventHandler<CreateXMLfileCompletedEventArgs> CreateXMLfileCompleted;
        
        public event System.EventHandler<getSettlementDetailsCompletedEventArgs> getSettlementDetailsCompleted;
        
        public event System.EventHandler<getProbableShortageCompletedEventArgs> getProbableShortageCompleted;
        
        public event System.EventHandler<getShortageDeliveryCompletedEventArgs> getShortageDeliveryCompleted;
        
        public event System.EventHandler<getShortDeliveryDosFileCompletedEventArgs> getShortDeliveryDosFileCompleted;
        
        public event System.EventHandler<getProbableShortDosFileCompletedEventArgs> getProbableShortDosFileCompleted;
        
        public event System.EventHandler<GetShortageReportNameCompletedEventArgs> GetShortageReportNameCompleted;
        
        public event System.EventHandler<getAllCompaniesCompletedEventArgs> getAllCompaniesCompleted;
        
        public event System.EventHandler<getBenMasterCompletedEventArgs> getBenMasterCompleted;
        
        /// <summary>
        /// Each args type belongs to one event, so a handler written for one event's args cannot be
        /// attached to a different event.
        /// </summary>
        public event System.EventHandler<getStockAcrossBeneficiaryCompletedEventArgs> getStockAcrossBeneficiaryCompleted;
    }
}
