/*
 * Declares completion events on the service client, one per report, fund, exchange or layout
 * operation, each with its own typed event-args class. The events are field-like, so each starts
 * null and keeps a delegate list that subscribers change with += and -=. The class is partial,
 * derives from ClientBase over the service contract and implements that contract, so these events
 * join the client's other members in one type.
 */
namespace FenraTo.MISReportProxy {
    using System;
    using System.ServiceModel;
    using System.CodeDom.Compiler;
    using System.Collections.Generic;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MISReportProxy.MISReportsService>, FenraTo.MISReportProxy.MISReportsService {
        
        /// <summary>
        /// The delegate type is EventHandler&lt;T&gt;, so a handler must take an object sender and
        /// exactly this args class.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs> getClientLedgerAndStockClearanceDetailsCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs> fundsecflushoutCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.fundsecannexureCompletedEventArgs> fundsecannexureCompleted;
        
        /// <summary>
        /// Flush-out for a client has its own event and args type, separate from the fund flush-out
        /// event above, so a handler on one is not called for the other.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs> clifundsecflushoutCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs> findemexportCompleted;
        
        /// <summary>
        /// This export event is distinct from findemexportCompleted, and its args type differs too.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs> BradeLinfindemexportCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs> lastchequenoAndShowCashCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.getLetterThemeCompletedEventArgs> getLetterThemeCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsCompletedEventArgs> getExchangeDetailsCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs> getExchangeDetailsWithBookTypeCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.FinDemExportProgressCompletedEventArgs> FinDemExportProgressCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.GetLayoutCompletedEventArgs> GetLayoutCompleted;
        
        /// <summary>
        /// Layout and layout-stream results come through separate events, so a caller wanting both
        /// must subscribe to both.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.GetLayoutStreamCompletedEventArgs> GetLayoutStreamCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.SaveLayoutCompletedEventArgs> SaveLayoutCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.UpdateLayoutCompletedEventArgs> UpdateLayoutCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.DeleteLayoutCompletedEventArgs> DeleteLayoutCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs> SaveMailBodyCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.InsertClientTransferCompletedEventArgs> InsertClientTransferCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs> FambrokmthCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs> RobrokmthCompleted;
        
        public event System.EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs> getMisMasterDetailsCompleted;
        
        /// <summary>
        /// Grid layouts have their own event, apart from the plain GetLayout and GetLayoutStream
        /// events.
        /// </summary>
        public event System.EventHandler<FenraTo.MISReportProxy.GetLayoutGridCompletedEventArgs> GetLayoutGridCompleted;
    }
}
