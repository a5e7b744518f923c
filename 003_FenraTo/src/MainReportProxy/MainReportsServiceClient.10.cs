namespace FenraTo.MainReportProxy {
    using System;
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        private System.EventHandler<ChequedetailsCompletedEventArgs> ChequedetailsCompleted_Field;
        
        private System.EventHandler<ChequeexportCompletedEventArgs> ChequeexportCompleted_Field;
        
        private System.EventHandler<createChequeZipCompletedEventArgs> createChequeZipCompleted_Field;
        
        private System.EventHandler<getChequeDetailsCompletedEventArgs> getChequeDetailsCompleted_Field;
        
        private System.EventHandler<PrintCompletedEventArgs> PrintCompleted_Field;
        
        private System.EventHandler<getPhysicalregisterCompletedEventArgs> getPhysicalregisterCompleted_Field;
        
        private System.EventHandler<getMargindetailsCompletedEventArgs> getMargindetailsCompleted_Field;
        
        private System.EventHandler<getDosMarginCompletedEventArgs> getDosMarginCompleted_Field;
        
        private System.EventHandler<getFundReleaseClientCompletedEventArgs> getFundReleaseClientCompleted_Field;
        
        private System.EventHandler<getImageSEBICompletedEventArgs> getImageSEBICompleted_Field;
        
        private System.EventHandler<getBouncedRecordsPDFCompletedEventArgs> getBouncedRecordsPDFCompleted_Field;
        
        private System.EventHandler<getBranchCodeCompletedEventArgs> getBranchCodeCompleted_Field;
        
        private System.EventHandler<getclientlistMainReportCompletedEventArgs> getclientlistMainReportCompleted_Field;
        
        private System.EventHandler<getSMSDetailsCompletedEventArgs> getSMSDetailsCompleted_Field;
        
        private System.EventHandler<DosSMSDetailsCompletedEventArgs> DosSMSDetailsCompleted_Field;
        
        private System.EventHandler<getZonalCompairDetailCompletedEventArgs> getZonalCompairDetailCompleted_Field;
        
        private System.EventHandler<getbrokdatecompareCompletedEventArgs> getbrokdatecompareCompleted_Field;
        
        private System.EventHandler<getdosbrokdatecompareCompletedEventArgs> getdosbrokdatecompareCompleted_Field;
        
        private System.EventHandler<NbfcctrlCompletedEventArgs> NbfcctrlCompleted_Field;
        
        private System.EventHandler<DosNbfcctrlCompletedEventArgs> DosNbfcctrlCompleted_Field;
        
        private System.EventHandler<GetIvrMasterDetailsCompletedEventArgs> GetIvrMasterDetailsCompleted_Field;
        
        private System.EventHandler<DematreversalCompletedEventArgs> DematreversalCompleted_Field;
        
        private System.EventHandler<SaveDematreversalCompletedEventArgs> SaveDematreversalCompleted_Field;
        
        public event System.EventHandler<ChequedetailsCompletedEventArgs> ChequedetailsCompleted {
            add {
                System.EventHandler<ChequedetailsCompletedEventArgs> handler;
                handler = this.ChequedetailsCompleted_Field;
                System.EventHandler<ChequedetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<ChequedetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<ChequedetailsCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.ChequedetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<ChequedetailsCompletedEventArgs> handler;
                handler = this.ChequedetailsCompleted_Field;
                System.EventHandler<ChequedetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<ChequedetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<ChequedetailsCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.ChequedetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<ChequeexportCompletedEventArgs> ChequeexportCompleted {
            add {
                System.EventHandler<ChequeexportCompletedEventArgs> handler;
                handler = this.ChequeexportCompleted_Field;
                System.EventHandler<ChequeexportCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<ChequeexportCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<ChequeexportCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.ChequeexportCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<ChequeexportCompletedEventArgs> handler;
                handler = this.ChequeexportCompleted_Field;
                System.EventHandler<ChequeexportCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<ChequeexportCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<ChequeexportCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.ChequeexportCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<createChequeZipCompletedEventArgs> createChequeZipCompleted {
            add {
                System.EventHandler<createChequeZipCompletedEventArgs> handler;
                handler = this.createChequeZipCompleted_Field;
                System.EventHandler<createChequeZipCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<createChequeZipCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<createChequeZipCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.createChequeZipCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<createChequeZipCompletedEventArgs> handler;
                handler = this.createChequeZipCompleted_Field;
                System.EventHandler<createChequeZipCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<createChequeZipCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<createChequeZipCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.createChequeZipCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getChequeDetailsCompletedEventArgs> getChequeDetailsCompleted {
            add {
                System.EventHandler<getChequeDetailsCompletedEventArgs> handler;
                handler = this.getChequeDetailsCompleted_Field;
                System.EventHandler<getChequeDetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getChequeDetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getChequeDetailsCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getChequeDetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getChequeDetailsCompletedEventArgs> handler;
                handler = this.getChequeDetailsCompleted_Field;
                System.EventHandler<getChequeDetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getChequeDetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getChequeDetailsCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getChequeDetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<PrintCompletedEventArgs> PrintCompleted {
            add {
                System.EventHandler<PrintCompletedEventArgs> handler;
                handler = this.PrintCompleted_Field;
                System.EventHandler<PrintCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<PrintCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<PrintCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.PrintCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<PrintCompletedEventArgs> handler;
                handler = this.PrintCompleted_Field;
                System.EventHandler<PrintCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<PrintCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<PrintCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.PrintCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getPhysicalregisterCompletedEventArgs> getPhysicalregisterCompleted {
            add {
                System.EventHandler<getPhysicalregisterCompletedEventArgs> handler;
                handler = this.getPhysicalregisterCompleted_Field;
                System.EventHandler<getPhysicalregisterCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getPhysicalregisterCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getPhysicalregisterCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getPhysicalregisterCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getPhysicalregisterCompletedEventArgs> handler;
                handler = this.getPhysicalregisterCompleted_Field;
                System.EventHandler<getPhysicalregisterCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getPhysicalregisterCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getPhysicalregisterCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getPhysicalregisterCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getMargindetailsCompletedEventArgs> getMargindetailsCompleted {
            add {
                System.EventHandler<getMargindetailsCompletedEventArgs> handler;
                handler = this.getMargindetailsCompleted_Field;
                System.EventHandler<getMargindetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getMargindetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getMargindetailsCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getMargindetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getMargindetailsCompletedEventArgs> handler;
                handler = this.getMargindetailsCompleted_Field;
                System.EventHandler<getMargindetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getMargindetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getMargindetailsCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getMargindetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getDosMarginCompletedEventArgs> getDosMarginCompleted {
            add {
                System.EventHandler<getDosMarginCompletedEventArgs> handler;
                handler = this.getDosMarginCompleted_Field;
                System.EventHandler<getDosMarginCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getDosMarginCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getDosMarginCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getDosMarginCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getDosMarginCompletedEventArgs> handler;
                handler = this.getDosMarginCompleted_Field;
                System.EventHandler<getDosMarginCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getDosMarginCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getDosMarginCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getDosMarginCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getFundReleaseClientCompletedEventArgs> getFundReleaseClientCompleted {
            add {
                System.EventHandler<getFundReleaseClientCompletedEventArgs> handler;
                handler = this.getFundReleaseClientCompleted_Field;
                System.EventHandler<getFundReleaseClientCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getFundReleaseClientCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getFundReleaseClientCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getFundReleaseClientCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getFundReleaseClientCompletedEventArgs> handler;
                handler = this.getFundReleaseClientCompleted_Field;
                System.EventHandler<getFundReleaseClientCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getFundReleaseClientCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getFundReleaseClientCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getFundReleaseClientCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getImageSEBICompletedEventArgs> getImageSEBICompleted {
            add {
                System.EventHandler<getImageSEBICompletedEventArgs> handler;
                handler = this.getImageSEBICompleted_Field;
                System.EventHandler<getImageSEBICompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getImageSEBICompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getImageSEBICompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getImageSEBICompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getImageSEBICompletedEventArgs> handler;
                handler = this.getImageSEBICompleted_Field;
                System.EventHandler<getImageSEBICompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getImageSEBICompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getImageSEBICompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getImageSEBICompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getBouncedRecordsPDFCompletedEventArgs> getBouncedRecordsPDFCompleted {
            add {
                System.EventHandler<getBouncedRecordsPDFCompletedEventArgs> handler;
                handler = this.getBouncedRecordsPDFCompleted_Field;
                System.EventHandler<getBouncedRecordsPDFCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getBouncedRecordsPDFCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getBouncedRecordsPDFCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getBouncedRecordsPDFCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getBouncedRecordsPDFCompletedEventArgs> handler;
                handler = this.getBouncedRecordsPDFCompleted_Field;
                System.EventHandler<getBouncedRecordsPDFCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getBouncedRecordsPDFCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getBouncedRecordsPDFCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getBouncedRecordsPDFCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getBranchCodeCompletedEventArgs> getBranchCodeCompleted {
            add {
                System.EventHandler<getBranchCodeCompletedEventArgs> handler;
                handler = this.getBranchCodeCompleted_Field;
                System.EventHandler<getBranchCodeCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getBranchCodeCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getBranchCodeCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getBranchCodeCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getBranchCodeCompletedEventArgs> handler;
                handler = this.getBranchCodeCompleted_Field;
                System.EventHandler<getBranchCodeCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getBranchCodeCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getBranchCodeCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getBranchCodeCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getclientlistMainReportCompletedEventArgs> getclientlistMainReportCompleted {
            add {
                System.EventHandler<getclientlistMainReportCompletedEventArgs> handler;
                handler = this.getclientlistMainReportCompleted_Field;
                System.EventHandler<getclientlistMainReportCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getclientlistMainReportCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getclientlistMainReportCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getclientlistMainReportCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getclientlistMainReportCompletedEventArgs> handler;
                handler = this.getclientlistMainReportCompleted_Field;
                System.EventHandler<getclientlistMainReportCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getclientlistMainReportCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getclientlistMainReportCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getclientlistMainReportCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getSMSDetailsCompletedEventArgs> getSMSDetailsCompleted {
            add {
                System.EventHandler<getSMSDetailsCompletedEventArgs> handler;
                handler = this.getSMSDetailsCompleted_Field;
                System.EventHandler<getSMSDetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getSMSDetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getSMSDetailsCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getSMSDetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getSMSDetailsCompletedEventArgs> handler;
                handler = this.getSMSDetailsCompleted_Field;
                System.EventHandler<getSMSDetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getSMSDetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getSMSDetailsCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getSMSDetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<DosSMSDetailsCompletedEventArgs> DosSMSDetailsCompleted {
            add {
                System.EventHandler<DosSMSDetailsCompletedEventArgs> handler;
                handler = this.DosSMSDetailsCompleted_Field;
                System.EventHandler<DosSMSDetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<DosSMSDetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<DosSMSDetailsCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.DosSMSDetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<DosSMSDetailsCompletedEventArgs> handler;
                handler = this.DosSMSDetailsCompleted_Field;
                System.EventHandler<DosSMSDetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<DosSMSDetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<DosSMSDetailsCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.DosSMSDetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getZonalCompairDetailCompletedEventArgs> getZonalCompairDetailCompleted {
            add {
                System.EventHandler<getZonalCompairDetailCompletedEventArgs> handler;
                handler = this.getZonalCompairDetailCompleted_Field;
                System.EventHandler<getZonalCompairDetailCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getZonalCompairDetailCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getZonalCompairDetailCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getZonalCompairDetailCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getZonalCompairDetailCompletedEventArgs> handler;
                handler = this.getZonalCompairDetailCompleted_Field;
                System.EventHandler<getZonalCompairDetailCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getZonalCompairDetailCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getZonalCompairDetailCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getZonalCompairDetailCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getbrokdatecompareCompletedEventArgs> getbrokdatecompareCompleted {
            add {
                System.EventHandler<getbrokdatecompareCompletedEventArgs> handler;
                handler = this.getbrokdatecompareCompleted_Field;
                System.EventHandler<getbrokdatecompareCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getbrokdatecompareCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getbrokdatecompareCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getbrokdatecompareCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getbrokdatecompareCompletedEventArgs> handler;
                handler = this.getbrokdatecompareCompleted_Field;
                System.EventHandler<getbrokdatecompareCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getbrokdatecompareCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getbrokdatecompareCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getbrokdatecompareCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<getdosbrokdatecompareCompletedEventArgs> getdosbrokdatecompareCompleted {
            add {
                System.EventHandler<getdosbrokdatecompareCompletedEventArgs> handler;
                handler = this.getdosbrokdatecompareCompleted_Field;
                System.EventHandler<getdosbrokdatecompareCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getdosbrokdatecompareCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getdosbrokdatecompareCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getdosbrokdatecompareCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<getdosbrokdatecompareCompletedEventArgs> handler;
                handler = this.getdosbrokdatecompareCompleted_Field;
                System.EventHandler<getdosbrokdatecompareCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<getdosbrokdatecompareCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<getdosbrokdatecompareCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.getdosbrokdatecompareCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<NbfcctrlCompletedEventArgs> NbfcctrlCompleted {
            add {
                System.EventHandler<NbfcctrlCompletedEventArgs> handler;
                handler = this.NbfcctrlCompleted_Field;
                System.EventHandler<NbfcctrlCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<NbfcctrlCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<NbfcctrlCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.NbfcctrlCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<NbfcctrlCompletedEventArgs> handler;
                handler = this.NbfcctrlCompleted_Field;
                System.EventHandler<NbfcctrlCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<NbfcctrlCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<NbfcctrlCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.NbfcctrlCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<DosNbfcctrlCompletedEventArgs> DosNbfcctrlCompleted {
            add {
                System.EventHandler<DosNbfcctrlCompletedEventArgs> handler;
                handler = this.DosNbfcctrlCompleted_Field;
                System.EventHandler<DosNbfcctrlCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<DosNbfcctrlCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<DosNbfcctrlCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.DosNbfcctrlCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<DosNbfcctrlCompletedEventArgs> handler;
                handler = this.DosNbfcctrlCompleted_Field;
                System.EventHandler<DosNbfcctrlCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<DosNbfcctrlCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<DosNbfcctrlCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.DosNbfcctrlCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<GetIvrMasterDetailsCompletedEventArgs> GetIvrMasterDetailsCompleted {
            add {
                System.EventHandler<GetIvrMasterDetailsCompletedEventArgs> handler;
                handler = this.GetIvrMasterDetailsCompleted_Field;
                System.EventHandler<GetIvrMasterDetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<GetIvrMasterDetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<GetIvrMasterDetailsCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetIvrMasterDetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<GetIvrMasterDetailsCompletedEventArgs> handler;
                handler = this.GetIvrMasterDetailsCompleted_Field;
                System.EventHandler<GetIvrMasterDetailsCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<GetIvrMasterDetailsCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<GetIvrMasterDetailsCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.GetIvrMasterDetailsCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<DematreversalCompletedEventArgs> DematreversalCompleted {
            add {
                System.EventHandler<DematreversalCompletedEventArgs> handler;
                handler = this.DematreversalCompleted_Field;
                System.EventHandler<DematreversalCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<DematreversalCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<DematreversalCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.DematreversalCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<DematreversalCompletedEventArgs> handler;
                handler = this.DematreversalCompleted_Field;
                System.EventHandler<DematreversalCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<DematreversalCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<DematreversalCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.DematreversalCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
        
        public event System.EventHandler<SaveDematreversalCompletedEventArgs> SaveDematreversalCompleted {
            add {
                System.EventHandler<SaveDematreversalCompletedEventArgs> handler;
                handler = this.SaveDematreversalCompleted_Field;
                System.EventHandler<SaveDematreversalCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<SaveDematreversalCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<SaveDematreversalCompletedEventArgs>)(System.Delegate.Combine(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.SaveDematreversalCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
            remove {
                System.EventHandler<SaveDematreversalCompletedEventArgs> handler;
                handler = this.SaveDematreversalCompleted_Field;
                System.EventHandler<SaveDematreversalCompletedEventArgs> prev;
                do {
                    prev = handler;
                    System.EventHandler<SaveDematreversalCompletedEventArgs> newValue;
                    newValue = ((System.EventHandler<SaveDematreversalCompletedEventArgs>)(System.Delegate.Remove(prev, value)));
                    handler = System.Threading.Interlocked.CompareExchange(ref this.SaveDematreversalCompleted_Field, newValue, prev);
                }
                while (((object)handler != (object)prev));
            }
        }
    }
}
