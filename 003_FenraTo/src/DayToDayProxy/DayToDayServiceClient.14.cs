namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        
        /// <remarks/>
        public event System.EventHandler<ImportUpdateCompletedEventArgs> ImportUpdateCompleted {
            add { AddCompletedHandler(ref abko, value); }
            remove { RemoveCompletedHandler(ref abko, value); }
        }

        /// <remarks/>
        public event System.EventHandler<getColCashEquilanDetailsCompletedEventArgs> getColCashEquilanDetailsCompleted {
            add { AddCompletedHandler(ref abkp, value); }
            remove { RemoveCompletedHandler(ref abkp, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<ColCashEquilanGridDetailsCompletedEventArgs> ColCashEquilanGridDetailsCompleted {
            add { AddCompletedHandler(ref abkq, value); }
            remove { RemoveCompletedHandler(ref abkq, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<UpdCashEquApprlCompletedEventArgs> UpdCashEquApprlCompleted {
            add { AddCompletedHandler(ref abkr, value); }
            remove { RemoveCompletedHandler(ref abkr, value); }
        }

        /// <remarks/>
        public event System.EventHandler<getCompanyDetailsCompletedEventArgs> getCompanyDetailsCompleted {
            add { AddCompletedHandler(ref abks, value); }
            remove { RemoveCompletedHandler(ref abks, value); }
        }

        /// <remarks/>
        public event System.EventHandler<InstXLSGetClientCompletedEventArgs> InstXLSGetClientCompleted {
            add { AddCompletedHandler(ref abkt, value); }
            remove { RemoveCompletedHandler(ref abkt, value); }
        }

        /// <remarks/>
        public event System.EventHandler<InstexcelreportCompletedEventArgs> InstexcelreportCompleted {
            add { AddCompletedHandler(ref abku, value); }
            remove { RemoveCompletedHandler(ref abku, value); }
        }

        /// <remarks/>
        public event System.EventHandler<getFIIXLSFamilyMasterCompletedEventArgs> getFIIXLSFamilyMasterCompleted {
            add { AddCompletedHandler(ref abkv, value); }
            remove { RemoveCompletedHandler(ref abkv, value); }
        }

        /// <remarks/>
        public event System.EventHandler<getSmsMasterDtlsCompletedEventArgs> getSmsMasterDtlsCompleted {
            add { AddCompletedHandler(ref abkw, value); }
            remove { RemoveCompletedHandler(ref abkw, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<getSmsClientDtlsCompletedEventArgs> getSmsClientDtlsCompleted {
            add { AddCompletedHandler(ref abkx, value); }
            remove { RemoveCompletedHandler(ref abkx, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<GenerateSmsChargesCompletedEventArgs> GenerateSmsChargesCompleted {
            add { AddCompletedHandler(ref abky, value); }
            remove { RemoveCompletedHandler(ref abky, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetFirmNUmberCompletedEventArgs> GetFirmNUmberCompleted {
            add { AddCompletedHandler(ref abkz, value); }
            remove { RemoveCompletedHandler(ref abkz, value); }
        }

        /// <remarks/>
        public event System.EventHandler<getNBFCtoSecuritiesDetailsCompletedEventArgs> getNBFCtoSecuritiesDetailsCompleted {
            add { AddCompletedHandler(ref abla, value); }
            remove { RemoveCompletedHandler(ref abla, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<getNBFCtoSecuritiesDetailsFilterCompletedEventArgs> getNBFCtoSecuritiesDetailsFilterCompleted {
            add { AddCompletedHandler(ref ablb, value); }
            remove { RemoveCompletedHandler(ref ablb, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetNBFCtoSecurityCompletedEventArgs> GetNBFCtoSecurityCompleted {
            add { AddCompletedHandler(ref ablc, value); }
            remove { RemoveCompletedHandler(ref ablc, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<insertNBFCtoSecurityCompletedEventArgs> insertNBFCtoSecurityCompleted {
            add { AddCompletedHandler(ref abld, value); }
            remove { RemoveCompletedHandler(ref abld, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<GetChequeDDCompletedEventArgs> GetChequeDDCompleted {
            add { AddCompletedHandler(ref able, value); }
            remove { RemoveCompletedHandler(ref able, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<AuditReceiptRequestCompletedEventArgs> AuditReceiptRequestCompleted {
            add { AddCompletedHandler(ref ablf, value); }
            remove { RemoveCompletedHandler(ref ablf, value); }
        }

        /// <remarks/>
        public event System.EventHandler<ChangeDeliveryStatusCompletedEventArgs> ChangeDeliveryStatusCompleted {
            add { AddCompletedHandler(ref ablg, value); }
            remove { RemoveCompletedHandler(ref ablg, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<getClientdefaulterCompletedEventArgs> getClientdefaulterCompleted {
            add { AddCompletedHandler(ref ablh, value); }
            remove { RemoveCompletedHandler(ref ablh, value); }
        }
        
        /// <remarks/>
        public event System.EventHandler<updateDefTagCompletedEventArgs> updateDefTagCompleted {
            add { AddCompletedHandler(ref abli, value); }
            remove { RemoveCompletedHandler(ref abli, value); }
        }

        /// <remarks/>
        public event System.EventHandler<getShortMarginCliCompletedEventArgs> getShortMarginCliCompleted {
            add { AddCompletedHandler(ref ablj, value); }
            remove { RemoveCompletedHandler(ref ablj, value); }
        }
    }
}
