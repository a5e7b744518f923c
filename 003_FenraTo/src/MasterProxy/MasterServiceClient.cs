namespace FenraTo.MasterProxy {
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        private System.EventHandler<FenraTo.MasterProxy.CreateFirmCompletedEventArgs> CreateFirmOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetFirmListCompletedEventArgs> GetFirmListOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SaveFirmListCompletedEventArgs> SaveFirmListOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExchangeCodeCompletedEventArgs> GetExchangeCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getExchangeparameterchkmkrCompletedEventArgs> getExchangeparameterchkmkrOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetExchangeParameterCompletedEventArgs> SetExchangeParameterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExchangeParameterCodeCompletedEventArgs> GetExchangeParameterCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExchangeParameterCkrMkrCompletedEventArgs> GetExchangeParameterCkrMkrOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetExchangeParameterCkrMkrCompletedEventArgs> SetExchangeParameterCkrMkrOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetFTBrokerageExportCompletedEventArgs> GetFTBrokerageExportOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.AuditBranchMasterCompletedEventArgs> AuditBranchMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getProductMasterCompletedEventArgs> getProductMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getExchangeDetailsCompletedEventArgs> getExchangeDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientDetialsCompletedEventArgs> getClientDetialsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertTerminalCompletedEventArgs> InsertTerminalOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.UpdateTerminalCompletedEventArgs> UpdateTerminalOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.DeleteTerminalCompletedEventArgs> DeleteTerminalOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientNamesCompletedEventArgs> getClientNamesOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getTerminalAccCriteriaCompletedEventArgs> getTerminalAccCriteriaOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getTerminalDetailsCompletedEventArgs> getTerminalDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientDataForSearchCompletedEventArgs> getClientDataForSearchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getWholeTerminalListCompletedEventArgs> getWholeTerminalListOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getTerminalDosFileCompletedEventArgs> getTerminalDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientsForDeletionCompletedEventArgs> getClientsForDeletionOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getPledgeeMasterCompletedEventArgs> getPledgeeMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getPledgeeDosFileCompletedEventArgs> getPledgeeDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetPledgeeDetailsCompletedEventArgs> GetPledgeeDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDerivativeMVMMarginLoadCompletedEventArgs> GetDerivativeMVMMarginLoadOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetDerivativeMVMMarginOprCompletedEventArgs> SetDerivativeMVMMarginOprOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getTelnoFenCompletedEventArgs> getTelnoFenOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getMVMDosFileCompletedEventArgs> getMVMDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSecurityNameCompletedEventArgs> getSecurityNameOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetAMLLoadCompletedEventArgs> GetAMLLoadOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getAMLDosFileCompletedEventArgs> getAMLDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetAMLProfileCodeeOprCompletedEventArgs> GetAMLProfileCodeeOprOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetHolidayCompletedEventArgs> GetHolidayOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetHolidayCompletedEventArgs> SetHolidayOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getHolidayDosFileCompletedEventArgs> getHolidayDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.CtclTermMappingUpdateCompletedEventArgs> CtclTermMappingUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getCTCLTerminalLoadCompletedEventArgs> getCTCLTerminalLoadOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientNameCompletedEventArgs> getClientNameOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCTCLTerminalOprCompletedEventArgs> GetCTCLTerminalOprOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getWholeCTCLTerminalCompletedEventArgs> getWholeCTCLTerminalOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientListTableCTCLCompletedEventArgs> getClientListTableCTCLOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getCTCLDosFileCompletedEventArgs> getCTCLDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetNotesPrefixCompletedEventArgs> GetNotesPrefixOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetNotesPrefixCompletedEventArgs> SetNotesPrefixOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getNotesDosFileCompletedEventArgs> getNotesDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSettlementDetailsCompletedEventArgs> getSettlementDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetRiskProfileCompletedEventArgs> GetRiskProfileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getRiskProfileDosFileCompletedEventArgs> getRiskProfileDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetRiskProfileCompletedEventArgs> SetRiskProfileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetbllChqBookLoadCompletedEventArgs> GetbllChqBookLoadOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBankNameCompletedEventArgs> getBankNameOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetChqBookDetailsCompletedEventArgs> GetChqBookDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getWholeChequeBookCompletedEventArgs> getWholeChequeBookOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBankListTableSearchCompletedEventArgs> getBankListTableSearchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getChequeDosFileCompletedEventArgs> getChequeDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.CheckSwBehaviourRoleCompletedEventArgs> CheckSwBehaviourRoleOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSotwareBehaviourCompletedEventArgs> GetSotwareBehaviourOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetSoftwareBehaviourCompletedEventArgs> SetSoftwareBehaviourOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getExchangeSecurityCodeCompletedEventArgs> getExchangeSecurityCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetDerivativeMarketOprCompletedEventArgs> SetDerivativeMarketOprOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SearchDerivativeMarketCompletedEventArgs> SearchDerivativeMarketOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBrowseExchangeDetailsCompletedEventArgs> GetBrowseExchangeDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDerivativeDosFileCompletedEventArgs> getDerivativeDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDerivativeSearchCompletedEventArgs> getDerivativeSearchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getInstrumentCompletedEventArgs> getInstrumentOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBankMasterLoadCompletedEventArgs> GetBankMasterLoadOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetBankMasterCompletedEventArgs> SetBankMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBankSearchCompletedEventArgs> getBankSearchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetRTGSBankMasterCompletedEventArgs> GetRTGSBankMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetRTGSBankMasterCompletedEventArgs> SetRTGSBankMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getRTGSBankDosFileCompletedEventArgs> getRTGSBankDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getRTGSBankSearchCompletedEventArgs> getRTGSBankSearchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetPaymentDeterminationCompletedEventArgs> GetPaymentDeterminationOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetPaymentDeterminationCompletedEventArgs> SetPaymentDeterminationOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getPaymentDosFileCompletedEventArgs> getPaymentDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getPaymentSearchCompletedEventArgs> getPaymentSearchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetInvestorGroupCompletedEventArgs> GetInvestorGroupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getInvestorDosFileCompletedEventArgs> getInvestorDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetInvestorGroupCompletedEventArgs> SetInvestorGroupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExcWiseSetupParamCompletedEventArgs> GetExcWiseSetupParamOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetExcWiseSetupParamCompletedEventArgs> SetExcWiseSetupParamOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDistinctValuationCompletedEventArgs> GetDistinctValuationOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.UpDelDistinctValuationCompletedEventArgs> UpDelDistinctValuationOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExceptionalDealerBranchCompletedEventArgs> GetExceptionalDealerBranchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBranchCodesCompletedEventArgs> getBranchCodesOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetExceptionalDealerBranchCompletedEventArgs> SetExceptionalDealerBranchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCorporateCTCLDealerCompletedEventArgs> GetCorporateCTCLDealerOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBranchDealerCodeCompletedEventArgs> getBranchDealerCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetCorporateCTCLDealerCompletedEventArgs> SetCorporateCTCLDealerOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetFTPrefrenceRiskTempMasterCompletedEventArgs> GetFTPrefrenceRiskTempMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetFTPrefrenceRiskTempMasterCompletedEventArgs> SetFTPrefrenceRiskTempMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.CheckConcateStringCompletedEventArgs> CheckConcateStringOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDocumentCompletedEventArgs> getDocumentOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetClientListTableAccountCompletedEventArgs> GetClientListTableAccountOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDebarredEntityCompletedEventArgs> GetDebarredEntityOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.UpdateDebarredEntityCompletedEventArgs> UpdateDebarredEntityOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDebarredAccCriteriaCompletedEventArgs> getDebarredAccCriteriaOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientsCompletedEventArgs> getClientsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientBankDetailsCompletedEventArgs> getClientBankDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.UpdateClientBankDetailsCompletedEventArgs> UpdateClientBankDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBankMasterCompletedEventArgs> getBankMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDpMasterCompletedEventArgs> GetDpMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.UpdateDpMasterCompletedEventArgs> UpdateDpMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDpAccCriteriaCompletedEventArgs> getDpAccCriteriaOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDpLookupCompletedEventArgs> GetDpLookupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetInternalCodesCompletedEventArgs> GetInternalCodesOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDpDetailsCompletedEventArgs> getDpDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetISINMasterDetailsCompletedEventArgs> GetISINMasterDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosISINMasterCompletedEventArgs> GetDosISINMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs> GetcompanylisttblOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExProcISINMastCompletedEventArgs> GetExProcISINMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSlipBookMasterCompletedEventArgs> getSlipBookMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosSlipMasterCompletedEventArgs> GetDosSlipMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExProcSlipBookMastCompletedEventArgs> GetExProcSlipBookMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getVovSeriesMasterCompletedEventArgs> getVovSeriesMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExProcVovSeriesMastCompletedEventArgs> GetExProcVovSeriesMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientlisttableCompletedEventArgs> getClientlisttableOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBranchCTCLimitCompletedEventArgs> getBranchCTCLimitOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcBranchCTCLimitCompletedEventArgs> ExProcBranchCTCLimitOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getNEATeminalregCompletedEventArgs> getNEATeminalregOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcNeatMastCompletedEventArgs> ExProcNeatMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getNBFCPoaClientSlipBookMasterCompletedEventArgs> getNBFCPoaClientSlipBookMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientMasterCompletedEventArgs> getClientMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcNbfcpoaSlipMastCompletedEventArgs> ExProcNbfcpoaSlipMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getTradingmemberdetailsCompletedEventArgs> getTradingmemberdetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcTradingmemberMastCompletedEventArgs> ExProcTradingmemberMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getTraidingClientDetailsCompletedEventArgs> getTraidingClientDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSMSUseddefinedmessageCompletedEventArgs> getSMSUseddefinedmessageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SMSuseddefinedSaveCompletedEventArgs> SMSuseddefinedSaveOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getCustodianCompletedEventArgs> getCustodianOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientListCompletedEventArgs> getClientListOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcCustdionMastCompletedEventArgs> ExProcCustdionMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getPoacategoryCompletedEventArgs> getPoacategoryOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcPoacatMastCompletedEventArgs> ExProcPoacatMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getEmployerCompletedEventArgs> getEmployerOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcEmpMastCompletedEventArgs> ExProcEmpMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getProspClientDetailsCompletedEventArgs> getProspClientDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcProsClientMastCompletedEventArgs> ExProcProsClientMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getCategoryDetailsCompletedEventArgs> getCategoryDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcCategoryMastCompletedEventArgs> ExProcCategoryMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getInstrumentDetailsCompletedEventArgs> getInstrumentDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDosInstMastCompletedEventArgs> getDosInstMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcInstrumentMastCompletedEventArgs> ExProcInstrumentMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getNarrtionMasterDetailsCompletedEventArgs> getNarrtionMasterDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcNarrtionMastCompletedEventArgs> ExProcNarrtionMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDosNarrMastCompletedEventArgs> getDosNarrMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getEmailButtonEnDeCompletedEventArgs> getEmailButtonEnDeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getEmailFaxAutomateCompletedEventArgs> getEmailFaxAutomateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ClientEmailFaxSaveCompletedEventArgs> ClientEmailFaxSaveOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getEmailFaxAutomateGridCompletedEventArgs> getEmailFaxAutomateGridOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getOpeningBalDetailsCompletedEventArgs> getOpeningBalDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getOpeningBalancesCompletedEventArgs> getOpeningBalancesOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.OpningBalSaveCompletedEventArgs> OpningBalSaveOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosOpbalMasterCompletedEventArgs> GetDosOpbalMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSqOffCtclTerminalDetailsCompletedEventArgs> getSqOffCtclTerminalDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcSqOffTermMastCompletedEventArgs> ExProcSqOffTermMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSetupParametersCompletedEventArgs> GetSetupParametersOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetSetupParametersCompletedEventArgs> SetSetupParametersOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBankPledgeMasterCompletedEventArgs> getBankPledgeMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SearchBankPledgeMasterCompletedEventArgs> SearchBankPledgeMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.BankPledgeUpdateDeleteCompletedEventArgs> BankPledgeUpdateDeleteOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBankPledgeScripCompletedEventArgs> getBankPledgeScripOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.BankPledgeScripSaveCompletedEventArgs> BankPledgeScripSaveOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBeneficiaryMasterCompletedEventArgs> GetBeneficiaryMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.BeneficiaryMasterDetailsCompletedEventArgs> BeneficiaryMasterDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBeneficiaryDetailsCompletedEventArgs> GetBeneficiaryDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SearchBeneficiaryMasterCompletedEventArgs> SearchBeneficiaryMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getCTCLterminalDetailsCompletedEventArgs> getCTCLterminalDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcCTCLterminalCompletedEventArgs> ExProcCTCLterminalOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosCTCLTerminalCompletedEventArgs> GetDosCTCLTerminalOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDirectClientMasterDetailsCompletedEventArgs> getDirectClientMasterDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDiectDPmasterCompletedEventArgs> GetDiectDPmasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetMainClientCompletedEventArgs> GetMainClientOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetInstitutionalClientCompletedEventArgs> GetInstitutionalClientOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcDirectClientMastCompletedEventArgs> ExProcDirectClientMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosDirectClientMasterCompletedEventArgs> GetDosDirectClientMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCommodityTurnOverViewCompletedEventArgs> GetCommodityTurnOverViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCommodityTurnOverBrowseCompletedEventArgs> GetCommodityTurnOverBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCommodityTurnOverExtraDetailCompletedEventArgs> GetCommodityTurnOverExtraDetailOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCommodityTurnOverUpdateCompletedEventArgs> GetCommodityTurnOverUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCommoditySpecificViewCompletedEventArgs> GetCommoditySpecificViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCommoditySpecificBrowseCompletedEventArgs> GetCommoditySpecificBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCommoditySpecificExtraDetailCompletedEventArgs> GetCommoditySpecificExtraDetailOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCommoditySpecificUpdateCompletedEventArgs> GetCommoditySpecificUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetLiqLetterExtraDetailsCompletedEventArgs> GetLiqLetterExtraDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCodeChangeConstraintsCompletedEventArgs> GetCodeChangeConstraintsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCodeChangeUpdateCompletedEventArgs> GetCodeChangeUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetScripChgsExceptionCompletedEventArgs> GetScripChgsExceptionOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SearchScripChgsExceptionCompletedEventArgs> SearchScripChgsExceptionOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetScripChgsExceptionUpdateCompletedEventArgs> GetScripChgsExceptionUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetPostingAccountCompletedEventArgs> GetPostingAccountOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetPostingAccountDetailCompletedEventArgs> GetPostingAccountDetailOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetPostAccountDtlUpdateCompletedEventArgs> GetPostAccountDtlUpdateOperationCompleted;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ExProcPostAccountDtlOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSpecialBrokOtherDtlsCompletedEventArgs> getSpecialBrokOtherDtlsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSpecialTermsBrokDetailsCompletedEventArgs> GetSpecialTermsBrokDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSpecialTermCondBrokerageUpdateCompletedEventArgs> GetSpecialTermCondBrokerageUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDealerMasterViewCompletedEventArgs> GetDealerMasterViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDealerMasterDetailsCompletedEventArgs> GetDealerMasterDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SearchDealerMasterCompletedEventArgs> SearchDealerMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDealerMasterUpdateCompletedEventArgs> GetDealerMasterUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBranchMasterViewCompletedEventArgs> GetBranchMasterViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBranchMasterDetailsCompletedEventArgs> GetBranchMasterDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBranchMasterUpdateCompletedEventArgs> GetBranchMasterUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSetupBankUniqueNoCompletedEventArgs> GetSetupBankUniqueNoOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSetupAccountsMasterCompletedEventArgs> GetSetupAccountsMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosSetupAccountsMasterCompletedEventArgs> GetDosSetupAccountsMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSetupAccountsDetailsCompletedEventArgs> GetSetupAccountsDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SearchSetupAccountMasterCompletedEventArgs> SearchSetupAccountMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSetupAccountMasterUpdateCompletedEventArgs> GetSetupAccountMasterUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCashCompanyMasterViewCompletedEventArgs> GetCashCompanyMasterViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCashCompanyMasterDetailsCompletedEventArgs> GetCashCompanyMasterDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosCashCompanyMasterCompletedEventArgs> GetDosCashCompanyMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs> SearchCashCompanyMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCashCompanyMasterUpdateCompletedEventArgs> GetCashCompanyMasterUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetNormalBrokerageViewCompletedEventArgs> GetNormalBrokerageViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetNormalBrokerageUpdateCompletedEventArgs> GetNormalBrokerageUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetNormalBrokerageBrowseCompletedEventArgs> GetNormalBrokerageBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosNormalBrokerageCompletedEventArgs> GetDosNormalBrokerageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDeliveryBrokerageViewCompletedEventArgs> GetDeliveryBrokerageViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDeliveryBrokerageBrowseCompletedEventArgs> GetDeliveryBrokerageBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDeliveryBrokerageUpdateCompletedEventArgs> GetDeliveryBrokerageUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosDeliveryBrokerageCompletedEventArgs> GetDosDeliveryBrokerageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetTerminalBrokerageViewCompletedEventArgs> GetTerminalBrokerageViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetTerminalBrokerageBrowseCompletedEventArgs> GetTerminalBrokerageBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetTerminalBrokerageUpdateCompletedEventArgs> GetTerminalBrokerageUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosTerminalBrokerageCompletedEventArgs> GetDosTerminalBrokerageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBSETranBasicDtlsCompletedEventArgs> getBSETranBasicDtlsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBSETranBasicDtlsBrowseCompletedEventArgs> getBSETranBasicDtlsBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBSETranBasicDtlsViewCompletedEventArgs> getBSETranBasicDtlsViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBSETranBasicDtlsCrudCompletedEventArgs> getBSETranBasicDtlsCrudOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetOptionWriterBrokerageViewCompletedEventArgs> GetOptionWriterBrokerageViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetOptionWriterBrokerageBrowseCompletedEventArgs> GetOptionWriterBrokerageBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetOptionWriterBrokerageUpdateCompletedEventArgs> GetOptionWriterBrokerageUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosOptionWriterBrokerageCompletedEventArgs> GetDosOptionWriterBrokerageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCarryForwardBrokerageViewCompletedEventArgs> GetCarryForwardBrokerageViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCarryForwardBrokerageBrowseCompletedEventArgs> GetCarryForwardBrokerageBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCarryForwardBrokerageUpdateCompletedEventArgs> GetCarryForwardBrokerageUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosCarryForwardBrokerageCompletedEventArgs> GetDosCarryForwardBrokerageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetTurnoverBrokerageViewCompletedEventArgs> GetTurnoverBrokerageViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetTurnOverBrokerageBrowseCompletedEventArgs> GetTurnOverBrokerageBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetTurnOverBrokerageUpdateCompletedEventArgs> GetTurnOverBrokerageUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosTurnOverBrokerageCompletedEventArgs> GetDosTurnOverBrokerageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetClientScripBrokerageViewCompletedEventArgs> GetClientScripBrokerageViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetClientScripBrokerageBrowseCompletedEventArgs> GetClientScripBrokerageBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SearchClientScripBrokerageCompletedEventArgs> SearchClientScripBrokerageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetClientScripBrokerageUpdateCompletedEventArgs> GetClientScripBrokerageUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosClientScripBrokerageCompletedEventArgs> GetDosClientScripBrokerageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientScripCompanyCompletedEventArgs> getClientScripCompanyOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetClientScripnNameCompletedEventArgs> GetClientScripnNameOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetConsolidatedScripViewCompletedEventArgs> GetConsolidatedScripViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetConsolidatedScripBrkBrowseCompletedEventArgs> GetConsolidatedScripBrkBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetConsolidatedScripBrokerageUpdateCompletedEventArgs> GetConsolidatedScripBrokerageUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosConsolidatedScripBrokerageCompletedEventArgs> GetDosConsolidatedScripBrokerageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBrokerageSharingViewCompletedEventArgs> GetBrokerageSharingViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBrokerageSharingBrowseCompletedEventArgs> GetBrokerageSharingBrowseOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBrokerageSharingUpdateCompletedEventArgs> GetBrokerageSharingUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDosBrokerageSharingCompletedEventArgs> GetDosBrokerageSharingOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getNRIFileExpClientCompletedEventArgs> getNRIFileExpClientOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetFamilyDetailsCompletedEventArgs> GetFamilyDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBlankFamilySegmentActivationCompletedEventArgs> GetBlankFamilySegmentActivationOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetFamilySegmentActivationCompletedEventArgs> GetFamilySegmentActivationOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetFamilyOtherDetailsCompletedEventArgs> GetFamilyOtherDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getfamilyCompletedEventArgs> getfamilyOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetFamilyDetailsCompletedEventArgs> SetFamilyDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getfamilyMasterSearchCompletedEventArgs> getfamilyMasterSearchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCourierMasterCompletedEventArgs> GetCourierMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetCourierMasterCompletedEventArgs> SetCourierMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSubfamilyCompletedEventArgs> GetSubfamilyOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSubGroupMasterCompletedEventArgs> GetSubGroupMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetSubGroupMasterCompletedEventArgs> SetSubGroupMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSubGroupMasterSearchCompletedEventArgs> getSubGroupMasterSearchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetAnalystMasterCompletedEventArgs> GetAnalystMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetAnalystMasterCompletedEventArgs> SetAnalystMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetScripAnalystMasterCompletedEventArgs> GetScripAnalystMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetScripAnalystCompletedEventArgs> SetScripAnalystOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetQueryFIICheckGet_DetailsCompletedEventArgs> GetQueryFIICheckGet_DetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetQueryFIIConfMasterViewCompletedEventArgs> GetQueryFIIConfMasterViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetQueryFIIConfMasterUpdateCompletedEventArgs> GetQueryFIIConfMasterUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SearchQueryFIIConfMasterCompletedEventArgs> SearchQueryFIIConfMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetZoneDetailsCompletedEventArgs> GetZoneDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetZonalCompletedEventArgs> GetZonalOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetIntroducerMasterCompletedEventArgs> GetIntroducerMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetIntroducerMasterCompletedEventArgs> SetIntroducerMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetTeamLeaderMasterCompletedEventArgs> GetTeamLeaderMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetTeamLeaderMasterCompletedEventArgs> SetTeamLeaderMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetReferenceMasterCompletedEventArgs> GetReferenceMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GenerateRefStateListCompletedEventArgs> GenerateRefStateListOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetReferenceMasterCompletedEventArgs> SetReferenceMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetOccupationCompletedEventArgs> GetOccupationOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDesignationCompletedEventArgs> GetDesignationOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetAddProofCompletedEventArgs> GetAddProofOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetFatcaMastersCompletedEventArgs> GetFatcaMastersOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetRelationshipMasterCompletedEventArgs> GetRelationshipMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetRelationshipMasterCompletedEventArgs> SetRelationshipMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetFullProductMasterCompletedEventArgs> GetFullProductMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetProductMasterCompletedEventArgs> SetProductMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetRemissierorderpassonCompletedEventArgs> GetRemissierorderpassonOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.RemiserFileUploadCompletedEventArgs> RemiserFileUploadOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.BulkRemiOrdUploadCompletedEventArgs> BulkRemiOrdUploadOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.OdinMarginDataViewCompletedEventArgs> OdinMarginDataViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.OdinMarginSaveCompletedEventArgs> OdinMarginSaveOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCmsBankCompletedEventArgs> GetCmsBankOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExcelCmsBankCompletedEventArgs> GetExcelCmsBankOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.CMSBankCompletedEventArgs> CMSBankOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBankCodeDetailsCompletedEventArgs> getBankCodeDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getMastersCompletedEventArgs> getMastersOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetCmsBankDetailsCompletedEventArgs> GetCmsBankDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetInstruChargeCompletedEventArgs> GetInstruChargeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SaveInstruChargeCompletedEventArgs> SaveInstruChargeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExchInstrAddCompletedEventArgs> GetExchInstrAddOperationCompleted;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SearchExchInstrAddOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientQueryDetailsCompletedEventArgs> getClientQueryDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientQryIndDetCompletedEventArgs> getClientQryIndDetOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getQueryDetailsCompletedEventArgs> getQueryDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getQueryDetailsTestCompletedEventArgs> getQueryDetailsTestOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetClientMastDPIDCompletedEventArgs> GetClientMastDPIDOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSplitDPMasterCompletedEventArgs> GetSplitDPMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getdpSearchMasterCompletedEventArgs> getdpSearchMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetdpidDetailsCompletedEventArgs> GetdpidDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.DematDetailsCheckCompletedEventArgs> DematDetailsCheckOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSearchMasterCompletedEventArgs> getSearchMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetClientAddressCompletedEventArgs> GetClientAddressOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getstatecitylookupCompletedEventArgs> getstatecitylookupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetAddressDetailsCompletedEventArgs> GetAddressDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetUccDetailsCompletedEventArgs> GetUccDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetUccUpdateCompletedEventArgs> GetUccUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetNomineeUpdateCompletedEventArgs> GetNomineeUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientGlobalOptionCompletedEventArgs> getClientGlobalOptionOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetGlobalOptUpdateCompletedEventArgs> GetGlobalOptUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetClientMastBrokCompletedEventArgs> GetClientMastBrokOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBrokMasterCompletedEventArgs> GetBrokMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetChargeCodeMasterCompletedEventArgs> GetChargeCodeMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBrokUpdateCompletedEventArgs> GetBrokUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetContractSTPSettingCompletedEventArgs> GetContractSTPSettingOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetContractSTPDetailsCompletedEventArgs> GetContractSTPDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getExchangeMasterCompletedEventArgs> getExchangeMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getEmployeeTargetMasterCompletedEventArgs> getEmployeeTargetMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExchangeMasterDetailCompletedEventArgs> GetExchangeMasterDetailOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetEmpTargetMasterCompletedEventArgs> SetEmpTargetMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGroupExchangeBookCompletedEventArgs> getGroupExchangeBookOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGroupExchangeBookDetailCompletedEventArgs> getGroupExchangeBookDetailOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getExchBookTypeComboCompletedEventArgs> getExchBookTypeComboOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getAccountGroupDetailCompletedEventArgs> getAccountGroupDetailOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getAccountGroupMasterCompletedEventArgs> getAccountGroupMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGroupCodeUpdateCompletedEventArgs> getGroupCodeUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getAccountGroupComboCompletedEventArgs> getAccountGroupComboOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.CheckGroupCodeCompletedEventArgs> CheckGroupCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGlobalChargesDetailsCompletedEventArgs> getGlobalChargesDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGlobalChargesUpdateCompletedEventArgs> getGlobalChargesUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getChargesUpdateDetailsCompletedEventArgs> getChargesUpdateDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getChargesMasterGridCompletedEventArgs> getChargesMasterGridOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ClientMasterInfoCompletedEventArgs> ClientMasterInfoOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientMaxCountCompletedEventArgs> getClientMaxCountOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getIndClientDetCompletedEventArgs> getIndClientDetOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSearchClientCompletedEventArgs> getSearchClientOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSearchClientDtlsCompletedEventArgs> getSearchClientDtlsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientSearchbyClientCodeCompletedEventArgs> getClientSearchbyClientCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getISINCodebyScripCodeCompletedEventArgs> getISINCodebyScripCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDirectClCodedetCompletedEventArgs> getDirectClCodedetOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.clientMasterCompletedEventArgs> clientMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientCountCompletedEventArgs> getClientCountOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getFirstHolderCompletedEventArgs> getFirstHolderOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSecondHolderCompletedEventArgs> getSecondHolderOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getThirdHolderCompletedEventArgs> getThirdHolderOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getAdditionalInformCompletedEventArgs> getAdditionalInformOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getKRALookupCompletedEventArgs> getKRALookupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getAddnlGridLookupCompletedEventArgs> getAddnlGridLookupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getjallaLorICompletedEventArgs> getjallaLorIOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getjallaLorIICompletedEventArgs> getjallaLorIIOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getjallaLorIIICompletedEventArgs> getjallaLorIIIOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBrokerageCompletedEventArgs> getBrokerageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getUserDefineDetailIICompletedEventArgs> getUserDefineDetailIIOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getUserDefineCompletedEventArgs> getUserDefineOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSmsInfoCompletedEventArgs> getSmsInfoOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientStatusCompletedEventArgs> getClientStatusOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBasicDataIVCompletedEventArgs> getBasicDataIVOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getJointHolderCompletedEventArgs> getJointHolderOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getUccMastDetailsCompletedEventArgs> getUccMastDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGenOptICompletedEventArgs> getGenOptIOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGenOptIICompletedEventArgs> getGenOptIIOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGenOptIIICompletedEventArgs> getGenOptIIIOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGenOptIVCompletedEventArgs> getGenOptIVOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGenOptVCompletedEventArgs> getGenOptVOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGenOptVICompletedEventArgs> getGenOptVIOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getReferenceDetailsCompletedEventArgs> getReferenceDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSearchMasterDetailCompletedEventArgs> getSearchMasterDetailOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ClientMasterUpdateCompletedEventArgs> ClientMasterUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getKRADetailsICompletedEventArgs> getKRADetailsIOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBrokCodeMasterCompletedEventArgs> getBrokCodeMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getKRADetailsIICompletedEventArgs> getKRADetailsIIOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBankandDpDetailsCompletedEventArgs> getBankandDpDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getInstitutionParameterDetailsCompletedEventArgs> getInstitutionParameterDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getMinorCompletedEventArgs> getMinorOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBrokerageIDetailsCompletedEventArgs> getBrokerageIDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBrokerageIIDetailsCompletedEventArgs> getBrokerageIIDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBrokerageIIIDetailsCompletedEventArgs> getBrokerageIIIDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSmsUserDefineDetailsCompletedEventArgs> getSmsUserDefineDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getOtherDetailsCompletedEventArgs> getOtherDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBillingDetailsCompletedEventArgs> getBillingDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getRemissierDetailsCompletedEventArgs> getRemissierDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getExtraDetailsCompletedEventArgs> getExtraDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSegmentProductDetailsCompletedEventArgs> getSegmentProductDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs> getMasterDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBenMasterDetailsCompletedEventArgs> getBenMasterDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSubBrokerDetailsCompletedEventArgs> getSubBrokerDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGroupMasterDetailCompletedEventArgs> getGroupMasterDetailOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGroupingDetailsCompletedEventArgs> getGroupingDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getOtherDetailsMasterCompletedEventArgs> getOtherDetailsMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getFirmBehaviourCompletedEventArgs> getFirmBehaviourOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getLabelidentifierCompletedEventArgs> getLabelidentifierOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getEditRecCompletedEventArgs> getEditRecOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.DematMasterCheckCompletedEventArgs> DematMasterCheckOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDuplicateClientCompletedEventArgs> getDuplicateClientOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDuplicatePanCardCompletedEventArgs> getDuplicatePanCardOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDuplicateTerminalCompletedEventArgs> getDuplicateTerminalOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getJointHolderDetailsCompletedEventArgs> getJointHolderDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientCodeTermcodeCompletedEventArgs> getClientCodeTermcodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getFatcaDetailsCompletedEventArgs> getFatcaDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetScanImageCompletedEventArgs> GetScanImageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getCentralKycDetailsCompletedEventArgs> getCentralKycDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getScanUploadMasterDetailsCompletedEventArgs> getScanUploadMasterDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.UdateScanUploadCompletedEventArgs> UdateScanUploadOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetScanUploadImageCompletedEventArgs> GetScanUploadImageOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetScanImageDetailsCompletedEventArgs> GetScanImageDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSubBrokMasterDetailCompletedEventArgs> getSubBrokMasterDetailOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSubBrokFillMasterCompletedEventArgs> getSubBrokFillMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSubBrokVariationCompletedEventArgs> GetSubBrokVariationOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetGlobalSelectionDetailsCompletedEventArgs> GetGlobalSelectionDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetMarginDetailsCompletedEventArgs> GetMarginDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertMarginDetailsCompletedEventArgs> InsertMarginDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetPeriodicityCompletedEventArgs> GetPeriodicityOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.QuickSaveMarginDetailsCompletedEventArgs> QuickSaveMarginDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getRegionalDetailsCompletedEventArgs> getRegionalDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExProcRegionalMastCompletedEventArgs> ExProcRegionalMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.get2or3dpdetailsCompletedEventArgs> get2or3dpdetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.WMSUpdateDataCompletedEventArgs> WMSUpdateDataOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getWMSClientlisttableCompletedEventArgs> getWMSClientlisttableOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientViewCompletedEventArgs> getClientViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientDetailViewCompletedEventArgs> getClientDetailViewOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getPreferenceDataCompletedEventArgs> getPreferenceDataOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertPreferenceDetailsCompletedEventArgs> InsertPreferenceDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getInstrumentDataCompletedEventArgs> getInstrumentDataOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetRelifrontendprefCompletedEventArgs> GetRelifrontendprefOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getExchRuleCompletedEventArgs> getExchRuleOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.UpdatefrontndprefCompletedEventArgs> UpdatefrontndprefOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ExportFrontendprefCompletedEventArgs> ExportFrontendprefOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getScripexbooktypeCompletedEventArgs> getScripexbooktypeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getScripCodedetailsCompletedEventArgs> getScripCodedetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ScripSearchCompletedEventArgs> ScripSearchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ScripexbooktypeaddCompletedEventArgs> ScripexbooktypeaddOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getReciptExsitingDetailsCompletedEventArgs> getReciptExsitingDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertUpdateReceiptCompletedEventArgs> InsertUpdateReceiptOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getExchangesBranchCompletedEventArgs> getExchangesBranchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetBeneFiciaryIDMapCompletedEventArgs> SetBeneFiciaryIDMapOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getPOAIDMasterCompletedEventArgs> getPOAIDMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getPOAIDDosFileCompletedEventArgs> getPOAIDDosFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetPOAIDDetailsCompletedEventArgs> GetPOAIDDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getChqbouncemasterCompletedEventArgs> getChqbouncemasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.RoleCheckforReqprocmastCompletedEventArgs> RoleCheckforReqprocmastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetdataCompletedEventArgs> GetdataOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertRequestprocMasCompletedEventArgs> InsertRequestprocMasOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertCodeChangeCompletedEventArgs> InsertCodeChangeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.RoleCheckCompletedEventArgs> RoleCheckOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDetailsfromtblCompletedEventArgs> GetDetailsfromtblOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDetailsfromImpCompletedEventArgs> GetDetailsfromImpOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getScripCodeCompletedEventArgs> getScripCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.CheckActiveBranchCompletedEventArgs> CheckActiveBranchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SearchAccountTableCompletedEventArgs> SearchAccountTableOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.FillBranchLookupCompletedEventArgs> FillBranchLookupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getExchangeCompletedEventArgs> getExchangeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getPosLimitCompletedEventArgs> getPosLimitOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.UpdatePosLimitCompletedEventArgs> UpdatePosLimitOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientClosingListCompletedEventArgs> getClientClosingListOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSegmentClosureDocumentCompletedEventArgs> getSegmentClosureDocumentOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getFirmCompletedEventArgs> getFirmOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSynchDetailsCompletedEventArgs> GetSynchDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetTurnBrokClilistCompletedEventArgs> GetTurnBrokClilistOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertDataCompletedEventArgs> InsertDataOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.DeleteDataCompletedEventArgs> DeleteDataOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetJournalDetailCompletedEventArgs> GetJournalDetailOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.CheckClientMasterCompletedEventArgs> CheckClientMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.RoleCheckforTurnBrokStDtCompletedEventArgs> RoleCheckforTurnBrokStDtOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.BrokTypeClientlistCompletedEventArgs> BrokTypeClientlistOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetExchangeListCompletedEventArgs> GetExchangeListOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBrokTypeDataCompletedEventArgs> GetBrokTypeDataOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBrokeTypeBrokCodeCompletedEventArgs> GetBrokeTypeBrokCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertBrokTypeDataCompletedEventArgs> InsertBrokTypeDataOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ClientCodeExistCompletedEventArgs> ClientCodeExistOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetClientNamelistCompletedEventArgs> GetClientNamelistOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getStatelookupCompletedEventArgs> getStatelookupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getcommodityDetCompletedEventArgs> getcommodityDetOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertUpdateComDetCompletedEventArgs> InsertUpdateComDetOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getStateWiseStampCompletedEventArgs> getStateWiseStampOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetStateWiseStampCompletedEventArgs> SetStateWiseStampOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBranchGrpMasterCompletedEventArgs> getBranchGrpMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertBrGroupCompletedEventArgs> InsertBrGroupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.DelBranchGrpCompletedEventArgs> DelBranchGrpOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getCTCLIPMasterCompletedEventArgs> getCTCLIPMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SaveCTCLIPMastCompletedEventArgs> SaveCTCLIPMastOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertUpdateAppPersonCompletedEventArgs> InsertUpdateAppPersonOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertUpdateChqRetMasterCompletedEventArgs> InsertUpdateChqRetMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getChequeBounceBoxMasterCompletedEventArgs> getChequeBounceBoxMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertUpdateChqBoxCompletedEventArgs> InsertUpdateChqBoxOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSubProductMasterCompletedEventArgs> getSubProductMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetSubProductDetailsCompletedEventArgs> GetSubProductDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getCouriermasterdaytodayCompletedEventArgs> getCouriermasterdaytodayOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getCourierGridDetailsCompletedEventArgs> getCourierGridDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertUpCorierDispatchCompletedEventArgs> InsertUpCorierDispatchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSpanPickUpDetailsCompletedEventArgs> getSpanPickUpDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ChargeCodeSearchCompletedEventArgs> ChargeCodeSearchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SpanPickupExcelScCompletedEventArgs> SpanPickupExcelScOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ModifySpanDataCompletedEventArgs> ModifySpanDataOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SpanPickupCompletedEventArgs> SpanPickupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getSExchangeDetailsCompletedEventArgs> getSExchangeDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetBrokerMasterCompletedEventArgs> GetBrokerMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBrokerAccCriteriaCompletedEventArgs> getBrokerAccCriteriaOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBrokerDetailsCompletedEventArgs> getBrokerDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.UpdateBrokerMasterCompletedEventArgs> UpdateBrokerMasterOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getScripvaluationCompletedEventArgs> getScripvaluationOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SaveclientscripvalCompletedEventArgs> SaveclientscripvalOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ImportScripFileCompletedEventArgs> ImportScripFileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getClientBrokDetailsCompletedEventArgs> getClientBrokDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getpoductCodeCompletedEventArgs> getpoductCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBrokCodeCompletedEventArgs> getBrokCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getExtraChargesCodeCompletedEventArgs> getExtraChargesCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SaveBrokVariatnCompletedEventArgs> SaveBrokVariatnOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SaveExtraVariatnCompletedEventArgs> SaveExtraVariatnOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getHSNDetailsCompletedEventArgs> getHSNDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.InsertHSNDetailsCompletedEventArgs> InsertHSNDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getDisplayJvInvoicenumberCompletedEventArgs> getDisplayJvInvoicenumberOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getGenerateJvInvoicenumberCompletedEventArgs> getGenerateJvInvoicenumberOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetDetailCompletedEventArgs> GetDetailOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SetSpanshortperCompletedEventArgs> SetSpanshortperOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.ChargecodedetCompletedEventArgs> ChargecodedetOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getTermCompletedEventArgs> getTermOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.setTermCompletedEventArgs> setTermOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getUserdefinedModirecCompletedEventArgs> getUserdefinedModirecOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.UpdateUserdefinedrecCompletedEventArgs> UpdateUserdefinedrecOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getMFscripexchangeCompletedEventArgs> getMFscripexchangeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.insertfilefetchCompletedEventArgs> insertfilefetchOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.insertfiledirectCompletedEventArgs> insertfiledirectOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetStateGstAccDetCompletedEventArgs> GetStateGstAccDetOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SaveStateGstAccCompletedEventArgs> SaveStateGstAccOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetStateAccDetailsCompletedEventArgs> GetStateAccDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getUnMarkPledgeStockCompletedEventArgs> getUnMarkPledgeStockOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SaveUnMarkPledgeStockCompletedEventArgs> SaveUnMarkPledgeStockOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getContentBranchFamilyCompletedEventArgs> getContentBranchFamilyOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getrmscatlookupCompletedEventArgs> getrmscatlookupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.setrmscatlookupCompletedEventArgs> setrmscatlookupOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getrmschildcatCompletedEventArgs> getrmschildcatOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.setrmschildcatCompletedEventArgs> setrmschildcatOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.submodifyPledgeCompletedEventArgs> submodifyPledgeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SaveModifyPledgeeCodeCompletedEventArgs> SaveModifyPledgeeCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.CheckDuplicateValueCompletedEventArgs> CheckDuplicateValueOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.VerifyPANNoCompletedEventArgs> VerifyPANNoOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.IgnorePanVerificationCompletedEventArgs> IgnorePanVerificationOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetClientMastClientCommompletedEventArgs> GetClientMastClientCommonOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetClientCommItemUpdateCompletedEventArgs> GetClientCommItemUpdateOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetZonalCodeCompletedEventArgs> GetZonalCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getAtomPaymentGatewayCompletedEventArgs> getAtomPaymentGatewayOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.saveAtomPaymentGatewayCompletedEventArgs> saveAtomPaymentGatewayOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getPOAPledgeeScripCompletedEventArgs> getPOAPledgeeScripOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getEkycMainDetailsCompletedEventArgs> getEkycMainDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getEkycDocDetailsCompletedEventArgs> getEkycDocDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getEkycpdfDocDetailsCompletedEventArgs> getEkycpdfDocDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getMobileEmailDetailsCompletedEventArgs> getMobileEmailDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getEkycAddressDetailsCompletedEventArgs> getEkycAddressDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getEkycBankandDematDetailsCompletedEventArgs> getEkycBankandDematDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.SaveREkycDetailsCompletedEventArgs> SaveREkycDetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.GetEkychelperfileCompletedEventArgs> GetEkychelperfileOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.saveEkychelperfiledetailsCompletedEventArgs> saveEkychelperfiledetailsOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.CheckVolBrokCodeCompletedEventArgs> CheckVolBrokCodeOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getPoatoNonPoaCompletedEventArgs> getPoatoNonPoaOperationCompleted;
        
        private System.EventHandler<FenraTo.MasterProxy.getBulkBankandDpDetailsCompletedEventArgs> getBulkBankandDpDetailsOperationCompleted;
    }
}
