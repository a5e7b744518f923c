namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<FenraTo.ReportDataProxy.MyService>, FenraTo.ReportDataProxy.MyService {
        private System.EventHandler<BillSummary1CompletedEventArgs> BillSummary1CompletedEventHandler;

        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getNotionalCompletedEventHandler;

        private System.EventHandler<BillSummaryCompletedEventArgs> BillSummaryCompletedEventHandler;

        private System.EventHandler<GetConfirmReportNameCompletedEventArgs> GetConfirmReportNameCompletedEventHandler;

        private System.EventHandler<GetNotionalReportNameCompletedEventArgs> GetNotionalReportNameCompletedEventHandler;

        private System.EventHandler<GetNotionalEmailSendCompletedEventArgs> GetNotionalEmailSendCompletedEventHandler;

        private System.EventHandler<GetTxnClientEmailSendCompletedEventArgs> GetTxnClientEmailSendCompletedEventHandler;

        private System.EventHandler<ExportNotionalProfitLossRptCompletedEventArgs> ExportNotionalProfitLossRptCompletedEventHandler;

        private System.EventHandler<GetTxnReportNameCompletedEventArgs> GetTxnReportNameCompletedEventHandler;

        private System.EventHandler<ExporttransactionRptCompletedEventArgs> ExporttransactionRptCompletedEventHandler;

        private System.EventHandler<GetBrokTallyReportNameCompletedEventArgs> GetBrokTallyReportNameCompletedEventHandler;

        private System.EventHandler<getFinStatmntDatFilesCompletedEventArgs> getFinStatmntDatFilesCompletedEventHandler;

        private System.EventHandler<GetFinancialReportNameCompletedEventArgs> GetFinancialReportNameCompletedEventHandler;

        private System.EventHandler<GetFinancialReportNameOrgCompletedEventArgs> GetFinancialReportNameOrgCompletedEventHandler;

        private System.EventHandler<ExportFinancialReportCompletedEventArgs> ExportFinancialReportCompletedEventHandler;

        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> getFinancialstatementPDFCompletedEventHandler;

        private System.EventHandler<getBritevanFinancialstatementPDFCompletedEventArgs> getBritevanFinancialstatementPDFCompletedEventHandler;

        private System.EventHandler<getBritevanGlobalCashfostatementPDFCompletedEventArgs> getBritevanGlobalCashfostatementPDFCompletedEventHandler;

        private System.EventHandler<getBritevanContractFilePDFCompletedEventArgs> getBritevanContractFilePDFCompletedEventHandler;

        private System.EventHandler<GetProbableShortageReportCompletedEventArgs> GetProbableShortageReportCompletedEventHandler;

        private System.EventHandler<GetShortageReportNameCompletedEventArgs> GetShortageReportNameCompletedEventHandler;

        private System.EventHandler<RefreshBenChgParamCompletedEventArgs> RefreshBenChgParamCompletedEventHandler;

        private System.EventHandler<BenChgCSVCompletedEventArgs> BenChgCSVCompletedEventHandler;

        private System.EventHandler<GetBenificiaryClientPDFCompletedEventArgs> GetBenificiaryClientPDFCompletedEventHandler;

        private System.EventHandler<GetSpaninterestcalculationPDFCompletedEventArgs> GetSpaninterestcalculationPDFCompletedEventHandler;

        private System.EventHandler<GetPayoutInstructionCompletedEventArgs> GetPayoutInstructionCompletedEventHandler;

        private System.EventHandler<getPayoutInstructionDosFileCompletedEventArgs> getPayoutInstructionDosFileCompletedEventHandler;

        private System.EventHandler<GetActualDematDataCompletedEventArgs> GetActualDematDataCompletedEventHandler;

        private System.EventHandler<getActualDematDataDosFileCompletedEventArgs> getActualDematDataDosFileCompletedEventHandler;

        private System.EventHandler<GetInterSettlementTransferCompletedEventArgs> GetInterSettlementTransferCompletedEventHandler;

        private System.EventHandler<getInterSettlementDosFileCompletedEventArgs> getInterSettlementDosFileCompletedEventHandler;

        private System.EventHandler<getAMLDosFileCompletedEventArgs> getAMLDosFileCompletedEventHandler;

        private System.EventHandler<getChequeDosFileCompletedEventArgs> getChequeDosFileCompletedEventHandler;

        private System.EventHandler<getCTCLDosFileCompletedEventArgs> getCTCLDosFileCompletedEventHandler;

        private System.EventHandler<getMVMDosFileCompletedEventArgs> getMVMDosFileCompletedEventHandler;

        private System.EventHandler<getHolidayDosFileCompletedEventArgs> getHolidayDosFileCompletedEventHandler;

        private System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompletedEventHandler;

        private System.EventHandler<getNotesDosFileCompletedEventArgs> getNotesDosFileCompletedEventHandler;

        private System.EventHandler<getPledgeeDosFileCompletedEventArgs> getPledgeeDosFileCompletedEventHandler;

        private System.EventHandler<getPledgeeMasterCompletedEventArgs> getPledgeeMasterCompletedEventHandler;

        private System.EventHandler<getRiskProfileDosFileCompletedEventArgs> getRiskProfileDosFileCompletedEventHandler;

        private System.EventHandler<OpeningLetterCompletedEventArgs> OpeningLetterCompletedEventHandler;

        private System.EventHandler<OpeningLetterDosFileCompletedEventArgs> OpeningLetterDosFileCompletedEventHandler;

        private System.EventHandler<GetSegmentClosureListCompletedEventArgs> GetSegmentClosureListCompletedEventHandler;

        private System.EventHandler<SegmentClosureDosFileCompletedEventArgs> SegmentClosureDosFileCompletedEventHandler;

        private System.EventHandler<getFinancialsummaryCompletedEventArgs> getFinancialsummaryCompletedEventHandler;

        private System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs> getcurrentandfuturedrcrCompletedEventHandler;

        private System.EventHandler<getExchangewisedrcrCompletedEventArgs> getExchangewisedrcrCompletedEventHandler;

        private System.EventHandler<getMultiFirmTrialCompletedEventArgs> getMultiFirmTrialCompletedEventHandler;

        private System.EventHandler<getFinforSummaryCompletedEventArgs> getFinforSummaryCompletedEventHandler;

        private System.EventHandler<derpossummaryCompletedEventArgs> derpossummaryCompletedEventHandler;

        private System.EventHandler<getDpDetailsCompletedEventArgs> getDpDetailsCompletedEventHandler;

        private System.EventHandler<SpaninterestcalculationCompletedEventArgs> SpaninterestcalculationCompletedEventHandler;

        private System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs> SpaninterestcalculationCSVCompletedEventHandler;

        private System.EventHandler<GetUltimateReportNameCompletedEventArgs> GetUltimateReportNameCompletedEventHandler;

        private System.EventHandler<ExportUltimateRptCompletedEventArgs> ExportUltimateRptCompletedEventHandler;

        private System.EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs> GetGlobalDelSharesReportNameCompletedEventHandler;

        private System.EventHandler<GetGlobalDelSharesRptCompletedEventArgs> GetGlobalDelSharesRptCompletedEventHandler;

        private System.EventHandler<GetNormalDepositoryCompletedEventArgs> GetNormalDepositoryCompletedEventHandler;

        private System.EventHandler<GetNormalDepositoryDosFileCompletedEventArgs> GetNormalDepositoryDosFileCompletedEventHandler;

        private System.EventHandler<GetPoolToPrincipalCompletedEventArgs> GetPoolToPrincipalCompletedEventHandler;

        private System.EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs> GetPoolToPrincipalDosFileCompletedEventHandler;

        private System.EventHandler<GetActualTransferCompletedEventArgs> GetActualTransferCompletedEventHandler;

        private System.EventHandler<GetActualTransferDosFileCompletedEventArgs> GetActualTransferDosFileCompletedEventHandler;

        private System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs> GetPoaToNbfcInstructionCompletedEventHandler;

        private System.EventHandler<BentoclientInstructionaddCompletedEventArgs> BentoclientInstructionaddCompletedEventHandler;

        private System.EventHandler<GetDosCommodityTurnOverCompletedEventArgs> GetDosCommodityTurnOverCompletedEventHandler;

        private System.EventHandler<GetDosCommoditySpecificCompletedEventArgs> GetDosCommoditySpecificCompletedEventHandler;

        private System.EventHandler<getScheduleCompletedEventArgs> getScheduleCompletedEventHandler;

        private System.EventHandler<getBalanceSheetCompletedEventArgs> getBalanceSheetCompletedEventHandler;

        private System.EventHandler<getProfitlossCompletedEventArgs> getProfitlossCompletedEventHandler;

        private System.EventHandler<getDosProfitlossCompletedEventArgs> getDosProfitlossCompletedEventHandler;

        private System.EventHandler<getUpFrontMarginCompletedEventArgs> getUpFrontMarginCompletedEventHandler;

        private System.EventHandler<getCourierRegisterCompletedEventArgs> getCourierRegisterCompletedEventHandler;

        private System.EventHandler<getDosCourierRegisterCompletedEventArgs> getDosCourierRegisterCompletedEventHandler;

        private System.EventHandler<getDosUpFrontMarginCompletedEventArgs> getDosUpFrontMarginCompletedEventHandler;

        private System.EventHandler<getVoucherdetailsCompletedEventArgs> getVoucherdetailsCompletedEventHandler;

        private System.EventHandler<getHighLowChequeDtlsCompletedEventArgs> getHighLowChequeDtlsCompletedEventHandler;

        private System.EventHandler<getDosJournalVoucherDetailsCompletedEventArgs> getDosJournalVoucherDetailsCompletedEventHandler;

        private System.EventHandler<getJournalVoucherCompletedEventArgs> getJournalVoucherCompletedEventHandler;

        private System.EventHandler<getDosJournalVoucherCompletedEventArgs> getDosJournalVoucherCompletedEventHandler;

        private System.EventHandler<getForm10dbDatFilesCompletedEventArgs> getForm10dbDatFilesCompletedEventHandler;

        private System.EventHandler<getSTTClientListCompletedEventArgs> getSTTClientListCompletedEventHandler;

        private System.EventHandler<getSttcalculationCompletedEventArgs> getSttcalculationCompletedEventHandler;

        private System.EventHandler<GetDosSTTAnnexurePrintOutCompletedEventArgs> GetDosSTTAnnexurePrintOutCompletedEventHandler;

        private System.EventHandler<GetFinanceDematReportCompletedEventArgs> GetFinanceDematReportCompletedEventHandler;

        private System.EventHandler<GetDosExchangeObligationCompletedEventArgs> GetDosExchangeObligationCompletedEventHandler;

        private System.EventHandler<GetDosNormalBrokerageCompletedEventArgs> GetDosNormalBrokerageCompletedEventHandler;

        private System.EventHandler<GetMarginDosDeclarationCompletedEventArgs> GetMarginDosDeclarationCompletedEventHandler;

        private System.EventHandler<GetDosFamilyMasterCompletedEventArgs> GetDosFamilyMasterCompletedEventHandler;

        private System.EventHandler<GetDosSubFamilyMasterCompletedEventArgs> GetDosSubFamilyMasterCompletedEventHandler;

        private System.EventHandler<GetDosSetupAccountsMasterCompletedEventArgs> GetDosSetupAccountsMasterCompletedEventHandler;

        private System.EventHandler<GetDosDeliveryBrokerageCompletedEventArgs> GetDosDeliveryBrokerageCompletedEventHandler;

        private System.EventHandler<GetDosBrokerageSharingCompletedEventArgs> GetDosBrokerageSharingCompletedEventHandler;

        private System.EventHandler<GetDosDealerMasterCompletedEventArgs> GetDosDealerMasterCompletedEventHandler;

        private System.EventHandler<GetDosCashCompanyMasterCompletedEventArgs> GetDosCashCompanyMasterCompletedEventHandler;

        private System.EventHandler<GetDosTerminalBrokerageCompletedEventArgs> GetDosTerminalBrokerageCompletedEventHandler;

        private System.EventHandler<GetDosCarryForwardBrokerageCompletedEventArgs> GetDosCarryForwardBrokerageCompletedEventHandler;

        private System.EventHandler<GetDosTurnOverBrokerageCompletedEventArgs> GetDosTurnOverBrokerageCompletedEventHandler;

        private System.EventHandler<GetDosClientScripBrokerageCompletedEventArgs> GetDosClientScripBrokerageCompletedEventHandler;

        private System.EventHandler<GetDosOptionWriterBrokerageCompletedEventArgs> GetDosOptionWriterBrokerageCompletedEventHandler;

        private System.EventHandler<GetDosConsolidatedScripBrokerageCompletedEventArgs> GetDosConsolidatedScripBrokerageCompletedEventHandler;

        private System.EventHandler<GetDosClientControlCompletedEventArgs> GetDosClientControlCompletedEventHandler;

        private System.EventHandler<GetTurnoverCompletedEventArgs> GetTurnoverCompletedEventHandler;

        private System.Collections.Generic.List<string> RoleButton = new System.Collections.Generic.List<string>();
        
        private string[] RoleButtonArrey = null;
        
        private bool TwoTier = ((App)System.Windows.Application.Current).TwoTier;
        
        private Model.modUser CurrentUserObj = new Model.modUser() 
                {
                    UserName = ((App)System.Windows.Application.Current).gcUserid,
                    DataString = ((App)System.Windows.Application.Current).gcDataString,
                    Password = ((App)System.Windows.Application.Current).gcUserPass,
                    FirmNumber = ((App)System.Windows.Application.Current).gcFirmnumber,
                    FinancialYear = ((App)System.Windows.Application.Current).gcFinancialYear,
                    CINNumber = CurrentCompany.CiNumber,
                    BranchID = CurrentCompany.BranchId,
                    CompanyAddress1 = CurrentCompany.address1,
                    CompanyAddress2 = CurrentCompany.address2,
                    TelnoFen = CurrentCompany.Telnofen,
                    FromEmailAddress = "",
                    FromEmailDisplayName = "",
                    OleClass = CurrentUser.OleClass
                };
        
        private System.EventHandler<getCrossmonthCompletedEventArgs> GetCrossmonthCompletedEventHandler;

        private System.EventHandler<getExtraLeviesCompletedEventArgs> GetExtraLeviesCompletedEventHandler;

        private System.EventHandler<GetBeneficiaryToClientCompletedEventArgs> GetBeneficiaryToClientCompletedEventHandler;

        private System.EventHandler<getBenToPoolDosFileCompletedEventArgs> getBenToPoolDosFileCompletedEventHandler;

        private System.EventHandler<GetBenToPoolExportCompletedEventArgs> GetBenToPoolExportCompletedEventHandler;

        private System.EventHandler<bentopoolnotionalCompletedEventArgs> bentopoolnotionalCompletedEventHandler;

        private System.EventHandler<GetDeliveryPositinDetCompletedEventArgs> GetDeliveryPositinDetCompletedEventHandler;

        private System.EventHandler<getDelPosDosFileCompletedEventArgs> getDelPosDosFileCompletedEventHandler;

        private System.EventHandler<DosDelBrokChkFileCreationCompletedEventArgs> DosDelBrokChkFileCreationCompletedEventHandler;

        private System.EventHandler<getDeliverybrokeragecheckCompletedEventArgs> getDeliverybrokeragecheckCompletedEventHandler;

        private System.EventHandler<LiquidationletterCompletedEventArgs> LiquidationletterCompletedEventHandler;

        private System.EventHandler<Liquidationletter_WPFCompletedEventArgs> Liquidationletter_wpfCompletedEventHandler;

        private System.EventHandler<GetLiqLayoutDetailCompletedEventArgs> GetLiqLayoutDetailCompletedEventHandler;

        private System.EventHandler<GetLiqLayoutDetail_WPFCompletedEventArgs> GetLiqLayoutDetail_wpfCompletedEventHandler;

        private System.EventHandler<SendLiquidationLetterMailCompletedEventArgs> SendLiquidationLetterMailCompletedEventHandler;

        private System.EventHandler<GetExContractprintCompletedEventArgs> GetExContractprintCompletedEventHandler;

        private System.EventHandler<GetCashEquivalentsCompletedEventArgs> GetCashEquivalentsCompletedEventHandler;

        private System.EventHandler<getCollateralRegisterPrintCompletedEventArgs> getCollateralRegisterPrintCompletedEventHandler;

        private System.EventHandler<GetDosOpbalMasterCompletedEventArgs> GetDosOpbalMasterCompletedEventHandler;

        private System.EventHandler<getcashbankdetailsCompletedEventArgs> getcashbankdetailsCompletedEventHandler;

        private System.EventHandler<getDosNarrMastCompletedEventArgs> getDosNarrMastCompletedEventHandler;

        private System.EventHandler<getBrokerageCompletedEventArgs> getBrokerageCompletedEventHandler;

        private System.EventHandler<getNbfcExpoCompletedEventArgs> getNbfcExpoCompletedEventHandler;

        private System.EventHandler<GetCashSegmentReportCompletedEventArgs> GetCashSegmentReportCompletedEventHandler;

        private System.EventHandler<getCashSegmentDetailsCompletedEventArgs> getCashSegmentDetailsCompletedEventHandler;

        private System.EventHandler<ExportNetPositionRptCompletedEventArgs> ExportNetPositionRptCompletedEventHandler;

        private System.EventHandler<CostBaseEtrPdfCompletedEventArgs> CostBaseEtrPdfCompletedEventHandler;

        private System.EventHandler<getCashSegmentCostBasisRptCompletedEventArgs> getCashSegmentCostBasisRptCompletedEventHandler;

        private System.EventHandler<getClientBillRptCompletedEventArgs> getClientBillRptCompletedEventHandler;

        private System.EventHandler<ExportClientBillRptCompletedEventArgs> ExportClientBillRptCompletedEventHandler;

        private System.EventHandler<GetClientBillDatFilesCompletedEventArgs> GetClientBillDatFilesCompletedEventHandler;

        private System.EventHandler<GetClientBillDatDownloadCompletedEventArgs> GetClientBillDatDownloadCompletedEventHandler;

        private System.EventHandler<getClientBillExportListCompletedEventArgs> getClientBillExportListCompletedEventHandler;

        private System.EventHandler<GetClientBillEntireBillRptCompletedEventArgs> GetClientBillEntireBillRptCompletedEventHandler;

        private System.EventHandler<GetClientBillDosReportCompletedEventArgs> GetClientBillDosReportCompletedEventHandler;

        private System.EventHandler<GetDosCTCLTerminalCompletedEventArgs> GetDosCTCLTerminalCompletedEventHandler;

        private System.EventHandler<getDosInstMastCompletedEventArgs> getDosInstMastCompletedEventHandler;

        private System.EventHandler<getBranchwiseExpenseCompletedEventArgs> getBranchwiseExpenseCompletedEventHandler;

        private System.EventHandler<GetDosSlipMasterCompletedEventArgs> GetDosSlipMasterCompletedEventHandler;

        private System.EventHandler<getEmailFaxAutomateGridCompletedEventArgs> getEmailFaxAutomateGridCompletedEventHandler;

        private System.EventHandler<getDosBankrecoCompletedEventArgs> getDosBankrecoCompletedEventHandler;

        private System.EventHandler<getDosBankrecoSummaryCompletedEventArgs> getDosBankrecoSummaryCompletedEventHandler;

        private System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs> getDosCashbankcheckermakerCompletedEventHandler;

        private System.EventHandler<getCashBankLOGReportCompletedEventArgs> getCashBankLOGReportCompletedEventHandler;

        private System.EventHandler<getDosCBankStatementCompletedEventArgs> getDosCBankStatementCompletedEventHandler;

        private System.EventHandler<getDosReportJournalvoucherCompletedEventArgs> getDosReportJournalvoucherCompletedEventHandler;

        private System.EventHandler<GetDosISINMasterCompletedEventArgs> GetDosISINMasterCompletedEventHandler;

        private System.EventHandler<getDerivativeDosFileCompletedEventArgs> getDerivativeDosFileCompletedEventHandler;

        private System.EventHandler<GetDerivativeMarketLoadCompletedEventArgs> GetDerivativeMarketLoadCompletedEventHandler;

        private System.EventHandler<GetSpanMarginReportNameCompletedEventArgs> GetSpanMarginReportNameCompletedEventHandler;

        private System.EventHandler<ExportSpanMarginRptCompletedEventArgs> ExportSpanMarginRptCompletedEventHandler;

        private System.EventHandler<getDosSaudaregisterCompletedEventArgs> getDosSaudaregisterCompletedEventHandler;

        private System.EventHandler<getDosReportSettelmentMasterCompletedEventArgs> getDosReportSettelmentMasterCompletedEventHandler;

        private System.EventHandler<getDuplicateIDCompletedEventArgs> getDuplicateIDCompletedEventHandler;

        private System.EventHandler<getStockLimitViolationCompletedEventArgs> getStockLimitViolationCompletedEventHandler;

        private System.EventHandler<DownloadPDFCompletedEventArgs> DownloadPDFCompletedEventHandler;

        private System.EventHandler<getBulkdealdetailsCompletedEventArgs> getBulkdealdetailsCompletedEventHandler;

        private System.EventHandler<getBulkdealdetailsDosFileCompletedEventArgs> getBulkdealdetailsDosFileCompletedEventHandler;

        private System.EventHandler<MergedContractCompletedEventArgs> MergedContractCompletedEventHandler;

        private System.EventHandler<GenerateEntirePdfCompletedEventArgs> GenerateEntirePdfCompletedEventHandler;

        private System.EventHandler<MarginDeclEntirePDFCompletedEventArgs> MarginDeclEntirePDFCompletedEventHandler;

        private System.EventHandler<getWeeklyLedgerEntirePDFCompletedEventArgs> getWeeklyLedgerEntirePDFCompletedEventHandler;

        private System.EventHandler<CreateZipCompletedEventArgs> CreateZipCompletedEventHandler;

        private System.EventHandler<StockRegisterDataCompletedEventArgs> StockRegisterDataCompletedEventHandler;

        private System.EventHandler<DosStockRegisterCompletedEventArgs> DosStockRegisterCompletedEventHandler;

        private System.EventHandler<GenerateClientStockRegisterCompletedEventArgs> GenerateClientStockRegisterCompletedEventHandler;

        private System.EventHandler<GetDosDirectClientMasterCompletedEventArgs> GetDosDirectClientMasterCompletedEventHandler;

        private System.EventHandler<WinReportUserCompletedEventArgs> WinReportUserCompletedEventHandler;

        private System.EventHandler<WinReportGroupAuditCompletedEventArgs> WinReportGroupAuditCompletedEventHandler;

        private System.EventHandler<WinReportProfileAuditCompletedEventArgs> WinReportProfileAuditCompletedEventHandler;

        private System.EventHandler<WinRepoProfileDetailsCompletedEventArgs> WinRepoProfileDetailsCompletedEventHandler;

        private System.EventHandler<WinUserAuditRepDeatailsCompletedEventArgs> WinUserAuditRepDeatailsCompletedEventHandler;

        private System.EventHandler<GroupAuditWinReportCompletedEventArgs> GroupAuditWinReportCompletedEventHandler;

        private System.EventHandler<WinRepUserLoginCompletedEventArgs> WinRepUserLoginCompletedEventHandler;

        private System.EventHandler<billplusfinanceCompletedEventArgs> billplusfinanceCompletedEventHandler;

        private System.EventHandler<getBillFinancialFileCompletedEventArgs> getBillFinancialFileCompletedEventHandler;

        private System.EventHandler<StampChargesCompletedEventArgs> StampChargesCompletedEventHandler;

        private System.EventHandler<statestampchargesjvCompletedEventArgs> statestampchargesjvCompletedEventHandler;

        private System.EventHandler<getCashSegmentFileCompletedEventArgs> getCashSegmentFileCompletedEventHandler;

        private System.EventHandler<getExciseTaxPayableCompletedEventArgs> getExciseTaxPayableCompletedEventHandler;

        private System.EventHandler<getExciseFileCompletedEventArgs> getExciseFileCompletedEventHandler;

        private System.EventHandler<getGSTTaxPayableCompletedEventArgs> getGSTTaxPayableCompletedEventHandler;

        private System.EventHandler<getGSTTaxExportCompletedEventArgs> getGSTTaxExportCompletedEventHandler;

        private System.EventHandler<getPercOfExchTurnCompletedEventArgs> getPercOfExchTurnCompletedEventHandler;

        private System.EventHandler<getDOSPercOfExchCompletedEventArgs> getDOSPercOfExchCompletedEventHandler;

        private System.EventHandler<getDOSLienFundCompletedEventArgs> getDOSLienFundCompletedEventHandler;

        private System.EventHandler<getLienFundTrCompletedEventArgs> getLienFundTrCompletedEventHandler;

        private System.EventHandler<getBankDosFileCompletedEventArgs> getBankDosFileCompletedEventHandler;

        private System.EventHandler<getBeneficiaryholdingCompletedEventArgs> getBeneficiaryholdingCompletedEventHandler;

        private System.EventHandler<getPledgeHoldingCompletedEventArgs> getPledgeHoldingCompletedEventHandler;

        private System.EventHandler<getBenTransactionstmtCompletedEventArgs> getBenTransactionstmtCompletedEventHandler;

        private System.EventHandler<getDosDematregisterCompletedEventArgs> getDosDematregisterCompletedEventHandler;

        private System.EventHandler<getDosPledgeRegisterCompletedEventArgs> getDosPledgeRegisterCompletedEventHandler;

        private System.EventHandler<getDosNBFCRegisterCompletedEventArgs> getDosNBFCRegisterCompletedEventHandler;

        private System.EventHandler<getDosNotionalRegisterCompletedEventArgs> getDosNotionalRegisterCompletedEventHandler;

        private System.EventHandler<GetNbfcLettersCompletedEventArgs> GetNbfcLettersCompletedEventHandler;

        private System.EventHandler<ExportNBFCPLedgeeRptCompletedEventArgs> ExportNBFCPLedgeeRptCompletedEventHandler;

        private System.EventHandler<getPOAIdeDosFileCompletedEventArgs> getPOAIdeDosFileCompletedEventHandler;

        private System.EventHandler<getPOAIdMasterCompletedEventArgs> getPOAIdMasterCompletedEventHandler;

        private System.EventHandler<getDosArbitrageSmryCompletedEventArgs> getDosArbitrageSmryCompletedEventHandler;

        private System.EventHandler<getDosActualProfitLossCompletedEventArgs> getDosActualProfitLossCompletedEventHandler;

        private System.EventHandler<getWindowRptdemattransCompletedEventArgs> getWindowRptdemattransCompletedEventHandler;

        private System.EventHandler<getDosContractregisterCompletedEventArgs> getDosContractregisterCompletedEventHandler;

        private System.EventHandler<getDosBasketCompletedEventArgs> getDosBasketCompletedEventHandler;

        private System.EventHandler<getDailyTransactionDosCompletedEventArgs> getDailyTransactionDosCompletedEventHandler;

        private System.EventHandler<getDosMarginCompletedEventArgs> getDosMarginCompletedEventHandler;

        private System.EventHandler<GetChequeDishonourDetCompletedEventArgs> GetChequeDishonourDetCompletedEventHandler;

        private System.EventHandler<getChequeDishonourDosFileCompletedEventArgs> getChequeDishonourDosFileCompletedEventHandler;

        private System.EventHandler<GetVarMarginDetailsCompletedEventArgs> GetVarMarginDetailsCompletedEventHandler;

        private System.EventHandler<getClientPledgeReportCompletedEventArgs> getClientPledgeReportCompletedEventHandler;

        private System.EventHandler<getClientPledgeDosFileCompletedEventArgs> getClientPledgeDosFileCompletedEventHandler;

        private System.EventHandler<getDospoatomarketinstructionCompletedEventArgs> getDospoatomarketinstructionCompletedEventHandler;

        private System.EventHandler<getDospoatobeninstructionCompletedEventArgs> getDospoatobeninstructionCompletedEventHandler;

        private System.EventHandler<SMSDetailsReportCompletedEventArgs> SMSDetailsReportCompletedEventHandler;

        private System.EventHandler<getclientbrokslabdtlCompletedEventArgs> getclientbrokslabdtlCompletedEventHandler;

        private System.EventHandler<GetDelSharesDematNameCompletedEventArgs> GetDelSharesDematNameCompletedEventHandler;

        private System.EventHandler<ExportDelSharesRptCompletedEventArgs> ExportDelSharesRptCompletedEventHandler;

        private System.EventHandler<getDosClientTurnplusbrokCompletedEventArgs> getDosClientTurnplusbrokCompletedEventHandler;

        private System.EventHandler<getdosbrokdatecompareCompletedEventArgs> getdosbrokdatecompareCompletedEventHandler;

        private System.EventHandler<GetRunningBalanceNameCompletedEventArgs> GetRunningBalanceNameCompletedEventHandler;

        private System.EventHandler<ExportRunningBalanceCompletedEventArgs> ExportRunningBalanceCompletedEventHandler;

        private System.EventHandler<DownloadFileCompletedEventArgs> DownloadFileCompletedEventHandler;

        private System.EventHandler<DownloadFileWebCompletedEventArgs> DownloadFileWebCompletedEventHandler;

        private System.EventHandler<GlobalArbitrageCompletedEventArgs> GlobalArbitrageCompletedEventHandler;

        private System.EventHandler<GlobalArbitrageDosCompletedEventArgs> GlobalArbitrageDosCompletedEventHandler;

        private System.EventHandler<DosNbfcctrlCompletedEventArgs> DosNbfcctrlCompletedEventHandler;

        private System.EventHandler<StockstoUnpledgeCompletedEventArgs> StockstoUnpledgeCompletedEventHandler;

        private System.EventHandler<SecuritiesFirmDosCompletedEventArgs> SecuritiesFirmDosCompletedEventHandler;

        private System.EventHandler<getWinActualprofitlossCompletedEventArgs> getWinActualprofitlossCompletedEventHandler;

        private System.EventHandler<DeliveryPositionCompletedEventArgs> DeliveryPositionCompletedEventHandler;

        private System.EventHandler<getDeliveryPositionDosFileCompletedEventArgs> getDeliveryPositionDosFileCompletedEventHandler;

        private System.EventHandler<ExportDeliveryPositionCompletedEventArgs> ExportDeliveryPositionCompletedEventHandler;

        private System.EventHandler<getStockAgeingCompletedEventArgs> getStockAgeingCompletedEventHandler;

        private System.EventHandler<PledgeInstructionCompletedEventArgs> PledgeInstructionCompletedEventHandler;

        private System.EventHandler<getPledgeeInstructionDosFileCompletedEventArgs> getPledgeeInstructionDosFileCompletedEventHandler;

        private System.EventHandler<UnPledgeInstructionCompletedEventArgs> UnPledgeInstructionCompletedEventHandler;

        private System.EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs> getUnPledgeeInstructionDosFileCompletedEventHandler;

        private System.EventHandler<getPoolDetailsRptCompletedEventArgs> getPoolDetailsRptCompletedEventHandler;

        private System.EventHandler<getDormantDosFileCompletedEventArgs> getDormantDosFileCompletedEventHandler;

        private System.EventHandler<getDormantaccountdetailsCompletedEventArgs> getDormantaccountdetailsCompletedEventHandler;

        private System.EventHandler<getBillsummaryInformationCompletedEventArgs> getBillsummaryInformationCompletedEventHandler;

        private System.EventHandler<getBillsummaryInformationMailCompletedEventArgs> getBillsummaryInformationMailCompletedEventHandler;

        private System.EventHandler<GetShareIOReportNameCompletedEventArgs> GetShareIOReportNameCompletedEventHandler;

        private System.EventHandler<ExportShareIOReportNameCompletedEventArgs> ExportShareIOReportNameCompletedEventHandler;

        private System.EventHandler<getRptStockValuationCompletedEventArgs> getRptStockValuationCompletedEventHandler;

        private System.EventHandler<DosBusinessVolumeCompletedEventArgs> DosBusinessVolumeCompletedEventHandler;

        private System.EventHandler<getDosInitialmarginCompletedEventArgs> getDosInitialmarginCompletedEventHandler;

        private System.EventHandler<GetMarginStatDatFilesCompletedEventArgs> GetMarginStatDatFilesCompletedEventHandler;

        private System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> getDosInternetTradingvolumeCompletedEventHandler;

        private System.EventHandler<getCashBankSummarySCCompletedEventArgs> getCashBankSummarySCCompletedEventHandler;

        private System.EventHandler<GetMonthlyTradingVolumeCompletedEventArgs> GetMonthlyTradingVolumeCompletedEventHandler;

        private System.EventHandler<GetMonthVolDosFileCompletedEventArgs> GetMonthVolDosFileCompletedEventHandler;

        private System.EventHandler<getPortfolioDosFileCompletedEventArgs> getPortfolioDosFileCompletedEventHandler;

        private System.EventHandler<getExportdematCompletedEventArgs> getExportdematCompletedEventHandler;

        private System.EventHandler<GetEarlyDpDetailsCompletedEventArgs> GetEarlyDpDetailsCompletedEventHandler;

        private System.EventHandler<GetEarlypayInCompletedEventArgs> GetEarlypayInCompletedEventHandler;

        private System.EventHandler<getEarlypayinDosFileCompletedEventArgs> getEarlypayinDosFileCompletedEventHandler;

        private System.EventHandler<GenerateCliPwdCompletedEventArgs> GenerateCliPwdCompletedEventHandler;

        private System.EventHandler<GetgeneratePwdDosFileCompletedEventArgs> GetgeneratePwdDosFileCompletedEventHandler;

        private System.EventHandler<SendPDFforPWDCompletedEventArgs> SendPDFforPWDCompletedEventHandler;

        private System.EventHandler<getPasswordDetailsCompletedEventArgs> getPasswordDetailsCompletedEventHandler;

        private System.EventHandler<GetCollStatmentRptCompletedEventArgs> GetCollStatmentRptCompletedEventHandler;

        private System.EventHandler<getITTurnoverSummCompletedEventArgs> getITTurnoverSummCompletedEventHandler;

        private System.EventHandler<getInvoicenumberCompletedEventArgs> getInvoicenumberCompletedEventHandler;

        private System.EventHandler<GetSpanLatepayPDFCompletedEventArgs> GetSpanLatepayPDFCompletedEventHandler;

        private System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs> getPoaToNbfcBenDosFileCompletedEventHandler;

        private System.EventHandler<getClientAGTSReportCompletedEventArgs> getClientAGTSReportCompletedEventHandler;

        private System.EventHandler<getClientATGSEntirePDFCompletedEventArgs> getClientATGSEntirePDFCompletedEventHandler;

        private System.EventHandler<FiletoClszipCompletedEventArgs> FiletoClszipCompletedEventHandler;

        private System.EventHandler<SebiMTFDatFilesCompletedEventArgs> SebiMTFDatFilesCompletedEventHandler;

        private System.EventHandler<getEmailReportCompletedEventArgs> getEmailReportCompletedEventHandler;

        private System.EventHandler<getNBFCLedgerStockCompletedEventArgs> getNBFCLedgerStockCompletedEventHandler;

        private System.EventHandler<getCashDerFinPortRptCompletedEventArgs> getCashDerFinPortRptCompletedEventHandler;

        private System.EventHandler<getWinActualprofitloss4PreviewCompletedEventArgs> getWinActualprofitloss4PreviewCompletedEventHandler;

        private System.EventHandler<getNSDLVoucherDetailsCompletedEventArgs> getNSDLVoucherDetailsCompletedEventHandler;

        private System.ComponentModel.BackgroundWorker _BackgroundWorker = null;
        
        private System.Exception _Exception = null;
        
        public MyServiceClient() {
        }
        
        public MyServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public MyServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public MyServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public MyServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public string getBillsummaryInformationMail(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType) {
            return base.Channel.getBillsummaryInformationMail(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
        }
        
        public string GetShareIOReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return base.Channel.GetShareIOReportName(objNotionalProfitLoss);
        }
        
        public string ExportShareIOReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) {
            return base.Channel.ExportShareIOReportName(objNotionalProfitLoss);
        }
        
        public Model.clsZipFile getRptStockValuation(out string p_OutputType, int tnAngleselection, System.DateTime tdHoldingupto, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput) {
            return base.Channel.getRptStockValuation(out p_OutputType, tnAngleselection, tdHoldingupto, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
        }
        
        public Model.clsZipFile DosBusinessVolume(out string p_OutputType, int tnEntireexchange, int tnEntireProduct, string tcProductCode, string tcProdDesc, string tcExchangecode, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput) {
            return base.Channel.DosBusinessVolume(out p_OutputType, tnEntireexchange, tnEntireProduct, tcProductCode, tcProdDesc, tcExchangecode, tnEntrireDate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
        }
        
        public Model.clsZipFile getDosInitialmargin(out string p_OutputType, Model.InitialMarginParam tcInitialMarginParam, string tcfilename, int tncopies, int tnFileType, string OptionTyp) {
            return base.Channel.getDosInitialmargin(out p_OutputType, tcInitialMarginParam, tcfilename, tncopies, tnFileType, OptionTyp);
        }
        
        public Model.clsZipFile GetMarginStatDatFiles(Model.InitialMarginParam tcInitialMarginParam, string tcFileLocation, System.DateTime trasdt) {
            return base.Channel.GetMarginStatDatFiles(tcInitialMarginParam, tcFileLocation, trasdt);
        }
        
        public Model.clsZipFile getDosInternetTradingvolume(out string p_OutputType, int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnFileType, int tncopies, string tcfilename, int tnStrikepriceplusprem) {
            return base.Channel.getDosInternetTradingvolume(out p_OutputType, tnEntiredates, tdStartdate, tdEnddate, tcExchangefilter, tnFileType, tncopies, tcfilename, tnStrikepriceplusprem);
        }
        
        public Model.clsZipFile getCashBankSummarySC(out string p_OutputType, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcOption, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntireexchange, string TelnoFen, string tcCashbankName, int tnEntFirm, string Firmname, string p_XmlFileName, int tnCopies, string tcproductDisp, int tncopgReportoutpu, string PreFinancialYear) {
            return base.Channel.getCashBankSummarySC(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcOption, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntireexchange, TelnoFen, tcCashbankName, tnEntFirm, Firmname, p_XmlFileName, tnCopies, tcproductDisp, tncopgReportoutpu, PreFinancialYear);
        }
        
        public Model.clsZipFile GetMonthlyTradingVolume(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string tcExchangefilter) {
            return base.Channel.GetMonthlyTradingVolume(lnEntiredate, ldStartdate, ldEnddate, tcExchangefilter);
        }
        
        public Model.clsZipFile GetMonthVolDosFile(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string tcExchangeFilter, string RunDateTime, int tnNoofCopies, string Telnofen, string FileName, string UserState) {
            return base.Channel.GetMonthVolDosFile(lnEntiredate, ldStartdate, ldEnddate, tcExchangeFilter, RunDateTime, tnNoofCopies, Telnofen, FileName, UserState);
        }
        
        public Model.clsZipFile getPortfolioDosFile(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcCriteria, bool Pdf) {
            return base.Channel.getPortfolioDosFile(out p_OutputType, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tcBackend, tcMainstring, tcSubstring, tcClientfilter, tnMarkethistory, tdMarketdate, tcFirmfilter, tnFileType, tncopies, tcfilename, tcOptionType, tcCriteria, Pdf);
        }
    }
}
