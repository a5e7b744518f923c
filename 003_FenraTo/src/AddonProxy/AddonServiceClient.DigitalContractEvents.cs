#pragma warning disable 1591

namespace FenraTo.AddonProxy {
    using System;
    
    
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<FenraTo.AddonProxy.AddonService>, FenraTo.AddonProxy.AddonService {
        
        /// <summary>
        /// These are field-like events, so any of them is null until something subscribes, and code
        /// that raises one has to check for null first.
        /// </summary>
        public event System.EventHandler<GetCompanyMastertDetailsCompletedEventArgs> GetCompanyMastertDetailsCompleted;
        
        public event System.EventHandler<GetReportSettingsCompletedEventArgs> GetReportSettingsCompleted;
        
        /// <summary>
        /// This event uses the base AsyncCompletedEventArgs, so it exposes only Error, Cancelled
        /// and UserState and has no result value, unlike its neighbours.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateSelectedTemplateCompleted;
        
        public event System.EventHandler<GetAllTemplatesCompletedEventArgs> GetAllTemplatesCompleted;
        
        public event System.EventHandler<LD_GetNorkomMastCompletedEventArgs> LD_GetNorkomMastCompleted;
        
        public event System.EventHandler<getNorkomMasterDetailsCompletedEventArgs> getNorkomMasterDetailsCompleted;
        
        public event System.EventHandler<getMasterDetailsCompletedEventArgs> getMasterDetailsCompleted;
        
        public event System.EventHandler<fnClientValidateCompletedEventArgs> fnClientValidateCompleted;
        
        public event System.EventHandler<getClientDetailsCompletedEventArgs> getClientDetailsCompleted;
        
        public event System.EventHandler<getChequeDetailsCompletedEventArgs> getChequeDetailsCompleted;
        
        public event System.EventHandler<getClientFilterCompletedEventArgs> getClientFilterCompleted;
        
        public event System.EventHandler<UpdateAutoCashBankCompletedEventArgs> UpdateAutoCashBankCompleted;
        
        public event System.EventHandler<getDigitalContractCompletedEventArgs> getDigitalContractCompleted;
        
        public event System.EventHandler<getDigitalContractClientCompletedEventArgs> getDigitalContractClientCompleted;
        
        /// <summary>
        /// Each event has its own args type, so a handler is bound to exactly one operation's
        /// result shape.
        /// </summary>
        public event System.EventHandler<DigtalContractCompletedEventArgs> DigtalContractCompleted;
        
        public event System.EventHandler<DigtalContractSaveCompletedEventArgs> DigtalContractSaveCompleted;
        
        public event System.EventHandler<CommonRolesDetailsCompletedEventArgs> CommonRolesDetailsCompleted;
        
        public event System.EventHandler<SPBulkVouchDelCompletedEventArgs> SPBulkVouchDelCompleted;
        
        public event System.EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs> PaymentRequest_Britevan_ClientListCompleted;
        
        public event System.EventHandler<PaymentRequest_BritevanCompletedEventArgs> PaymentRequest_BritevanCompleted;
        
        public event System.EventHandler<ExecYearSpanreverseCompletedEventArgs> ExecYearSpanreverseCompleted;
        
        public event System.EventHandler<getChqRetDetailsCompletedEventArgs> getChqRetDetailsCompleted;
        
        /// <summary>
        /// Adding an operation means declaring its event here with a matching args type.
        /// </summary>
        public event System.EventHandler<getStatusMemoDetailsCompletedEventArgs> getStatusMemoDetailsCompleted;
    }
}

#pragma warning restore 1591
