namespace FenraTo.ReportProgressDuplexProxy {
    public partial class ReportProgressServiceClient : System.ServiceModel.DuplexClientBase<IReportProgressService>, IReportProgressService {
        private BeginOperationDelegate onBegingetCashSegmentDetailsPDFDelegate;
        
        private EndOperationDelegate onEndgetCashSegmentDetailsPDFDelegate;
        
        private System.Threading.SendOrPostCallback ongetCashSegmentDetailsPDFCompletedDelegate;
        
        private BeginOperationDelegate onBegingetClientTransDtlsPDFDelegate;
        
        private EndOperationDelegate onEndgetClientTransDtlsPDFDelegate;
        
        private System.Threading.SendOrPostCallback ongetClientTransDtlsPDFCompletedDelegate;
        
        private BeginOperationDelegate onBegingetNotionalProfitLossPDFDelegate;
        
        private EndOperationDelegate onEndgetNotionalProfitLossPDFDelegate;
        
        private System.Threading.SendOrPostCallback ongetNotionalProfitLossPDFCompletedDelegate;
        
        private BeginOperationDelegate onBegingetCashSegmentCostBasisPDFDelegate;
        
        private EndOperationDelegate onEndgetCashSegmentCostBasisPDFDelegate;
        
        private System.Threading.SendOrPostCallback ongetCashSegmentCostBasisPDFCompletedDelegate;
        
        private BeginOperationDelegate onBeginGeneratePdfDelegate;
        
        private EndOperationDelegate onEndGeneratePdfDelegate;
        
        private System.Threading.SendOrPostCallback onGeneratePdfCompletedDelegate;
        
        private BeginOperationDelegate onBeginGenerateConfirationPDFDelegate;
        
        private EndOperationDelegate onEndGenerateConfirationPDFDelegate;
        
        private System.Threading.SendOrPostCallback onGenerateConfirationPDFCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetFinanceDematReportPDFDelegate;
        
        private EndOperationDelegate onEndGetFinanceDematReportPDFDelegate;
        
        private System.Threading.SendOrPostCallback onGetFinanceDematReportPDFCompletedDelegate;
        
        private BeginOperationDelegate onBegingetInvoicenumberPDFDelegate;
        
        private EndOperationDelegate onEndgetInvoicenumberPDFDelegate;
        
        private System.Threading.SendOrPostCallback ongetInvoicenumberPDFCompletedDelegate;
        
        private BeginOperationDelegate onBegingetWeeklyLedgerPDFDelegate;
        
        private EndOperationDelegate onEndgetWeeklyLedgerPDFDelegate;
        
        private System.Threading.SendOrPostCallback ongetWeeklyLedgerPDFCompletedDelegate;
        
        private BeginOperationDelegate onBegingetSttcalculationPDFDelegate;
        
        private EndOperationDelegate onEndgetSttcalculationPDFDelegate;
        
        private System.Threading.SendOrPostCallback ongetSttcalculationPDFCompletedDelegate;
        
        private BeginOperationDelegate onBeginDashboardReportsDelegate;
        
        private EndOperationDelegate onEndDashboardReportsDelegate;
        
        private System.Threading.SendOrPostCallback onDashboardReportsCompletedDelegate;
        
        private BeginOperationDelegate onBeginGenerateClientBillPDFDelegate;
        
        private EndOperationDelegate onEndGenerateClientBillPDFDelegate;
        
        private System.Threading.SendOrPostCallback onGenerateClientBillPDFCompletedDelegate;
        
        private BeginOperationDelegate onBegingetDocumentDelegate;
        
        private EndOperationDelegate onEndgetDocumentDelegate;
        
        private System.Threading.SendOrPostCallback ongetDocumentCompletedDelegate;
        
        private BeginOperationDelegate onBegingetSuperSaverLetterDelegate;
        
        private EndOperationDelegate onEndgetSuperSaverLetterDelegate;
        
        private System.Threading.SendOrPostCallback ongetSuperSaverLetterCompletedDelegate;
        
        private BeginOperationDelegate onBegingetSubBrokerageDelegate;
        
        private EndOperationDelegate onEndgetSubBrokerageDelegate;
        
        private System.Threading.SendOrPostCallback ongetSubBrokerageCompletedDelegate;
        
        private BeginOperationDelegate onBegingetDocumentForAccClosingDelegate;
        
        private EndOperationDelegate onEndgetDocumentForAccClosingDelegate;
        
        private System.Threading.SendOrPostCallback ongetDocumentForAccClosingCompletedDelegate;
        
        private BeginOperationDelegate onBeginGenerateClientStockRegisterDelegate;
        
        private EndOperationDelegate onEndGenerateClientStockRegisterDelegate;
        
        private System.Threading.SendOrPostCallback onGenerateClientStockRegisterCompletedDelegate;
        
        private BeginOperationDelegate onBegingetWinInitialmarginDelegate;
        
        private EndOperationDelegate onEndgetWinInitialmarginDelegate;
        
        private System.Threading.SendOrPostCallback ongetWinInitialmarginCompletedDelegate;
        
