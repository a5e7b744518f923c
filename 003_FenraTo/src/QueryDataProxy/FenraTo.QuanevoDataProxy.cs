namespace FenraTo.QueryDataProxy
{
    using System.Diagnostics;
    using System.Windows;
    using System;
    using System.Collections.Generic;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Ink;
    using System.Windows.Media.Animation;
    using System.ServiceModel;
    using SolvoRa;
    using Model;

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<FenraTo.QueryDataProxy.QuanevoDataService>, FenraTo.QueryDataProxy.QuanevoDataService {
        private System.EventHandler<StockrecoCompletedEventArgs> StockrecoCompleted;
        
        private System.EventHandler<StockrecoBreakupCompletedEventArgs> StockrecoBreakupCompleted;
        
        private System.EventHandler<RelRiskFactCompletedEventArgs> RelRiskFactCompleted;
        
        private System.EventHandler<RelRiskFactBreakupCompletedEventArgs> RelRiskFactBreakupCompleted;
        
        private System.EventHandler<GetExchangeDetailsCompletedEventArgs> GetExchangeDetailsCompleted;
        
        private System.EventHandler<getFormAssignSettingCompletedEventArgs> getFormAssignSettingCompleted;
        
        private System.EventHandler<GetDatesCompletedEventArgs> GetDatesCompleted;
        
        private System.EventHandler<SaveStockLimitFileCompletedEventArgs> SaveStockLimitFileCompleted;
        
        private System.EventHandler<MarginFundingriskfactorCompletedEventArgs> MarginFundingriskfactorCompleted;
        
        private System.EventHandler<FillDelayedExchChgCompletedEventArgs> FillDelayedExchChgCompleted;
        
        private System.EventHandler<CreateCriteriaCompletedEventArgs> CreateCriteriaCompleted;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveCriteriaCompleted;
        
        private System.EventHandler<getBrokergeDetailsCompletedEventArgs> getBrokergeDetailsCompleted;
        
        private System.EventHandler<getBrokerageCompletedEventArgs> getBrokerageCompleted;
        
        private System.EventHandler<getDosFileCompletedEventArgs> getDosFileCompleted;
        
        private System.EventHandler<getNbfcExpoCompletedEventArgs> getNbfcExpoCompleted;
        
        private System.EventHandler<getNbfcDetailsCompletedEventArgs> getNbfcDetailsCompleted;
        
        private System.EventHandler<getDosNbfcFileCompletedEventArgs> getDosNbfcFileCompleted;
        
        private System.EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompleted;
        
        private System.EventHandler<getBranchwiseExpenseCompletedEventArgs> getBranchwiseExpenseCompleted;
        
        private System.EventHandler<getExpenDetailsCompletedEventArgs> getExpenDetailsCompleted;
        
        private System.EventHandler<getDosBranchExpenCompletedEventArgs> getDosBranchExpenCompleted;
        
        private System.EventHandler<getCashSegmentCumulCompletedEventArgs> getCashSegmentCumulCompleted;
        
        private System.EventHandler<getCashSegmentDetailsCompletedEventArgs> getCashSegmentDetailsCompleted;
        
        private System.EventHandler<getCashPlustTransactionCompletedEventArgs> getCashPlustTransactionCompleted;
        
        private System.EventHandler<getCashSegClientListCompletedEventArgs> getCashSegClientListCompleted;
        
        private System.EventHandler<getCashSegmentClientPDFListCompletedEventArgs> getCashSegmentClientPDFListCompleted;
        
        private System.EventHandler<getCompanylisttableCompletedEventArgs> getCompanylisttableCompleted;
        
        private System.EventHandler<getGlobalNetPostionDosReportCompletedEventArgs> getGlobalNetPostionDosReportCompleted;
        
        private System.EventHandler<getCashSegmentDosReportCompletedEventArgs> getCashSegmentDosReportCompleted;
        
        private System.EventHandler<getCashSegCostBasisDosReportCompletedEventArgs> getCashSegCostBasisDosReportCompleted;
        
        private System.EventHandler<getCashSegmentCostBasisDetailsCompletedEventArgs> getCashSegmentCostBasisDetailsCompleted;
        
        private System.EventHandler<getJobbingDeliveryCompletedEventArgs> getJobbingDeliveryCompleted;
        
        private System.EventHandler<derpossummaryCompletedEventArgs> derpossummaryCompleted;
        
        private System.EventHandler<OmnenowRisklimitfileCompletedEventArgs> OmnenowRisklimitfileCompleted;
        
        private System.EventHandler<DosFONOPLFileCreationCompletedEventArgs> DosFONOPLFileCreationCompleted;
        
        private System.EventHandler<BillSummaryCompletedEventArgs> BillSummaryCompleted;
        
        private System.EventHandler<DosBillSumFileCreationCompletedEventArgs> DosBillSumFileCreationCompleted;
        
        private System.EventHandler<getPortfoliopositionCompletedEventArgs> getPortfoliopositionCompleted;
        
        private System.EventHandler<getPortfolioDosFileCompletedEventArgs> getPortfolioDosFileCompleted;
        
        private System.EventHandler<getExchProductDetailsCompletedEventArgs> getExchProductDetailsCompleted;
        
        private System.EventHandler<getIntialMarginGridCompletedEventArgs> getIntialMarginGridCompleted;
        
        private System.EventHandler<getIntialMarginClientlistCompletedEventArgs> getIntialMarginClientlistCompleted;
        
        private System.EventHandler<getDosInitialmarginCompletedEventArgs> getDosInitialmarginCompleted;
        
        private System.EventHandler<getStockLimitVioDosFileCompletedEventArgs> getStockLimitVioDosFileCompleted;
        
        private System.EventHandler<getStockLimitViolationCompletedEventArgs> getStockLimitViolationCompleted;
        
        private System.EventHandler<getStocklimitMasterCompletedEventArgs> getStocklimitMasterCompleted;
        
        private System.EventHandler<GetExchangesCompletedEventArgs> GetExchangesCompleted;
        
        private System.EventHandler<GetLastSlipNumberCompletedEventArgs> GetLastSlipNumberCompleted;
        
        private System.EventHandler<getSavedSettlementsCompletedEventArgs> getSavedSettlementsCompleted;
        
        private System.EventHandler<getSelectionDetailsCompletedEventArgs> getSelectionDetailsCompleted;
        
        private System.EventHandler<getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted;
        
        private System.EventHandler<getJVDetailsCompletedEventArgs> getJVDetailsCompleted;
        
        private System.EventHandler<getClientInfoCompletedEventArgs> getClientInfoCompleted;
        
        private System.EventHandler<getBillPrefixCompletedEventArgs> getBillPrefixCompleted;
        
        private System.EventHandler<ExecuteProceduresCompletedEventArgs> ExecuteProceduresCompleted;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> RunProceduresCompleted;
        
        private System.EventHandler<ValidateBillDataGenerationCompletedEventArgs> ValidateBillDataGenerationCompleted;
        
        private System.EventHandler<GlobalBillDataGenerationCompletedEventArgs> GlobalBillDataGenerationCompleted;
        
        private System.EventHandler<CreateXMLfileCompletedEventArgs> CreateXMLfileCompleted;
        
        private System.EventHandler<getSettlementDetailsCompletedEventArgs> getSettlementDetailsCompleted;
        
        private System.EventHandler<getProbableShortageCompletedEventArgs> getProbableShortageCompleted;
        
        private System.EventHandler<getShortageDeliveryCompletedEventArgs> getShortageDeliveryCompleted;
        
        private System.EventHandler<getShortDeliveryDosFileCompletedEventArgs> getShortDeliveryDosFileCompleted;
        
        private System.EventHandler<getProbableShortDosFileCompletedEventArgs> getProbableShortDosFileCompleted;
        
        private System.EventHandler<GetShortageReportNameCompletedEventArgs> GetShortageReportNameCompleted;
        
        private System.EventHandler<getAllCompaniesCompletedEventArgs> getAllCompaniesCompleted;
        
        private System.EventHandler<getBenMasterCompletedEventArgs> getBenMasterCompleted;
        
        private System.EventHandler<getStockAcrossBeneficiaryCompletedEventArgs> getStockAcrossBeneficiaryCompleted;
        
        private System.EventHandler<getBeneficiaryPOADosFileCompletedEventArgs> getBeneficiaryPOADosFileCompleted;
        
        private System.EventHandler<getClientAccFilterCompletedEventArgs> getClientAccFilterCompleted;
        
        private System.EventHandler<ClientControlDetailsCompletedEventArgs> ClientControlDetailsCompleted;
        
        private System.EventHandler<ClientControlExchPrefCompletedEventArgs> ClientControlExchPrefCompleted;
        
        private System.EventHandler<ClientControlCompletedEventArgs> ClientControlCompleted;
        
        private System.EventHandler<ClientcontrolbreakupCompletedEventArgs> ClientcontrolbreakupCompleted;
        
        private System.EventHandler<GetDosClientControlCompletedEventArgs> GetDosClientControlCompleted;
        
        private System.EventHandler<getClientListCompletedEventArgs> getClientListCompleted;
        
        private System.EventHandler<getContConfPDFClientListCompletedEventArgs> getContConfPDFClientListCompleted;
        
        private System.EventHandler<getNotionalProfitLossCompletedEventArgs> getNotionalProfitLossCompleted;
        
        private System.EventHandler<getNotionalProfitLossDosFileCompletedEventArgs> getNotionalProfitLossDosFileCompleted;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveNotionalProfitLossCompleted;
        
        private System.EventHandler<GetNotionalReportNameCompletedEventArgs> GetNotionalReportNameCompleted;
        
        private System.EventHandler<getStockLimitDetailsCompletedEventArgs> getStockLimitDetailsCompleted;
        
        private System.EventHandler<getDepositoryListCompletedEventArgs> getDepositoryListCompleted;
        
        private System.EventHandler<GetNormalClientsCompletedEventArgs> GetNormalClientsCompleted;
        
        private System.EventHandler<GetBeneficiaryToClientCompletedEventArgs> GetBeneficiaryToClientCompleted;
        
        private System.EventHandler<GetBenToPoolExportCompletedEventArgs> GetBenToPoolExportCompleted;
        
        private System.EventHandler<UpdateSlipBookNumberUsedCompletedEventArgs> UpdateSlipBookNumberUsedCompleted;
        
        private System.EventHandler<getTransactionsCompletedEventArgs> getTransactionsCompleted;
        
        private System.EventHandler<getTransactionDosFileCompletedEventArgs> getTransactionDosFileCompleted;
        
        private System.EventHandler<GetTxnReportNameCompletedEventArgs> GetTxnReportNameCompleted;
        
        private System.EventHandler<getAutobooktypetransferCompletedEventArgs> getAutobooktypetransferCompleted;
        
        private System.EventHandler<SaveAutobooktypetransferCompletedEventArgs> SaveAutobooktypetransferCompleted;
        
        private System.EventHandler<getExchObligationDataCompletedEventArgs> getExchObligationDataCompleted;
        
        private System.EventHandler<getExchObligationDetailsCompletedEventArgs> getExchObligationDetailsCompleted;
        
        private System.EventHandler<getBranchDetailsCompletedEventArgs> getBranchDetailsCompleted;
        
        private System.EventHandler<getBrokTallyCompletedEventArgs> getBrokTallyCompleted;
        
        private System.EventHandler<getBrokTallyDosFileCompletedEventArgs> getBrokTallyDosFileCompleted;
        
        private System.EventHandler<GetBrokTallyReportNameCompletedEventArgs> GetBrokTallyReportNameCompleted;
        
        private System.EventHandler<getGeneralUltimateStatusDetailsCompletedEventArgs> getGeneralUltimateStatusDetailsCompleted;
        
        private System.EventHandler<getNetFinalDeliveryCompletedEventArgs> getNetFinalDeliveryCompleted;
        
        private System.EventHandler<getNetFinalClientListCompletedEventArgs> getNetFinalClientListCompleted;
        
        private System.EventHandler<getUltimateDosFileCompletedEventArgs> getUltimateDosFileCompleted;
        
        private System.EventHandler<getClientSpanMarginCompletedEventArgs> getClientSpanMarginCompleted;
        
        private System.EventHandler<getClientSpanClientListCompletedEventArgs> getClientSpanClientListCompleted;
        
        private System.EventHandler<getSpanMarginDosFileCompletedEventArgs> getSpanMarginDosFileCompleted;
        
        private System.EventHandler<getSettleDtlsCompletedEventArgs> getSettleDtlsCompleted;
        
        private System.EventHandler<getDateCriteriaCompletedEventArgs> getDateCriteriaCompleted;
        
        private System.EventHandler<getExchBookDetailsCompletedEventArgs> getExchBookDetailsCompleted;
        
        private System.EventHandler<getSubBrokerageCompletedEventArgs> getSubBrokerageCompleted;
        
        private System.EventHandler<UpdateSubBrokPostingCompletedEventArgs> UpdateSubBrokPostingCompleted;
        
        private System.EventHandler<getClientValidateCompletedEventArgs> getClientValidateCompleted;
        
        private System.EventHandler<getClientListDetailsCompletedEventArgs> getClientListDetailsCompleted;
        
        private System.EventHandler<getInterestCalculationCompletedEventArgs> getInterestCalculationCompleted;
        
        private System.EventHandler<getRunningBalanceDosFileCompletedEventArgs> getRunningBalanceDosFileCompleted;
        
        private System.EventHandler<getBenholdingsumCompletedEventArgs> getBenholdingsumCompleted;
        
        private System.EventHandler<getBenholdingdosfileCompletedEventArgs> getBenholdingdosfileCompleted;
        
        private System.EventHandler<getMasterDetCompletedEventArgs> getMasterDetCompleted;
        
        private System.EventHandler<getCommonMasterDetailsCompletedEventArgs> getCommonMasterDetailsCompleted;
        
        private System.EventHandler<GetStockAgeingRangeUDSCompletedEventArgs> GetStockAgeingRangeUDSCompleted;
        
        private System.EventHandler<getExchCompletedEventArgs> getExchCompleted;
        
        private System.EventHandler<GetBenidCompletedEventArgs> GetBenidCompleted;
        
        private System.EventHandler<getScripCompletedEventArgs> getScripCompleted;
        
        private System.EventHandler<getBeneficiarydetailsCompletedEventArgs> getBeneficiarydetailsCompleted;
        
        private System.EventHandler<getBeneficiaryDetDosprintCompletedEventArgs> getBeneficiaryDetDosprintCompleted;
        
        private System.EventHandler<getDelSharesDematCompletedEventArgs> getDelSharesDematCompleted;
        
        private System.EventHandler<getDelSharesClListCompletedEventArgs> getDelSharesClListCompleted;
        
        private System.EventHandler<getDelSharesDematDosFileCompletedEventArgs> getDelSharesDematDosFileCompleted;
        
        private System.EventHandler<getGlobalDelSharesDematCompletedEventArgs> getGlobalDelSharesDematCompleted;
        
        private System.EventHandler<getGlobalDelSharesClListCompletedEventArgs> getGlobalDelSharesClListCompleted;
        
        private System.EventHandler<getGlobalDelSharesDosFileCompletedEventArgs> getGlobalDelSharesDosFileCompleted;
        
        private System.EventHandler<getSettleDateCompletedEventArgs> getSettleDateCompleted;
        
        private System.EventHandler<getDematClientCompletedEventArgs> getDematClientCompleted;
        
        private System.EventHandler<getDematHldgsDatfilesCompletedEventArgs> getDematHldgsDatfilesCompleted;
        
        private System.EventHandler<getDematClientListCompletedEventArgs> getDematClientListCompleted;
        
        private System.EventHandler<demattransactionCompletedEventArgs> demattransactionCompleted;
        
        private System.EventHandler<getDosdemattransactionCompletedEventArgs> getDosdemattransactionCompleted;
        
        private System.EventHandler<getArbitrageSummaryCompletedEventArgs> getArbitrageSummaryCompleted;
        
        private System.EventHandler<getLastTradeDateCompletedEventArgs> getLastTradeDateCompleted;
        
        private System.EventHandler<getDosArbitrageSmryCompletedEventArgs> getDosArbitrageSmryCompleted;
        
        private System.EventHandler<getDetailsForExciseCompletedEventArgs> getDetailsForExciseCompleted;
        
        private System.EventHandler<getClientTurnplusbrokCompletedEventArgs> getClientTurnplusbrokCompleted;
        
        private System.EventHandler<getTurnovrClientCompletedEventArgs> getTurnovrClientCompleted;
        
        private System.EventHandler<getDosClientTurnplusbrokCompletedEventArgs> getDosClientTurnplusbrokCompleted;
        
        private System.EventHandler<getActualsettlementofclfundCompletedEventArgs> getActualsettlementofclfundCompleted;
        
        private System.EventHandler<SaveUpdateActualsettlementofclFundCompletedEventArgs> SaveUpdateActualsettlementofclFundCompleted;
        
        private System.EventHandler<getDateforFundAndSecurityCompletedEventArgs> getDateforFundAndSecurityCompleted;
        
        private System.EventHandler<getActualprofitlossCompletedEventArgs> getActualprofitlossCompleted;
        
        private System.EventHandler<getDosActualprofitlossCompletedEventArgs> getDosActualprofitlossCompleted;
        
        private System.EventHandler<getStockAgeingCompletedEventArgs> getStockAgeingCompleted;
        
        private System.EventHandler<getStockAgeingDosfileCompletedEventArgs> getStockAgeingDosfileCompleted;
        
        private System.EventHandler<getPledgeDetailsDosFileCompletedEventArgs> getPledgeDetailsDosFileCompleted;
        
        private System.EventHandler<getStockValuationCompletedEventArgs> getStockValuationCompleted;
        
        private System.EventHandler<getDosStockValuationCompletedEventArgs> getDosStockValuationCompleted;
        
        private System.EventHandler<getBillSummaryDosReportCompletedEventArgs> getBillSummaryDosReportCompleted;
        
        private System.EventHandler<getBillsummaryInformationCompletedEventArgs> getBillsummaryInformationCompleted;
        
        private System.EventHandler<getDematClientLstCompletedEventArgs> getDematClientLstCompleted;
        
        private System.EventHandler<getCompanyListCompletedEventArgs> getCompanyListCompleted;
        
        private System.EventHandler<getScripMasterCompletedEventArgs> getScripMasterCompleted;
        
        private System.EventHandler<getDematpluspledgeholdingCompletedEventArgs> getDematpluspledgeholdingCompleted;
        
        private System.EventHandler<getShareIODematDosFileCompletedEventArgs> getShareIODematDosFileCompleted;
        
        private System.EventHandler<getPoolDetailsCompletedEventArgs> getPoolDetailsCompleted;
        
        private System.EventHandler<DOSPoolDetailsCompletedEventArgs> DOSPoolDetailsCompleted;
        
        private System.EventHandler<getCashBankRefreshCompletedEventArgs> getCashBankRefreshCompleted;
        
        private System.EventHandler<getCBankSummaryDosCompletedEventArgs> getCBankSummaryDosCompleted;
        
        private System.EventHandler<getCashBankSummarySCCompletedEventArgs> getCashBankSummarySCCompleted;
        
        private System.EventHandler<getNotionalTransferCompletedEventArgs> getNotionalTransferCompleted;
        
        private System.EventHandler<getNotionalTransferDosFileCompletedEventArgs> getNotionalTransferDosFileCompleted;
        
        private System.EventHandler<ExportNotionalTransferCompletedEventArgs> ExportNotionalTransferCompleted;
        
        private System.EventHandler<getPOAtoNBFCExportCompletedEventArgs> getPOAtoNBFCExportCompleted;
        
        private System.EventHandler<ExportDeliveryPositionCompletedEventArgs> ExportDeliveryPositionCompleted;
        
        private System.EventHandler<GetDpNameCompletedEventArgs> GetDpNameCompleted;
        
        private System.EventHandler<RoleCheckforDelPosCompletedEventArgs> RoleCheckforDelPosCompleted;
        
        private System.EventHandler<GetPledgeDetailsCompletedEventArgs> GetPledgeDetailsCompleted;
        
        private System.EventHandler<ExportEarlyPayinCompletedEventArgs> ExportEarlyPayinCompleted;
        
        private System.EventHandler<GetNotionalfileCompletedEventArgs> GetNotionalfileCompleted;
        
        private System.EventHandler<getCollateralStatementCompletedEventArgs> getCollateralStatementCompleted;
        
        private System.EventHandler<getDerBillBreakupCompletedEventArgs> getDerBillBreakupCompleted;
        
        private System.EventHandler<getJournalacctbifurCompletedEventArgs> getJournalacctbifurCompleted;
        
        private System.EventHandler<getAccountaddressCompletedEventArgs> getAccountaddressCompleted;
        
        private System.EventHandler<getSEBIMTFClientlistCompletedEventArgs> getSEBIMTFClientlistCompleted;
        
        private System.EventHandler<SebimtfclientreportCompletedEventArgs> SebimtfclientreportCompleted;
        
        private System.EventHandler<SebimtfSaudatransferCompletedEventArgs> SebimtfSaudatransferCompleted;
        
        private System.EventHandler<SebimtfSaudaothtransferCompletedEventArgs> SebimtfSaudaothtransferCompleted;
        
        private System.EventHandler<SaveSebimtfSaudaothertransferCompletedEventArgs> SaveSebimtfSaudaothertransferCompleted;
        
        private System.EventHandler<GetClientEmailDetailsCompletedEventArgs> GetClientEmailDetailsCompleted;
        
        private System.EventHandler<getbenaccountCompletedEventArgs> getbenaccountCompleted;
        
        private System.EventHandler<getbenfilexportCompletedEventArgs> getbenfilexportCompleted;
        
        private System.EventHandler<getregofsecCompletedEventArgs> getregofsecCompleted;
        
        private System.EventHandler<getGlobalposaddCompletedEventArgs> getGlobalposaddCompleted;
        
        private System.EventHandler<GetDashBoardSelectionCriteriaCompletedEventArgs> GetDashBoardSelectionCriteriaCompleted;
        
        private System.EventHandler<GetDashBoradClientListTableCompletedEventArgs> GetDashBoradClientListTableCompleted;
        
        private System.EventHandler<GetClientInformationCompletedEventArgs> GetClientInformationCompleted;
        
        private System.EventHandler<GetClientImagesCompletedEventArgs> GetClientImagesCompleted;
        
        private System.EventHandler<GetClientNotesCompletedEventArgs> GetClientNotesCompleted;
        
        private System.EventHandler<DPClientWiseHoldingCompletedEventArgs> DPClientWiseHoldingCompleted;
        
        private System.EventHandler<GetCDSLClosingDate22CompletedEventArgs> GetCDSLClosingDate22Completed;
        
        private System.EventHandler<DPClientWiseTransactionCompletedEventArgs> DPClientWiseTransactionCompleted;
        
        private System.EventHandler<DPClientWiseLedgerCompletedEventArgs> DPClientWiseLedgerCompleted;
        
        private System.EventHandler<DPClientInstructionsCompletedEventArgs> DPClientInstructionsCompleted;
        
        private System.EventHandler<DPClientInformationCompletedEventArgs> DPClientInformationCompleted;
        
        private System.EventHandler<GetDPParamCompletedEventArgs> GetDPParamCompleted;
        
        private System.EventHandler<getMiscDetailsCompletedEventArgs> getMiscDetailsCompleted;
        
        private System.EventHandler<GetClientlisttableCompletedEventArgs> GetClientlisttableCompleted;
        
        private System.EventHandler<GetCashDerFinPortfolioCompletedEventArgs> GetCashDerFinPortfolioCompleted;
        
        private System.EventHandler<NbfcctrlCompletedEventArgs> NbfcctrlCompleted;
        
        private System.EventHandler<IVRLogDetailsCompletedEventArgs> IVRLogDetailsCompleted;
        
        private System.EventHandler<GetRolesDetailsCompletedEventArgs> GetRolesDetailsCompleted;
        
        private System.EventHandler<getProbableBreakCompletedEventArgs> getProbableBreakCompleted;
        
        private System.EventHandler<getExchProbableBreakCompletedEventArgs> getExchProbableBreakCompleted;

        private System.ComponentModel.BackgroundWorker _BackgroundWorker = null;

        private Exception _Exception = null;
        private List<string> RoleButton = new List<string>();
        private string[] RoleButtonArrey = null;
        private bool TwoTier = ((App)App.Current).TwoTier;
        private AppControls.SearchWindow _SearchWindow = null;
        Model.modUser CurrentUserObj = new Model.modUser
        {
            UserName = ((App)App.Current).gcUserid,
            DataString = ((App)App.Current).gcDataString,
            Password = ((App)App.Current).gcUserPass,
            FirmNumber = ((App)App.Current).gcFirmnumber,
            FinancialYear=((App)App.Current).gcFinancialYear,
            CINNumber = CurrentCompany.CiNumber,
            BranchID = CurrentCompany.BranchId,
            CompanyAddress1 = CurrentCompany.address1,
            CompanyAddress2 = CurrentCompany.address2,
            TelnoFen = CurrentCompany.Telnofen,
            FromEmailAddress = "",
            FromEmailDisplayName = "",
            OleClass = CurrentUser.OleClass
        };

        public QuanevoDataServiceClient() {
        }

        public QuanevoDataServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }

        public QuanevoDataServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }

        public QuanevoDataServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }

        public QuanevoDataServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }

        public Model.clsZipFile getDelSharesClList(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, System.DateTime tdPoadate) {
            return base.Channel.getDelSharesClList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tdPoadate);
        }

        public Model.clsZipFile getDelSharesDematDosFile(string Clientcodes, Model.DelSharesDematCriteria objDelSharesDematCriteria) {
            return base.Channel.getDelSharesDematDosFile(Clientcodes, objDelSharesDematCriteria);
        }

        public Model.clsZipFile getGlobalDelSharesDemat(int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcClientfilter, string tcScripfilter, int tnDematAngleSelection, string tcFirmFilter, string tcProductFilter, System.DateTime tdMarketdate) {
            return base.Channel.getGlobalDelSharesDemat(tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcClientfilter, tcScripfilter, tnDematAngleSelection, tcFirmFilter, tcProductFilter, tdMarketdate);
        }

        public Model.clsZipFile getGlobalDelSharesClList(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, System.DateTime tdPoadate) {
            return base.Channel.getGlobalDelSharesClList(_Angleselection, _Ordercriteria, _Cashstring, _Fostring, tdPoadate);
        }

        public Model.clsZipFile getGlobalDelSharesDosFile(string ClientCode, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcClientfilter, string tcScripfilter, int tnDematAngleSelection, string tcFirmFilter, Model.UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria) {
            return base.Channel.getGlobalDelSharesDosFile(ClientCode, tnAngleselection, tnDatasessionid, tcBackend, tcMainstring, tcSubstring, tnOnlymismatch, tcShortagecriteria, tcExchangecode, tcBooktypecode, tnStartsettlement, tcNodelfilter, tcPhysicalfilter, tcDematfilter, tcSettlementfilter, tcClientfilter, tcScripfilter, tnDematAngleSelection, tcFirmFilter, objUltimateStatusDeliveryCriteria);
        }

        public Model.clsZipFile getSettleDate(string tcExchange, string tcBooktype, int tnSettlement) {
            return base.Channel.getSettleDate(tcExchange, tcBooktype, tnSettlement);
        }

        public Model.clsZipFile getDematClient() {
            return base.Channel.getDematClient();
        }

        public Model.clsZipFile getDematHldgsDatfiles(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend, string ReportLocation, string tcDigitalprovider, System.DateTime tdStartdate, System.DateTime tdEnddate, string DigitalFileName) {
            return base.Channel.getDematHldgsDatfiles(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend, ReportLocation, tcDigitalprovider, tdStartdate, tdEnddate, DigitalFileName);
        }

        public Model.clsZipFile getDematClientList(string tcMainstring, string tcSubstring) {
            return base.Channel.getDematClientList(tcMainstring, tcSubstring);
        }

        public Model.clsZipFile demattransaction(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, string tcClientfilter, int tnEntireexchange, string tcExchangecode, string tcStartclientnamefilter, string tcEndclientnamefilter) {
            return base.Channel.demattransaction(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tcClientfilter, tnEntireexchange, tcExchangecode, tcStartclientnamefilter, tcEndclientnamefilter);
        }

        public Model.clsZipFile getDosdemattransaction(out string p_OutputType, string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel) {
            return base.Channel.getDosdemattransaction(out p_OutputType, tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel);
        }

        /// <summary>ARBITRAGE SUMMARY </summary>
        public Model.clsZipFile getArbitrageSummary(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection) {
            return base.Channel.getArbitrageSummary(tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection);
        }

        public Model.clsZipFile getLastTradeDate(System.DateTime tdTransactiondate) {
            return base.Channel.getLastTradeDate(tdTransactiondate);
        }

        public Model.clsZipFile getDosArbitrageSmry(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, int tnFileType, int tncopies, string tcfilename, string OptionType) {
            return base.Channel.getDosArbitrageSmry(out p_OutputType, tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection, tnFileType, tncopies, tcfilename, OptionType);
        }

        /// <summary>DETAILS FOR EXCISE REPORT</summary>
        public Model.clsZipFile getDetailsForExcise(string lcOption) {
            return base.Channel.getDetailsForExcise(lcOption);
        }

        public Model.clsZipFile getClientTurnplusbrok(Model.ModTurnoverSC _Turnover) {
            return base.Channel.getClientTurnplusbrok(_Turnover);
        }

        /// <summary>CLIENT WISE TURNOVER REPORT</summary>
        public Model.clsZipFile getTurnovrClient(int tnAngleselection, string tcOrdercriteria, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string lcFilter) {
            return base.Channel.getTurnovrClient(tnAngleselection, tcOrdercriteria, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, lcFilter);
        }

        public System.Collections.Generic.List<Model.clsZipFile> getDosClientTurnplusbrok(out string p_OutputType, Model.ModTurnoverSC _Turnover, string tcfilename, int tncopies, int tnFileType, string OptionTyp) {
            return base.Channel.getDosClientTurnplusbrok(out p_OutputType, _Turnover, tcfilename, tncopies, tnFileType, OptionTyp);
        }

        /// <summary>Actual Settlement Report of Client Fund &amp; Security  </summary>
        public Model.clsZipFile getActualsettlementofclfund(System.DateTime dTransactionDate, System.DateTime dMarketDate) {
            return base.Channel.getActualsettlementofclfund(dTransactionDate, dMarketDate);
        }

        public string SaveUpdateActualsettlementofclFund(Model.ActualSettlementReportParam mdataParam) {
            return base.Channel.SaveUpdateActualsettlementofclFund(mdataParam);
        }

        /// <summary>Get Date for Actual Settlement Report of Client Fund &amp; Security </summary>
        public Model.clsZipFile getDateforFundAndSecurity(System.DateTime dTransactionDate) {
            return base.Channel.getDateforFundAndSecurity(dTransactionDate);
        }

        /// <summary>ACTUAL P&amp;L REPORT</summary>
        public Model.clsZipFile getActualprofitloss(Model.ModTurnoverSC _ActualprofitlossParam, string OptType) {
            return base.Channel.getActualprofitloss(_ActualprofitlossParam, OptType);
        }

        public Model.clsZipFile getDosActualprofitloss(out string p_OutputType, Model.ModTurnoverSC _ActualprofitlossParam, string tcfilename, int tncopies, int tnFileType, string OptType) {
            return base.Channel.getDosActualprofitloss(out p_OutputType, _ActualprofitlossParam, tcfilename, tncopies, tnFileType, OptType);
        }

        /// <summary>STOCK AGEING REPORT </summary>
        public Model.clsZipFile getStockAgeing(int tnEntireexchange, string tcExchange, System.DateTime tdHoldingdate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate) {
            return base.Channel.getStockAgeing(tnEntireexchange, tcExchange, tdHoldingdate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
        }

        public Model.clsZipFile getStockAgeingDosfile(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcodefilter, bool RunDate, bool RunTime, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate) {
            return base.Channel.getStockAgeingDosfile(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcodefilter, RunDate, RunTime, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate);
        }

        public Model.clsZipFile getStockValuation(int tnAngleselection, System.DateTime tdHoldingupto) {
            return base.Channel.getStockValuation(tnAngleselection, tdHoldingupto);
        }

        public Model.clsZipFile getDosStockValuation(out string p_OutputType, int tnAngleselection, System.DateTime tdHoldingupto, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput) {
            return base.Channel.getDosStockValuation(out p_OutputType, tnAngleselection, tdHoldingupto, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
        }

        /// <summary>BILL SUMMARY REPORT </summary>
        public Model.clsZipFile getBillSummaryDosReport(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList, string vClientListFileName) {
            return base.Channel.getBillSummaryDosReport(ClientCode, objCashSegmentFilterCriteria, _listParam, _ClientList, vClientListFileName);
        }

        public Model.clsZipFile getBillsummaryInformation(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType) {
            return base.Channel.getBillsummaryInformation(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType);
        }

        public Model.clsZipFile getDematClientLst(int _Angleselection, string _Ordercriteria, string _Mainstring, string _Substring) {
            return base.Channel.getDematClientLst(_Angleselection, _Ordercriteria, _Mainstring, _Substring);
        }

        public Model.clsZipFile getCompanyList(int _Angleselection, string _Substring) {
            return base.Channel.getCompanyList(_Angleselection, _Substring);
        }

        public Model.clsZipFile getScripMaster(string tcMainString, string tcClientorScrip) {
            return base.Channel.getScripMaster(tcMainString, tcClientorScrip);
        }
    }
}
