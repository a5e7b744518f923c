namespace FenraTo.DayToDayProxy {
    /// <remarks/>
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <remarks/>
        public event System.EventHandler<GetFooterDetailCompletedEventArgs> GetFooterDetailCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SaveFooterDetailCompletedEventArgs> SaveFooterDetailCompleted;
        
        /// <remarks/>
        public event System.EventHandler<UpdateFooterDetailCompletedEventArgs> UpdateFooterDetailCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetLayoutNameCompletedEventArgs> GetLayoutNameCompleted;
        
        /// <remarks/>
        public event System.EventHandler<DeleteFooterDetailCompletedEventArgs> DeleteFooterDetailCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FillBeneficaryChargesCompletedEventArgs> FillBeneficaryChargesCompleted;
        
        /// <remarks/>
        public event System.EventHandler<BookTypeCodeCompletedEventArgs> BookTypeCodeCompleted;
        
        /// <remarks/>
        public event System.EventHandler<NoDeliveryInfoCompletedEventArgs> NoDeliveryInfoCompleted;
        
        /// <remarks/>
        public event System.EventHandler<UpdateDelMarkingCompletedEventArgs> UpdateDelMarkingCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetCllistTableCompletedEventArgs> GetCllistTableCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetTranasactionDataCompletedEventArgs> GetTranasactionDataCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SetDeleteTransactionCompletedEventArgs> SetDeleteTransactionCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getBrTrnClientlisttableCompletedEventArgs> getBrTrnClientlisttableCompleted;
        
        /// <remarks/>
        public event System.EventHandler<CheckActiveInactiveClientsCompletedEventArgs> CheckActiveInactiveClientsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetBrTransCompletedEventArgs> GetBrTransCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getclientnetrateCompletedEventArgs> getclientnetrateCompleted;
        
        /// <remarks/>
        public event System.EventHandler<ClientradesforbrtrfCompletedEventArgs> ClientradesforbrtrfCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetDematShareClientListCompletedEventArgs> GetDematShareClientListCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetDematTransactionforDeleteCompletedEventArgs> GetDematTransactionforDeleteCompleted;
        
        /// <remarks/>
        public event System.EventHandler<DeleteDematShareDeltionFileCompletedEventArgs> DeleteDematShareDeltionFileCompleted;
        
        /// <remarks/>
        public event System.EventHandler<getPhysicalSharesForDeleteCompletedEventArgs> getPhysicalSharesForDeleteCompleted;
        
        /// <remarks/>
        public event System.EventHandler<setPhysicaltradesfordeleteCompletedEventArgs> setPhysicaltradesfordeleteCompleted;
    }
}
