/*
 * Declares completion events on the partial service client, one per operation, each typed by its
 * own event-args class that carries that operation's results. The dashboard methods in this
 * partial class show how such events are raised: the call runs first, then a callback is queued on
 * the WPF dispatcher. That callback checks the event for null and passes the results, any error
 * and the caller's userState.
 */
namespace FenraTo.QueryDataProxy {
    using System;
    
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<FenraTo.QueryDataProxy.QuanevoDataService>, FenraTo.QueryDataProxy.QuanevoDataService {
        
        /// <summary>
        /// These are field-like events, so an event with no subscriber holds null. Any code that
        /// raises one must test it first, and with no handler the outcome is simply dropped.
        /// </summary>
        public event System.EventHandler<getBeneficiaryPOADosFileCompletedEventArgs> getBeneficiaryPOADosFileCompleted;
        
        public event System.EventHandler<getClientAccFilterCompletedEventArgs> getClientAccFilterCompleted;
        
        public event System.EventHandler<ClientControlDetailsCompletedEventArgs> ClientControlDetailsCompleted;
        
        public event System.EventHandler<ClientControlExchPrefCompletedEventArgs> ClientControlExchPrefCompleted;
        
        public event System.EventHandler<ClientControlCompletedEventArgs> ClientControlCompleted;
        
        public event System.EventHandler<ClientcontrolbreakupCompletedEventArgs> ClientcontrolbreakupCompleted;
        
        public event System.EventHandler<GetDosClientControlCompletedEventArgs> GetDosClientControlCompleted;
        
        public event System.EventHandler<getClientListCompletedEventArgs> getClientListCompleted;
        
        public event System.EventHandler<getContConfPDFClientListCompletedEventArgs> getContConfPDFClientListCompleted;
        
        public event System.EventHandler<getNotionalProfitLossCompletedEventArgs> getNotionalProfitLossCompleted;
        
        public event System.EventHandler<getNotionalProfitLossDosFileCompletedEventArgs> getNotionalProfitLossDosFileCompleted;
        
        /// <summary>
        /// This event uses the base AsyncCompletedEventArgs, so handlers get only Error, Cancelled
        /// and UserState. The email operation passes no result value to them.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SendEmailCompleted;
        
        public event System.EventHandler<GetNotionalReportNameCompletedEventArgs> GetNotionalReportNameCompleted;
        
        public event System.EventHandler<getStockLimitDetailsCompletedEventArgs> getStockLimitDetailsCompleted;
        
        public event System.EventHandler<getDepositoryListCompletedEventArgs> getDepositoryListCompleted;

        public event System.EventHandler<GetNormalClientsCompletedEventArgs> GetNormalClientsCompleted;
        
        public event System.EventHandler<GetBeneficiaryToClientCompletedEventArgs> GetBeneficiaryToClientCompleted;

        public event System.EventHandler<GetBenToPoolExportCompletedEventArgs> GetBenToPoolExportCompleted;

        public event System.EventHandler<UpdateSlipBookNumberUsedCompletedEventArgs> UpdateSlipBookNumberUsedCompleted;
        
        public event System.EventHandler<getTransactionsCompletedEventArgs> getTransactionsCompleted;
        
        public event System.EventHandler<getTransactionDosFileCompletedEventArgs> getTransactionDosFileCompleted;
        
        public event System.EventHandler<GetTxnReportNameCompletedEventArgs> GetTxnReportNameCompleted;
        
        public event System.EventHandler<getAutobooktypetransferCompletedEventArgs> getAutobooktypetransferCompleted;

        
    }
}
