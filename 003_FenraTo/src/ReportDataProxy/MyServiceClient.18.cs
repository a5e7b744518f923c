#pragma warning disable 1591

namespace FenraTo.ReportDataProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        public event System.EventHandler<SebiMTFDatFilesCompletedEventArgs> SebiMTFDatFilesCompleted;

        public event System.EventHandler<getEmailReportCompletedEventArgs> getEmailReportCompleted;

        public event System.EventHandler<getNBFCLedgerStockCompletedEventArgs> getNBFCLedgerStockCompleted;

        public event System.EventHandler<getCashDerFinPortRptCompletedEventArgs> getCashDerFinPortRptCompleted;

        public event System.EventHandler<getWinActualprofitloss4PreviewCompletedEventArgs> getWinActualprofitloss4PreviewCompleted;

        public event System.EventHandler<getNSDLVoucherDetailsCompletedEventArgs> getNSDLVoucherDetailsCompleted;

        public new void Abort() {
        }

        public void BillSummary1Async(string tcBackend, int tnDatasessionid, string tcDbfalias, int tnIncludejv, int tnAngleselection, string tcBillsumfilter, string tcLedgersumfilter, System.DateTime tdLedgerdate, int tnClearbalance, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.BillSummary1Async(tcBackend, tnDatasessionid, tcDbfalias, tnIncludejv, tnAngleselection, tcBillsumfilter, tcLedgersumfilter, tdLedgerdate, tnClearbalance, tdTransactiondate).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<BillSummary1CompletedEventArgs> handler = this.BillSummary1Completed;
                if (handler != null) {
                    handler(this, new BillSummary1CompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void SaveReportTemplateAsync(Model.Login.ReportSetting objReport, string Name, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.SaveReportTemplateAsync(objReport, Name).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<SaveReportTemplateCompletedEventArgs> handler = this.SaveReportTemplateCompleted;
                if (handler != null) {
                    handler(this, new SaveReportTemplateCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void BillSummaryAsync(string tcBackend, int tnDatasessionid, string tcDbfalias, int tnIncludejv, int tnAngleselection, string tcBillsumfilter, string tcLedgersumfilter, System.DateTime tdLedgerdate, int tnClearbalance, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.BillSummaryAsync(tcBackend, tnDatasessionid, tcDbfalias, tnIncludejv, tnAngleselection, tcBillsumfilter, tcLedgersumfilter, tdLedgerdate, tnClearbalance, tdTransactiondate).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<BillSummaryCompletedEventArgs> handler = this.BillSummaryCompleted;
                if (handler != null) {
                    handler(this, new BillSummaryCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetConfirmReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetConfirmReportNameAsync(objNotionalProfitLoss).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetConfirmReportNameCompletedEventArgs> handler = this.GetConfirmReportNameCompleted;
                if (handler != null) {
                    handler(this, new GetConfirmReportNameCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetNotionalReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetNotionalReportNameAsync(objNotionalProfitLoss).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetNotionalReportNameCompletedEventArgs> handler = this.GetNotionalReportNameCompleted;
                if (handler != null) {
                    handler(this, new GetNotionalReportNameCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetNotionalEmailSendAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetNotionalEmailSendAsync(objNotionalProfitLoss).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetNotionalEmailSendCompletedEventArgs> handler = this.GetNotionalEmailSendCompleted;
                if (handler != null) {
                    handler(this, new GetNotionalEmailSendCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetTxnClientEmailSendAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetTxnClientEmailSendAsync(objNotionalProfitLoss).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetTxnClientEmailSendCompletedEventArgs> handler = this.GetTxnClientEmailSendCompleted;
                if (handler != null) {
                    handler(this, new GetTxnClientEmailSendCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void ExportNotionalProfitLossRptAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.ExportNotionalProfitLossRptAsync(objNotionalProfitLoss).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<ExportNotionalProfitLossRptCompletedEventArgs> handler = this.ExportNotionalProfitLossRptCompleted;
                if (handler != null) {
                    handler(this, new ExportNotionalProfitLossRptCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetTxnReportNameAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetTxnReportNameAsync(objNotionalProfitLoss).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetTxnReportNameCompletedEventArgs> handler = this.GetTxnReportNameCompleted;
                if (handler != null) {
                    handler(this, new GetTxnReportNameCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void ExporttransactionRptAsync(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.ExporttransactionRptAsync(objNotionalProfitLoss).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<ExporttransactionRptCompletedEventArgs> handler = this.ExporttransactionRptCompleted;
                if (handler != null) {
                    handler(this, new ExporttransactionRptCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetBrokTallyReportNameAsync(Model.BrokTallyCriteria objBrokTallyCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetBrokTallyReportNameAsync(objBrokTallyCriteria).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetBrokTallyReportNameCompletedEventArgs> handler = this.GetBrokTallyReportNameCompleted;
                if (handler != null) {
                    handler(this, new GetBrokTallyReportNameCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void getFinStatmntDatFilesAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, string tcFileLocation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getFinStatmntDatFilesAsync(objFinanceFilterCriteria, objFinanceGridCriteria, tcFileLocation).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getFinStatmntDatFilesCompletedEventArgs> handler = this.getFinStatmntDatFilesCompleted;
                if (handler != null) {
                    handler(this, new getFinStatmntDatFilesCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetFinancialReportNameAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, bool IsLedgerTableUsed, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetFinancialReportNameAsync(objFinanceFilterCriteria, objFinanceGridCriteria, IsLedgerTableUsed).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetFinancialReportNameCompletedEventArgs> handler = this.GetFinancialReportNameCompleted;
                if (handler != null) {
                    handler(this, new GetFinancialReportNameCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetFinancialReportNameOrgAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetFinancialReportNameOrgAsync(objFinanceFilterCriteria, objFinanceGridCriteria).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetFinancialReportNameOrgCompletedEventArgs> handler = this.GetFinancialReportNameOrgCompleted;
                if (handler != null) {
                    handler(this, new GetFinancialReportNameOrgCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void ExportFinancialReportAsync(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.ExportFinancialReportAsync(objFinanceFilterCriteria, objFinanceGridCriteria).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<ExportFinancialReportCompletedEventArgs> handler = this.ExportFinancialReportCompleted;
                if (handler != null) {
                    handler(this, new ExportFinancialReportCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void getLedgerPdfAsync(System.Collections.Generic.List<string> _FileList, System.Collections.Generic.List<string> _Param, byte[] bytesFin, byte[] bytesFinCri, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getLedgerPdfAsync(_FileList, _Param, bytesFin, bytesFinCri).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getLedgerPdfCompletedEventArgs> handler = this.getLedgerPdfCompleted;
                if (handler != null) {
                    handler(this, new getLedgerPdfCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void getBritevanFinancialstatementPDFAsync(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getBritevanFinancialstatementPDFAsync(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getBritevanFinancialstatementPDFCompletedEventArgs> handler = this.getBritevanFinancialstatementPDFCompleted;
                if (handler != null) {
                    handler(this, new getBritevanFinancialstatementPDFCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void getBritevanGlobalCashfostatementPDFAsync(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getBritevanGlobalCashfostatementPDFAsync(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getBritevanGlobalCashfostatementPDFCompletedEventArgs> handler = this.getBritevanGlobalCashfostatementPDFCompleted;
                if (handler != null) {
                    handler(this, new getBritevanGlobalCashfostatementPDFCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void getBritevanContractFilePDFAsync(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, int tnCommodityMergedContract, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getBritevanContractFilePDFAsync(tcClientcode, tdStartdate, tdEnddate, p_UserName, p_Password, p_DataString, p_FirmNumber, p_FinancialYear, tnCommodityMergedContract).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getBritevanContractFilePDFCompletedEventArgs> handler = this.getBritevanContractFilePDFCompleted;
                if (handler != null) {
                    handler(this, new getBritevanContractFilePDFCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetProbableShortageReportAsync(Model.ShortageDeliveryEntity objShortageDeliveryEntity, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetProbableShortageReportAsync(objShortageDeliveryEntity).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetProbableShortageReportCompletedEventArgs> handler = this.GetProbableShortageReportCompleted;
                if (handler != null) {
                    handler(this, new GetProbableShortageReportCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetShortageReportNameAsync(Model.ShortageDeliveryEntity objShortageDeliveryEntity, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetShortageReportNameAsync(objShortageDeliveryEntity).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetShortageReportNameCompletedEventArgs> handler = this.GetShortageReportNameCompleted;
                if (handler != null) {
                    handler(this, new GetShortageReportNameCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void RefreshBenChgParamAsync(Model.BenCharParam vBenCharParam, string cOptionName, string LDDalvezoBranch, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    base.Channel.RefreshBenChgParamAsync(vBenCharParam, cOptionName, LDDalvezoBranch).Wait();
                    results = new object[0];
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<RefreshBenChgParamCompletedEventArgs> handler = this.RefreshBenChgParamCompleted;
                if (handler != null) {
                    handler(this, new RefreshBenChgParamCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void BenChgCSVAsync(string CsvFileName, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.BenChgCSVAsync(CsvFileName, OptionName).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<BenChgCSVCompletedEventArgs> handler = this.BenChgCSVCompleted;
                if (handler != null) {
                    handler(this, new BenChgCSVCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetBenificiaryClientPDFAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, string filename, int clientWise, string Address1, string address2, string cBothSide, bool bBenToPool, bool bOffMkt, bool bIntSettle, System.DateTime tdEntryDate, System.Collections.Generic.List<Model.dpChargesOffSet> ListCode, string RangeType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetBenificiaryClientPDFAsync(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, cBothSide, bBenToPool, bOffMkt, bIntSettle, tdEntryDate, ListCode, RangeType).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetBenificiaryClientPDFCompletedEventArgs> handler = this.GetBenificiaryClientPDFCompleted;
                if (handler != null) {
                    handler(this, new GetBenificiaryClientPDFCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetSpaninterestcalculationPDFAsync(string firm, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, double tnChargeabove, string telnoFen, string filename, int clientWise, string Address1, string address2, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetSpaninterestcalculationPDFAsync(firm, tdStartdate, tdEnddate, tnCreditInterest, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tnChargeabove, telnoFen, filename, clientWise, Address1, address2).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetSpaninterestcalculationPDFCompletedEventArgs> handler = this.GetSpaninterestcalculationPDFCompleted;
                if (handler != null) {
                    handler(this, new GetSpaninterestcalculationPDFCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetPayoutInstructionAsync(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetPayoutInstructionAsync(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetPayoutInstructionCompletedEventArgs> handler = this.GetPayoutInstructionCompleted;
                if (handler != null) {
                    handler(this, new GetPayoutInstructionCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void getPayoutInstructionDosFileAsync(string _listFileName, string Depositor, string DPID, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcAction, string vuserState, bool ExtraBlankLine, bool DpName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getPayoutInstructionDosFileAsync(_listFileName, Depositor, DPID, ExecutionDate, cOutputFileName, tnNoOfCopies, tcAction, vuserState, ExtraBlankLine, DpName).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getPayoutInstructionDosFileCompletedEventArgs> handler = this.getPayoutInstructionDosFileCompleted;
                if (handler != null) {
                    handler(this, new getPayoutInstructionDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetActualDematDataAsync(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetActualDematDataAsync(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetActualDematDataCompletedEventArgs> handler = this.GetActualDematDataCompleted;
                if (handler != null) {
                    handler(this, new GetActualDematDataCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void getActualDematDataDosFileAsync(string _listFileName, string Depositor, string DPID, string CMCLIENTID, string MarketType, System.DateTime ExecutionDate, string ForLast, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, bool ExtraBlankLine, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getActualDematDataDosFileAsync(_listFileName, Depositor, DPID, CMCLIENTID, MarketType, ExecutionDate, ForLast, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, ExtraBlankLine).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getActualDematDataDosFileCompletedEventArgs> handler = this.getActualDematDataDosFileCompleted;
                if (handler != null) {
                    handler(this, new getActualDematDataDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void GetInterSettlementTransferAsync(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.GetInterSettlementTransferAsync(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<GetInterSettlementTransferCompletedEventArgs> handler = this.GetInterSettlementTransferCompleted;
                if (handler != null) {
                    handler(this, new GetInterSettlementTransferCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void getInterSettlementDosFileAsync(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getInterSettlementDosFileAsync(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getInterSettlementDosFileCompletedEventArgs> handler = this.getInterSettlementDosFileCompleted;
                if (handler != null) {
                    handler(this, new getInterSettlementDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void getAMLDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getAMLDosFileAsync(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getAMLDosFileCompletedEventArgs> handler = this.getAMLDosFileCompleted;
                if (handler != null) {
                    handler(this, new getAMLDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void getChequeDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getChequeDosFileAsync(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getChequeDosFileCompletedEventArgs> handler = this.getChequeDosFileCompleted;
                if (handler != null) {
                    handler(this, new getChequeDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }

        public void getCTCLDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                object[] results = null;
                System.Exception error = null;
                try {
                    results = new object[] { base.Channel.getCTCLDosFileAsync(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction).Result };
                }
                catch (System.Exception ex) {
                    error = ex;
                }
                System.EventHandler<getCTCLDosFileCompletedEventArgs> handler = this.getCTCLDosFileCompleted;
                if (handler != null) {
                    handler(this, new getCTCLDosFileCompletedEventArgs(results, error, false, userState));
                }
            });
        }
    }
}
#pragma warning restore 1591