        private BeginOperationDelegate onBegingetLedgerPdfDelegate;
        
        private EndOperationDelegate onEndgetLedgerPdfDelegate;
        
        private System.Threading.SendOrPostCallback ongetLedgerPdfCompletedDelegate;
        
        private BeginOperationDelegate onBegingetWindowRptdemattransDelegate;
        
        private EndOperationDelegate onEndgetWindowRptdemattransDelegate;
        
        private System.Threading.SendOrPostCallback ongetWindowRptdemattransCompletedDelegate;
        
        private BeginOperationDelegate onBegingetClientPledgePDFDelegate;
        
        private EndOperationDelegate onEndgetClientPledgePDFDelegate;
        
        private System.Threading.SendOrPostCallback ongetClientPledgePDFCompletedDelegate;
        
        private BeginOperationDelegate onBegingetDrCrDupDelegate;
        
        private EndOperationDelegate onEndgetDrCrDupDelegate;
        
        private System.Threading.SendOrPostCallback ongetDrCrDupCompletedDelegate;
        
        private BeginOperationDelegate onBegingetClientATGSDelegate;
        
        private EndOperationDelegate onEndgetClientATGSDelegate;
        
        private System.Threading.SendOrPostCallback ongetClientATGSCompletedDelegate;
        
        private BeginOperationDelegate onBegingetSebiMtfDelegate;
        
        private EndOperationDelegate onEndgetSebiMtfDelegate;
        
        private System.Threading.SendOrPostCallback ongetSebiMtfCompletedDelegate;
        
        private BeginOperationDelegate onBeginCheckDuplexServiceDelegate;
        
        private EndOperationDelegate onEndCheckDuplexServiceDelegate;
        
        private System.Threading.SendOrPostCallback onCheckDuplexServiceCompletedDelegate;
        
        private BeginOperationDelegate onBeginPoaBenimpoDelegate;
        
        private EndOperationDelegate onEndPoaBenimpoDelegate;
        
        private System.Threading.SendOrPostCallback onPoaBenimpoCompletedDelegate;
        
        private BeginOperationDelegate onBeginMyportfoliotransferDelegate;
        
        private EndOperationDelegate onEndMyportfoliotransferDelegate;
        
        private System.Threading.SendOrPostCallback onMyportfoliotransferCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetMasterFileTransmissionUpdateDelegate;
        
        private EndOperationDelegate onEndGetMasterFileTransmissionUpdateDelegate;
        
        private System.Threading.SendOrPostCallback onGetMasterFileTransmissionUpdateCompletedDelegate;
        
        private BeginOperationDelegate onBegingetNBFCLedgerStockPDFDelegate;
        
        private EndOperationDelegate onEndgetNBFCLedgerStockPDFDelegate;
        
        private System.Threading.SendOrPostCallback ongetNBFCLedgerStockPDFCompletedDelegate;
        
        private BeginOperationDelegate onBegingetNotinalPLEmailDelegate;
        
        private EndOperationDelegate onEndgetNotinalPLEmailDelegate;
        
        private System.Threading.SendOrPostCallback ongetNotinalPLEmailCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetTxnClientEmailDelegate;
        
        private EndOperationDelegate onEndGetTxnClientEmailDelegate;
        
        private System.Threading.SendOrPostCallback onGetTxnClientEmailCompletedDelegate;
        
        private BeginOperationDelegate onBeginBEFS_LinkDataUploadDelegate;
        
        private EndOperationDelegate onEndBEFS_LinkDataUploadDelegate;
        
        private System.Threading.SendOrPostCallback onBEFS_LinkDataUploadCompletedDelegate;
        
        private BeginOperationDelegate onBegingetOdinMarginUploadExportDelegate;
        
        private EndOperationDelegate onEndgetOdinMarginUploadExportDelegate;
        
        private System.Threading.SendOrPostCallback ongetOdinMarginUploadExportCompletedDelegate;
        
        private BeginOperationDelegate onBegingetVelvoroLettersDelegate;
        
        private EndOperationDelegate onEndgetVelvoroLettersDelegate;
        
        private System.Threading.SendOrPostCallback ongetVelvoroLettersCompletedDelegate;
        
        private BeginOperationDelegate onBeginDuplexMethodDelegate;
        
        private EndOperationDelegate onEndDuplexMethodDelegate;
        
        private System.Threading.SendOrPostCallback onDuplexMethodCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getCashSegmentDetailsPDFCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getClientTransDtlsPDFCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getNotionalProfitLossPDFCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getCashSegmentCostBasisPDFCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> GeneratePdfCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> GenerateConfirationPDFCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> GetFinanceDematReportPDFCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getInvoicenumberPDFCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getWeeklyLedgerPDFCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getSttcalculationPDFCompletedHandler;
        
        private System.EventHandler<DashboardReportsCompletedEventArgs> DashboardReportsCompletedHandler;
        
        private System.EventHandler<GenerateClientBillPDFCompletedEventArgs> GenerateClientBillPDFCompletedHandler;
        
        private System.EventHandler<getDocumentCompletedEventArgs> getDocumentCompletedHandler;
        
