/*
 * Declares the completion events of a service client, each typed by its own CompletedEventArgs
 * class. The class derives from ClientBase over the MyService contract and also implements that
 * contract. Because it is partial, these events join the other members declared for the same
 * class. Handlers attach with += and stay in the event's delegate until removed with -=. An event
 * with no subscribers holds null.
 */
namespace FenraTo.ReportDataProxy {
    using System;
    using System.ServiceModel;
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<FenraTo.ReportDataProxy.MyService>, FenraTo.ReportDataProxy.MyService {
        
        /// <summary>
        /// As a field-like event, code inside this class can read or invoke it directly, while
        /// outside code can only add or remove handlers. Each event has a distinct argument type,
        /// so a handler written for one cannot be attached to another.
        /// </summary>
        public event System.EventHandler<getExciseFileCompletedEventArgs> getExciseFileCompleted;
        
        public event System.EventHandler<getGSTTaxPayableCompletedEventArgs> getGSTTaxPayableCompleted;
        
        public event System.EventHandler<getGSTTaxExportCompletedEventArgs> getGSTTaxExportCompleted;
        
        public event System.EventHandler<getPercOfExchTurnCompletedEventArgs> getPercOfExchTurnCompleted;
        
        public event System.EventHandler<getDOSPercOfExchCompletedEventArgs> getDOSPercOfExchCompleted;
        
        public event System.EventHandler<getDOSLienFundCompletedEventArgs> getDOSLienFundCompleted;
        
        public event System.EventHandler<getLienFundTrCompletedEventArgs> getLienFundTrCompleted;
        
        public event System.EventHandler<getBankDosFileCompletedEventArgs> getBankDosFileCompleted;
        
        public event System.EventHandler<getBeneficiaryholdingCompletedEventArgs> getBeneficiaryholdingCompleted;
        
        public event System.EventHandler<getPledgeHoldingCompletedEventArgs> getPledgeHoldingCompleted;
        
        public event System.EventHandler<getBenTransactionstmtCompletedEventArgs> getBenTransactionstmtCompleted;
        
        public event System.EventHandler<getDosDematregisterCompletedEventArgs> getDosDematregisterCompleted;
        
        public event System.EventHandler<getDosPledgeRegisterCompletedEventArgs> getDosPledgeRegisterCompleted;
        
        public event System.EventHandler<getDosNBFCRegisterCompletedEventArgs> getDosNBFCRegisterCompleted;
        
        public event System.EventHandler<getDosNotionalRegisterCompletedEventArgs> getDosNotionalRegisterCompleted;
        
        /// <summary>
        /// This event and the next start with a capital letter, unlike the rest, so subscribers
        /// must match that exact spelling.
        /// </summary>
        public event System.EventHandler<GetNbfcLettersCompletedEventArgs> GetNbfcLettersCompleted;
        
        public event System.EventHandler<ExportNBFCPLedgeeRptCompletedEventArgs> ExportNBFCPLedgeeRptCompleted;
        
        public event System.EventHandler<getPOAIdeDosFileCompletedEventArgs> getPOAIdeDosFileCompleted;
        
        public event System.EventHandler<getPOAIdMasterCompletedEventArgs> getPOAIdMasterCompleted;
        
        public event System.EventHandler<getDosArbitrageSmryCompletedEventArgs> getDosArbitrageSmryCompleted;
        
        public event System.EventHandler<getDosActualProfitLossCompletedEventArgs> getDosActualProfitLossCompleted;
        
        public event System.EventHandler<getWindowRptdemattransCompletedEventArgs> getWindowRptdemattransCompleted;
        
        /// <summary>
        /// Adding another operation follows the same pattern: declare one more event here with its
        /// matching CompletedEventArgs type.
        /// </summary>
        public event System.EventHandler<getDosContractregisterCompletedEventArgs> getDosContractregisterCompleted;
    }
}
