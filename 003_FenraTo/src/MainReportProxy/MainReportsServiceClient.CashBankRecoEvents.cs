/*
 * Declares, on one part of the client class for the reports service, public events whose handlers
 * each receive their own event-args type, covering demat, brokerage, sauda, daily transaction,
 * cash and bank statement, bank reconciliation and cash-bank log register operations. This part
 * holds no logic; it only supplies subscription points for callers, which other parts of the
 * partial class may raise.
 */
using System;
using System.ServiceModel;
using System.CodeDom.Compiler;
namespace FenraTo.MainReportProxy {
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        /// <summary>
        /// A field-like event is null until a handler is added with +=, so any code raising it must
        /// check for null first.
        /// </summary>
        public event System.EventHandler<getDematregisterCompletedEventArgs> getDematregisterCompleted;
        
        public event System.EventHandler<getDosDematregisterCompletedEventArgs> getDosDematregisterCompleted;
        
        public event System.EventHandler<getBrokerageCompletedEventArgs> getBrokerageCompleted;
        
        public event System.EventHandler<getDosSaudaregisterCompletedEventArgs> getDosSaudaregisterCompleted;
        
        public event System.EventHandler<getDailyTransactionDosCompletedEventArgs> getDailyTransactionDosCompleted;
        
        public event System.EventHandler<LDSave_DematPenToInProcCompletedEventArgs> LDSave_DematPenToInProcCompleted;
        
        public event System.EventHandler<getCashBankStatDetailCompletedEventArgs> getCashBankStatDetailCompleted;
        
        public event System.EventHandler<getCashBankStatRefreshCompletedEventArgs> getCashBankStatRefreshCompleted;
        
        public event System.EventHandler<getDosCBankStatementCompletedEventArgs> getDosCBankStatementCompleted;
        
        public event System.EventHandler<getBankRecoClientCompletedEventArgs> getBankRecoClientCompleted;
        
        public event System.EventHandler<getBankrecoCompletedEventArgs> getBankrecoCompleted;
        
        public event System.EventHandler<getDosBankrecoCompletedEventArgs> getDosBankrecoCompleted;
        
        public event System.EventHandler<getCashBankRegiCompletedEventArgs> getCashBankRegiCompleted;
        
        public event System.EventHandler<getcashbankdetailsCompletedEventArgs> getcashbankdetailsCompleted;
        
        public event System.EventHandler<getcashbankDosCompletedEventArgs> getcashbankDosCompleted;
        
        public event System.EventHandler<UpdateProcessGridCompletedEventArgs> UpdateProcessGridCompleted;
        
        public event System.EventHandler<getDosBankrecoSummaryCompletedEventArgs> getDosBankrecoSummaryCompleted;
        
        public event System.EventHandler<getBankrecoSummaryDetailsCompletedEventArgs> getBankrecoSummaryDetailsCompleted;
        
        public event System.EventHandler<getCashBankLOGRegiDeatilsCompletedEventArgs> getCashBankLOGRegiDeatilsCompleted;
        
        /// <summary>
        /// Callers subscribe by this exact member name, so renaming it breaks every += site that
        /// uses it.
        /// </summary>
        public event System.EventHandler<getCashCankLOGregRefreshCompletedEventArgs> getCashCankLOGregRefreshCompleted;
    }
}