        private System.EventHandler<getSuperSaverLetterCompletedEventArgs> getSuperSaverLetterCompletedHandler;
        
        private System.EventHandler<getSubBrokerageCompletedEventArgs> getSubBrokerageCompletedHandler;
        
        private System.EventHandler<getDocumentForAccClosingCompletedEventArgs> getDocumentForAccClosingCompletedHandler;
        
        private System.EventHandler<GenerateClientStockRegisterCompletedEventArgs> GenerateClientStockRegisterCompletedHandler;
        
        private System.EventHandler<getWinInitialmarginCompletedEventArgs> getWinInitialmarginCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getLedgerPdfCompletedHandler;
        
        private System.EventHandler<getWindowRptdemattransCompletedEventArgs> getWindowRptdemattransCompletedHandler;
        
        private System.EventHandler<getClientPledgePDFCompletedEventArgs> getClientPledgePDFCompletedHandler;
        
        private System.EventHandler<getDrCrDupCompletedEventArgs> getDrCrDupCompletedHandler;
        
        private System.EventHandler<getClientATGSCompletedEventArgs> getClientATGSCompletedHandler;
        
        private System.EventHandler<getSebiMtfCompletedEventArgs> getSebiMtfCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CheckDuplexServiceCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> PoaBenimpoCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> MyportfoliotransferCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> GetMasterFileTransmissionUpdateCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getNBFCLedgerStockPDFCompletedHandler;
        
        private System.EventHandler<getNotinalPLEmailCompletedEventArgs> getNotinalPLEmailCompletedHandler;
        
        private System.EventHandler<GetTxnClientEmailCompletedEventArgs> GetTxnClientEmailCompletedHandler;
        
        private System.EventHandler<BEFS_LinkDataUploadCompletedEventArgs> BEFS_LinkDataUploadCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getOdinMarginUploadExportCompletedHandler;
        
        private System.EventHandler<getVelvoroLettersCompletedEventArgs> getVelvoroLettersCompletedHandler;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> DuplexMethodCompletedHandler;
        
        public ReportProgressServiceClient(System.ServiceModel.InstanceContext callbackInstance) : 
                base(callbackInstance) {
        }
        
        public ReportProgressServiceClient(System.ServiceModel.InstanceContext callbackInstance, string endpointConfigurationName) : 
                base(callbackInstance, endpointConfigurationName) {
        }
        
        public ReportProgressServiceClient(System.ServiceModel.InstanceContext callbackInstance, string endpointConfigurationName, string remoteAddress) : 
                base(callbackInstance, endpointConfigurationName, remoteAddress) {
        }
        
        public ReportProgressServiceClient(System.ServiceModel.InstanceContext callbackInstance, string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(callbackInstance, endpointConfigurationName, remoteAddress) {
        }
        
        public ReportProgressServiceClient(System.ServiceModel.InstanceContext callbackInstance, System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(callbackInstance, binding, remoteAddress) {
        }
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getCashSegmentDetailsPDFCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> current;
                current = this.getCashSegmentDetailsPDFCompletedHandler;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> expected;
                do {
                    expected = current;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> updated;
                    updated = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.getCashSegmentDetailsPDFCompletedHandler, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> current;
                current = this.getCashSegmentDetailsPDFCompletedHandler;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> expected;
                do {
                    expected = current;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> updated;
                    updated = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.getCashSegmentDetailsPDFCompletedHandler, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getClientTransDtlsPDFCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> current;
                current = this.getClientTransDtlsPDFCompletedHandler;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> expected;
                do {
                    expected = current;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> updated;
                    updated = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.getClientTransDtlsPDFCompletedHandler, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> current;
                current = this.getClientTransDtlsPDFCompletedHandler;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> expected;
                do {
                    expected = current;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> updated;
                    updated = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.getClientTransDtlsPDFCompletedHandler, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getNotionalProfitLossPDFCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> current;
                current = this.getNotionalProfitLossPDFCompletedHandler;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> expected;
                do {
                    expected = current;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> updated;
                    updated = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.getNotionalProfitLossPDFCompletedHandler, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> current;
                current = this.getNotionalProfitLossPDFCompletedHandler;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> expected;
                do {
                    expected = current;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> updated;
                    updated = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.getNotionalProfitLossPDFCompletedHandler, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getCashSegmentCostBasisPDFCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> current;
                current = this.getCashSegmentCostBasisPDFCompletedHandler;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> expected;
                do {
                    expected = current;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> updated;
                    updated = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.getCashSegmentCostBasisPDFCompletedHandler, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> current;
                current = this.getCashSegmentCostBasisPDFCompletedHandler;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> expected;
                do {
                    expected = current;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> updated;
                    updated = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(expected, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this.getCashSegmentCostBasisPDFCompletedHandler, updated, expected);
                }
                while ((object.ReferenceEquals(current, expected) == false));
            }
        }
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> GeneratePdfCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> GenerateConfirationPDFCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> GetFinanceDematReportPDFCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getInvoicenumberPDFCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getWeeklyLedgerPDFCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getSttcalculationPDFCompleted;
    }
}
