using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace FenraTo.DayToDayProxy
{
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService
    {
        #region LD
        private BackgroundWorker _BackgroundWorker = null;
        private Exception _Exception = null;
        private EventHandler<UpdateBulkbrokerageCompletedEventArgs> UpdateBulkbrokerageCompletedonly;
        private EventHandler<getBulkbrokeragedetCompletedEventArgs> getBulkbrokeragedetCompletedonly;
        private EventHandler<getProductCompletedEventArgs> getProductCompletedOnly;
        private EventHandler<OTPNonConfSqOffsaveCompletedEventArgs> OTPNonConfSqOffsaveCompletedonly;
        private EventHandler<MenuLevelCompletedEventArgs> MenuLevelCompletedonly;
        private EventHandler<GetFirmMasterCompletedEventArgs> GetFirmMasterCompletedOnly;
        private EventHandler<bentoclientDetailsCompletedEventArgs> bentoclientDetailsCompletedonly;
        private EventHandler<beneficiarytoclientCompletedEventArgs> beneficiarytoclientCompletedonly;
        private EventHandler<BentoClExpExclCompletedEventArgs> BentoClExpExclCompletedonly;
        private EventHandler<bentoclimarginformulaCompletedEventArgs> bentoclimarginformulaCompletedonly;
        private EventHandler<bentocliformulaCompletedEventArgs> bentocliformulaCompletedonly;
        private EventHandler<bentocliinsertCompletedEventArgs> bentocliinsertCompletedonly;
        private EventHandler<AutobentransferCompletedEventArgs> AutobentransferCompletedonly;
        private EventHandler<AutobenformulaCompletedEventArgs> AutobenformulaCompletedonly;
        private EventHandler<SaveAutobentransferCompletedEventArgs> SaveAutobentransferCompletedonly;
        private EventHandler<getSettlementCloseCompletedEventArgs> getSettlementCloseCompletedonly;
        private EventHandler<getSettlementDetailsCompletedEventArgs> getSettlementDetailsCompletedonly;
        private EventHandler<getLastChqNoWithDRCRCompletedEventArgs> getLastChqNoWithDRCRCompletedonly;
        private EventHandler<CashBankPayDetailsCompletedEventArgs> CashBankPayDetailsCompletedonly;
        private EventHandler<CashBankPaySearchCompletedEventArgs> CashBankPaySearchCompletedonly;
        private EventHandler<getCashBankEditCompletedEventArgs> getCashBankEditCompletedonly;
        private EventHandler<PersonalbalanceCompletedEventArgs> PersonalbalanceCompletedonly;
        private EventHandler<CashBankProcedureCompletedEventArgs> CashBankProcedureCompletedonly;
        private EventHandler<JournalProcedureCompletedEventArgs> JournalProcedureCompletedonly;
        private EventHandler<getJournalEditCompletedEventArgs> getJournalEditCompletedonly;
        private EventHandler<fnVoucherClientValidateCompletedEventArgs> fnVoucherClientValidateCompletedonly;
        private EventHandler<showcashCompletedEventArgs> showcashCompletedonly;
        private EventHandler<GetFooterDetailCompletedEventArgs> GetFooterDetailCompletedOnly;
        private EventHandler<SaveFooterDetailCompletedEventArgs> SaveFooterDetailCompletedOnly;
        private EventHandler<UpdateFooterDetailCompletedEventArgs> UpdateFooterDetailCompletedOnly;
        private EventHandler<GetLayoutNameCompletedEventArgs> GetLayoutNameCompletedOnly;
        private EventHandler<DeleteFooterDetailCompletedEventArgs> DeleteFooterDetailCompletedOnly;
        private EventHandler<FillBeneficaryChargesCompletedEventArgs> FillBeneficaryChargesCompletedonly;
        private EventHandler<BookTypeCodeCompletedEventArgs> BookTypeCodeCompletedonly;
        private EventHandler<NoDeliveryInfoCompletedEventArgs> NoDeliveryInfoCompletedOnly;
        private EventHandler<UpdateDelMarkingCompletedEventArgs> UpdateDelMarkingCompletedOnly;
        private EventHandler<GetCllistTableCompletedEventArgs> GetCllistTableCompletedOnly;
        private EventHandler<GetTranasactionDataCompletedEventArgs> GetTranasactionDataCompletedOnly;
        private EventHandler<SetDeleteTransactionCompletedEventArgs> SetDeleteTransactionCompletedOnly;
        private EventHandler<getBrTrnClientlisttableCompletedEventArgs> getBrTrnClientlisttableCompletedOnly;
        private EventHandler<CheckActiveInactiveClientsCompletedEventArgs> CheckActiveInactiveClientsCompletedOnly;
        private EventHandler<GetBrTransCompletedEventArgs> GetBrTransCompletedOnly;
        private EventHandler<getclientnetrateCompletedEventArgs> getclientnetrateCompletedonly;
        private EventHandler<ClientradesforbrtrfCompletedEventArgs> ClientradesforbrtrfCompletedonly;
        private EventHandler<GetDematShareClientListCompletedEventArgs> GetDematShareClientListCompletedOnly;
        private EventHandler<GetDematTransactionforDeleteCompletedEventArgs> GetDematTransactionforDeleteCompletedOnly;
        private EventHandler<DeleteDematShareDeltionFileCompletedEventArgs> DeleteDematShareDeltionFileCompletedOnly;
        private EventHandler<getPhysicalSharesForDeleteCompletedEventArgs> getPhysicalSharesForDeleteCompletedOnly;
        private EventHandler<setPhysicaltradesfordeleteCompletedEventArgs> setPhysicaltradesfordeleteCompletedOnly;
        private EventHandler<CheckSettleLockCompletedEventArgs> CheckSettleLockCompletedonly;
        private EventHandler<getDematShareEditionDetCompletedEventArgs> getDematShareEditionDetCompletedOnly;
        private EventHandler<getDematShareEditionDetZoomCompletedEventArgs> getDematShareEditionDetZoomCompletedOnly;
        private EventHandler<SaveDematShareEditionDetCompletedEventArgs> SaveDematShareEditionDetCompletedOnly;
        private EventHandler<GetDematshareCllstEditCompletedEventArgs> GetDematshareCllstEditCompletedOnly;
        private EventHandler<GetDematTransactionforeditCompletedEventArgs> GetDematTransactionforeditCompletedOnly;
        private EventHandler<AutoDematCllistCompletedEventArgs> AutoDematCllistCompletedonly;
        private EventHandler<GetAutoDematTransModificationCompletedEventArgs> GetAutoDematTransModificationCompletedOnly;
        private EventHandler<setClientradesforModiCompletedEventArgs> setClientradesforModiCompletedOnly;
        private EventHandler<getDpCodeIDDepCompletedEventArgs> getDpCodeIDDepCompletedOnly;
        private EventHandler<getDirectClientCompletedEventArgs> getDirectClientCompletedOnly;
        private EventHandler<getParticularClientDetailsCompletedEventArgs> getParticularClientDetailsCompletedOnly;
        private EventHandler<getPaymentRequestCompletedEventArgs> getPaymentRequestCompletedOnly;
        private EventHandler<SetPaymentRequest_SaveCompletedEventArgs> SetPaymentRequest_SaveCompletedOnly;
        private EventHandler<LDClientDebarredCompletedEventArgs> LDClientDebarredCompletedonly;
        private EventHandler<LDGridDataCompletedEventArgs> LDGridDataCompletedonly;
        private EventHandler<LDUpdateQueryCompletedEventArgs> LDUpdateQueryCompletedonly;
        private EventHandler<LDSave_PaymentPenToInProcCompletedEventArgs> LDSave_PaymentPenToInProcCompletedonly;
        private EventHandler<LDImport_PaymentRequestCompletedEventArgs> LDImport_PaymentRequestCompletedonly;
        private EventHandler<getIntraDayPayoutCompletedEventArgs> getIntraDayPayoutCompletedOnly;
        private EventHandler<getIntraDayVerificationCompletedEventArgs> getIntraDayVerificationCompletedonly;
        private EventHandler<getIntraDaySaveCompletedEventArgs> getIntraDaySaveCompletedonly;
        private EventHandler<GetCalloutDetailsCompletedEventArgs> GetCalloutDetailsCompletedOnly;
        private EventHandler<getIntraDayFilePayOutCompletedEventArgs> getIntraDayFilePayOutCompletedOnly;
        private EventHandler<GetCustmrkupsumCompletedEventArgs> GetCustmrkupsumCompletedOnly;
        private EventHandler<UpdateCustmrkupCompletedEventArgs> UpdateCustmrkupCompletedOnly;
        private EventHandler<GetContractCancelledCompletedEventArgs> GetContractCancelledCompletedOnly;
        private EventHandler<GetfilepathnameCompletedEventArgs> GetfilepathnameCompletedOnly;
        private EventHandler<GetfirmBehaviourCompletedEventArgs> GetfirmBehaviourCompletedOnly;
        private EventHandler<GetBatchnoCompletedEventArgs> GetBatchnoCompletedOnly;
        private EventHandler<GetnetRateCompletedEventArgs> GetnetRateCompletedOnly;
        private EventHandler<getClientlistCompletedEventArgs> getClientlistCompletedonly;
        private EventHandler<getcheckedclientCompletedEventArgs> getcheckedclientCompletedonly;
        private EventHandler<GetInstitutionalsummaryCompletedEventArgs> GetInstitutionalsummaryCompletedOnly;
        private EventHandler<getfamilyCompletedEventArgs> getfamilyCompletedonly;
        private EventHandler<ExecuteInstupdateCompletedEventArgs> ExecuteInstupdateCompletedonly;
        private EventHandler<ExecuteProcCashTurnbrokCompletedEventArgs> ExecuteProcCashTurnbrokCompletedonly;
        private EventHandler<ExecuteProcinstunmarkCompletedEventArgs> ExecuteProcinstunmarkCompletedonly;
        private EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs> ExecuteProcCashRestoremarketCompletedonly;
        private EventHandler<ExecuteProcFoRestoremarketCompletedEventArgs> ExecuteProcFoRestoremarketCompletedonly;
        private EventHandler<GetBSE6a7afileCompletedEventArgs> GetBSE6a7afileCompletedonly;
        private EventHandler<GetOrddetwithTradeCompletedEventArgs> GetOrddetwithTradeCompletedonly;
        private EventHandler<GetOrderwisedetailsCompletedEventArgs> GetOrderwisedetailsCompletedOnly;
        private EventHandler<GetClientCumulativeorddetCompletedEventArgs> GetClientCumulativeorddetCompletedOnly;
        private EventHandler<GetExContractprintCompletedEventArgs> GetExContractprintCompletedOnly;
        private EventHandler<GetSTPClientDetCompletedEventArgs> GetSTPClientDetCompletedOnly;
        private EventHandler<GetBlockOmgeoCompletedEventArgs> GetBlockOmgeoCompletedOnly;
        private EventHandler<GetOmgeoBreakupCompletedEventArgs> GetOmgeoBreakupCompletedOnly;
        private EventHandler<GetOmgeoLevelrecdetCompletedEventArgs> GetOmgeoLevelrecdetCompletedOnly;
        private EventHandler<getdefaultdownloadCompletedEventArgs> getdefaultdownloadCompletedonly;
        private EventHandler<RoleCheckCompletedEventArgs> RoleCheckCompletedonly;
        private EventHandler<getGstvaluesCompletedEventArgs> getGstvaluesCompletedonly;
        private EventHandler<FillSubscriptionChargesCompletedEventArgs> FillSubscriptionChargesCompletedonly;
        private EventHandler<getlookupCompletedEventArgs> getlookupCompletedonly;
        private EventHandler<GetSubScrpChargeCompletedEventArgs> GetSubScrpChargeCompletedOnly;
        private EventHandler<GetLiqLayoutDetailCompletedEventArgs> GetLiqLayoutDetailCompletedOnly;
        private EventHandler<PaymentDeterminationDetailsCompletedEventArgs> PaymentDeterminationDetailsCompletedonly;
        private EventHandler<getLastChqNoCompletedEventArgs> getLastChqNoCompletedonly;
        private EventHandler<getRTGSLastCheqNoCompletedEventArgs> getRTGSLastCheqNoCompletedonly;
        private EventHandler<PaytoreleasenormalCompletedEventArgs> PaytoreleasenormalCompletedonly;
        private EventHandler<PaytoreleasesaveCompletedEventArgs> PaytoreleasesaveCompletedonly;
        private EventHandler<getPayDetLastChqNoCompletedEventArgs> getPayDetLastChqNoCompletedonly;
        private EventHandler<getSettelmentMasterDetailsCompletedEventArgs> getSettelmentMasterDetailsCompletedonly;
        private EventHandler<ExProcSettleMastCompletedEventArgs> ExProcSettleMastCompletedonly;
        private EventHandler<getDosReportSettelmentMasterCompletedEventArgs> getDosReportSettelmentMasterCompletedonly;
        private EventHandler<getBankCodeDetailsCompletedEventArgs> getBankCodeDetailsCompletedonly;
        private EventHandler<GetBankRecoDetailsCompletedEventArgs> GetBankRecoDetailsCompletedonly;
        private EventHandler<getPayoutDateLimitCompletedEventArgs> getPayoutDateLimitCompletedonly;
        private EventHandler<InsertReconcileRecordsCompletedEventArgs> InsertReconcileRecordsCompletedonly;
        private EventHandler<createReceiptImportFileCompletedEventArgs> createReceiptImportFileCompletedonly;
        private EventHandler<getJvDetailsCompletedEventArgs> getJvDetailsCompletedonly;
        private EventHandler<JvSaveDetailsCompletedEventArgs> JvSaveDetailsCompletedonly;
        private EventHandler<getBankDetailsCompletedEventArgs> getBankDetailsCompletedonly;
        private EventHandler<GetMannualRecoDetailsCompletedEventArgs> GetMannualRecoDetailsCompletedonly;
        private EventHandler<SaveMannualRecoDetailsCompletedEventArgs> SaveMannualRecoDetailsCompletedonly;
        private EventHandler<getMonthYearDetailsCompletedEventArgs> getMonthYearDetailsCompletedonly;
        private EventHandler<getClientSecurityCompletedEventArgs> getClientSecurityCompletedonly;
        private EventHandler<GetIBTLookupCompletedEventArgs> GetIBTLookupCompletedOnly;
        private EventHandler<UpdateIBTCompletedEventArgs> UpdateIBTCompletedOnly;
        private EventHandler<getCustodialClientlisttableCompletedEventArgs> getCustodialClientlisttableCompletedOnly;
        private EventHandler<SetCustodialDVPBreakupCompletedEventArgs> SetCustodialDVPBreakupCompletedOnly;
        private EventHandler<getNoDeliveryInformationCompletedEventArgs> GetNoDelvInfoCompletedOnly;
        private EventHandler<GetXMLFileNameCompletedEventArgs> GetXMLFileNameCompletedonly;
        private EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompletedOnly;
        private EventHandler<ShortageAllocationCompletedEventArgs> ShortageAllocationCompletedonly;
        private EventHandler<GetShortageXMLFileCompletedEventArgs> GetShortageXMLFileCompletedonly;
        private EventHandler<GetInternalCodeCompletedEventArgs> GetInternalCodeCompletedonly;
        private EventHandler<YesBankCompletedEventArgs> YesBankCompletedonly;
        private EventHandler<getAccountNumberCompletedEventArgs> getAccountNumberCompletedonly;
        private EventHandler<GetClientCodeCompletedEventArgs> GetClientCodeCompletedonly;
        private EventHandler<GetNarrationCodeCompletedEventArgs> GetNarrationCodeCompletedonly;
        private EventHandler<YesBankAddCompletedEventArgs> YesBankAddCompletedonly;
        private EventHandler<AtomYesBankAddCompletedEventArgs> AtomYesBankAddCompletedonly;
        private EventHandler<GetYesBankImageCompletedEventArgs> GetYesBankImageCompletedonly;
        private EventHandler<AtomBankAddCompletedEventArgs> AtomBankAddCompletedonly;
        private EventHandler<PaymentImportDataCompletedEventArgs> PaymentImportDataCompletedonly;
        private EventHandler<PaymentCheckerMakerCompletedEventArgs> PaymentCheckerMakerCompletedonly;
        private EventHandler<PaymentCheckerMakerSaveCompletedEventArgs> PaymentCheckerMakerSaveCompletedonly;
        private EventHandler<PaymentCheckerMakerDeleteCompletedEventArgs> PaymentCheckerMakerDeleteCompletedonly;
        private EventHandler<getAccruedrealizedCompletedEventArgs> getAccruedrealizedCompletedonly;
        private EventHandler<UpdateOmgeoBlCompletedEventArgs> UpdateOmgeoBlCompletedOnly;
        private EventHandler<GetsearchClientCompletedEventArgs> GetsearchClientCompletedOnly;
        private EventHandler<GetmasterCompletedEventArgs> GetmasterCompletedOnly;
        private EventHandler<GetDivallocationDetCompletedEventArgs> GetDivallocationDetCompletedOnly;
        private EventHandler<ExportJVfordivallocationCompletedEventArgs> ExportJVfordivallocationCompletedonly;
        private EventHandler<GetLastseriesnoCompletedEventArgs> GetLastseriesnoCompletedOnly;
        private EventHandler<getDivPoolAllocCompletedEventArgs> getDivPoolAllocCompletedonly;
        private EventHandler<getLockstateCompletedEventArgs> getLockstateCompletedonly;
        private EventHandler<POAPayinDetailsCompletedEventArgs> POAPayinDetailsCompletedonly;
        private EventHandler<poatomarketinstructionCompletedEventArgs> poatomarketinstructionCompletedonly;
        private EventHandler<poaExportCompletedEventArgs> poaExportCompletedonly;
        private EventHandler<setPoastkupdateCompletedEventArgs> setPoastkupdateCompletedonly;
        private EventHandler<getMasterDtlsCompletedEventArgs> getMasterDtlsCompletedonly;
        private EventHandler<CompanyForExchange_BooktypeCompletedEventArgs> CompanyForExchange_BooktypeCompletedonly;
        private EventHandler<ClientNetRateDtlsCompletedEventArgs> ClientNetRateDtlsCompletedonly;
        private EventHandler<SaveManualTransEntryCompletedEventArgs> SaveManualTransEntryCompletedonly;
        private EventHandler<getMTCClientListCompletedEventArgs> getMTCClientListCompletedonly;
        private EventHandler<getCheckLockStatusCompletedEventArgs> getCheckLockStatusCompletedonly;
        private EventHandler<AutoPayVoucherDetailsCompletedEventArgs> AutoPayVoucherDetailsCompletedonly;
        private EventHandler<payautoCompletedEventArgs> payautoCompletedonly;
        private EventHandler<payautoSaveCompletedEventArgs> payautoSaveCompletedonly;
        private EventHandler<getExportBonusallocCompletedEventArgs> getExportBonusallocCompletedonly;
        private EventHandler<getdetforBonusallocCompletedEventArgs> getdetforBonusallocCompletedonly;
        private EventHandler<getLiquidbeesCompletedEventArgs> getLiquidbeesCompletedonly;
        private EventHandler<saveliquidbeesallocCompletedEventArgs> saveliquidbeesallocCompletedonly;
        private EventHandler<checkisinCompletedEventArgs> checkisinCompletedonly;
        private EventHandler<getMasterdetforBonusallocCompletedEventArgs> getMasterdetforBonusallocCompletedonly;
        private EventHandler<GetBankAccountCompletedEventArgs> GetBankAccountCompletedonly;
        private EventHandler<GetReceiptRequestCompletedEventArgs> GetReceiptRequestCompletedonly;
        private EventHandler<GetClientReceiptRequestDetailsCompletedEventArgs> GetClientReceiptRequestDetailsCompletedonly;
        private EventHandler<GetReceiptRequestInitialDataCompletedEventArgs> GetReceiptRequestInitialDataCompletedonly;
        private EventHandler<SetReceiptRequestCompletedEventArgs> SetReceiptRequestCompletedonly;
        private EventHandler<AsyncCompletedEventArgs> BentoinstructionCompletedonly;
        private EventHandler<AsyncCompletedEventArgs> BenexportCompletedonly;
        private EventHandler<getImageCompletedEventArgs> getImageCompletedonly;
        private EventHandler<ImportUpdateCompletedEventArgs> ImportUpdateCompletedonly;
        private EventHandler<getColCashEquilanDetailsCompletedEventArgs> getColCashEquilanDetailsCompletedonly;
        private EventHandler<ColCashEquilanGridDetailsCompletedEventArgs> ColCashEquilanGridDetailsCompletedonly;
        private EventHandler<UpdCashEquApprlCompletedEventArgs> UpdCashEquApprlCompletedonly;
        private EventHandler<getCompanyDetailsCompletedEventArgs> getCompanyDetailsCompletedonly;
        private EventHandler<InstXLSGetClientCompletedEventArgs> InstXLSGetClientCompletedonly;
        private EventHandler<InstexcelreportCompletedEventArgs> InstexcelreportCompletedonly;
        private EventHandler<getFIIXLSFamilyMasterCompletedEventArgs> getFIIXLSFamilyMasterCompletedonly;
        private EventHandler<getSmsMasterDtlsCompletedEventArgs> getSmsMasterDtlsCompletedonly;
        private EventHandler<getSmsClientDtlsCompletedEventArgs> getSmsClientDtlsCompletedonly;
        private EventHandler<GenerateSmsChargesCompletedEventArgs> GenerateSmsChargesCompletedonly;
        private EventHandler<GetFirmNUmberCompletedEventArgs> GetFirmNUmberCompletedonly;
        private EventHandler<getNBFCtoSecuritiesDetailsCompletedEventArgs> getNBFCtoSecuritiesDetailsCompletedonly;
        private EventHandler<getNBFCtoSecuritiesDetailsFilterCompletedEventArgs> getNBFCtoSecuritiesDetailsFilterCompletedonly;
        private EventHandler<GetNBFCtoSecurityCompletedEventArgs> GetNBFCtoSecurityCompletedonly;
        private EventHandler<insertNBFCtoSecurityCompletedEventArgs> insertNBFCtoSecurityCompletedonly;
        private EventHandler<GetChequeDDCompletedEventArgs> GetChequeDDCompletedonly;
        private EventHandler<AuditReceiptRequestCompletedEventArgs> AuditReceiptRequestCompletedonly;
        private EventHandler<ChangeDeliveryStatusCompletedEventArgs> ChangeDeliveryStatusCompletedonly;
        private EventHandler<getClientdefaulterCompletedEventArgs> getClientdefaulterCompletedonly;
        private EventHandler<updateDefTagCompletedEventArgs> updateDefTagCompletedonly;
        private EventHandler<getShortMarginCliCompletedEventArgs> getShortMarginCliCompletedonly;
        private EventHandler<getExchangeOfDateCompletedEventArgs> getExchangeOfDateCompletedonly;
        private EventHandler<getDPDetAndFirmNumCompletedEventArgs> getDPDetAndFirmNumCompletedonly;
        private EventHandler<poatonbfcinstructionCompletedEventArgs> poatonbfcinstructionCompletedonly;
        private EventHandler<poatonbfcUpdationCompletedEventArgs> poatonbfcUpdationCompletedonly;
        private EventHandler<poaofftobeninstructionCompletedEventArgs> poaofftobeninstructionCompletedonly;
        private EventHandler<poaofftonbfcUpdationCompletedEventArgs> poaofftonbfcUpdationCompletedonly;
        private EventHandler<getQuasalixDetailsCompletedEventArgs> getQuasalixDetailsCompletedonly;
        private EventHandler<getSetupParameterCompletedEventArgs> getSetupParameterCompletedonly;
        private EventHandler<RefreshOfflineDataCompletedEventArgs> RefreshOfflineDataCompletedonly;
        private EventHandler<SaveOfflineEntryCompletedEventArgs> SaveOfflineEntryCompletedonly;
        private EventHandler<getExchnageAndClosingMarketCompletedEventArgs> getExchnageAndClosingMarketCompletedonly;
        private EventHandler<getBenHoldingCompletedEventArgs> getBenHoldingCompletedonly;
        private EventHandler<poatobendetailsCompletedEventArgs> poatobendetailsCompletedonly;
        private EventHandler<poatobeninstructionCompletedEventArgs> poatobeninstructionCompletedonly;
        private EventHandler<poatobenmarginshortfallCompletedEventArgs> poatobenmarginshortfallCompletedonly;
        private EventHandler<PoatobenexportCompletedEventArgs> PoatobenexportCompletedonly;
        private EventHandler<poatobenSmsCompletedEventArgs> poatobenSmsCompletedonly;
        private EventHandler<PoabenformulaCompletedEventArgs> PoabenformulaCompletedonly;
        private EventHandler<AsyncCompletedEventArgs> BenauditCompletedonly;
        private EventHandler<getDospoatomarketinstructionCompletedEventArgs> getDospoatomarketinstructionCompletedonly;
        private EventHandler<getDospoatobeninstructionCompletedEventArgs> getDospoatobeninstructionCompletedonly;
        private EventHandler<getScripwisedetailsCompletedEventArgs> getScripwisedetailsCompletedonly;
        private EventHandler<SaveInsertPhysicalCompletedEventArgs> SaveInsertPhysicalCompletedonly;
        private EventHandler<getSharesDematDetailsCompletedEventArgs> getSharesDematDetailsCompletedonly;
        private EventHandler<InsertScripDataCompletedEventArgs> InsertScripDataCompletedonly;
        private EventHandler<CheckRoleCompletedEventArgs> CheckRoleCompletedonly;
        private EventHandler<CheckSettlementCompletedEventArgs> CheckSettlementCompletedonly;
        private EventHandler<CheckRoleOpeningBooksCompletedEventArgs> CheckRoleOpeningBooksCompletedonly;
        private EventHandler<getOpeningStockdetailsCompletedEventArgs> getOpeningStockdetailsCompletedonly;
        private EventHandler<savePortfolioCompletedEventArgs> savePortfolioCompletedonly;
        private EventHandler<SearchCashCompanyMasterCompletedEventArgs> SearchCashCompanyMasterCompletedonly;
        private EventHandler<getInternalCloseOutDetailsCompletedEventArgs> getInternalCloseOutDetailsCompletedonly;
        private EventHandler<SaveinternalCloseOutCompletedEventArgs> SaveinternalCloseOutCompletedonly;
        private EventHandler<getNBFCtoPOAdetailsCompletedEventArgs> getNBFCtoPOAdetailsCompletedonly;
        private EventHandler<SaveNBFCtoPOACompletedEventArgs> SaveNBFCtoPOACompletedonly;
        private EventHandler<getBuyInBookTypeCompletedEventArgs> getBuyInBookTypeCompletedonly;
        private EventHandler<SaveBuyinReversalCompletedEventArgs> SaveBuyinReversalCompletedonly;
        private EventHandler<getBentoBendetailsCompletedEventArgs> getBentoBendetailsCompletedonly;
        private EventHandler<SaveBentoBenCompletedEventArgs> SaveBentoBenCompletedonly;
        private EventHandler<getCustodialMarkupdetailsCompletedEventArgs> getCustodialMarkupdetailsCompletedonly;
        private EventHandler<SaveCustodialMarkCompletedEventArgs> SaveCustodialMarkCompletedonly;
        private EventHandler<getJVCheckerMakerDataCompletedEventArgs> getJVCheckerMakerDataCompletedonly;
        private EventHandler<InsertMakerCheckerCompletedEventArgs> InsertMakerCheckerCompletedonly;
        private EventHandler<getpledgeSummaryDetailsCompletedEventArgs> getpledgeSummaryDetailsCompletedonly;
        private EventHandler<SavepledgeSummaryDetailsCompletedEventArgs> SavepledgeSummaryDetailsCompletedonly;
        private EventHandler<SavePledgeResponceCompletedEventArgs> SavePledgeResponceCompletedonly;
        private EventHandler<GetPledgeDetailsCompletedEventArgs> GetPledgeDetailsCompletedonly;
        private EventHandler<getUnpledgeReqDetailsCompletedEventArgs> getUnpledgeReqDetailsCompletedonly;
        private EventHandler<UpdateUnpledgerequestCompletedEventArgs> UpdateUnpledgerequestCompletedonly;
        private EventHandler<getInsertStockDetailsCompletedEventArgs> getInsertStockDetailsCompletedonly;
        private EventHandler<SaveInsertStockDetailsCompletedEventArgs> SaveInsertStockDetailsCompletedonly;
        private EventHandler<ChequeBounceChargesDetailsCompletedEventArgs> ChequeBounceChargesDetailsCompletedonly;
        private EventHandler<RefreshNBFCValScCompletedEventArgs> RefreshNBFCValScCompletedOnly;
        private EventHandler<NBFCDataSaveCompletedEventArgs> NBFCDataSaveCompletedOnly;
        private EventHandler<getStrikePriceDtlsCompletedEventArgs> getStrikePriceDtlsCompletedOnly;
        private EventHandler<RefreshStrikePriceCompletedEventArgs> RefreshStrikePriceCompletedOnly;
        private EventHandler<SaveStrikePriceCompletedEventArgs> SaveStrikePriceCompletedOnly;
        private EventHandler<getScripDemergerCompletedEventArgs> getScripDemergerCompletedOnly;
        private EventHandler<getScripDemergerSaveCompletedEventArgs> getScripDemergerSaveCompletedOnly;
        private EventHandler<GetChangeExecdateDetCompletedEventArgs> GetChangeExecdateDetCompletedOnly;
        private EventHandler<SaveChangeExecDateCompletedEventArgs> SaveChangeExecDateCompletedOnly;
        private EventHandler<getDeleteStockTransferCompletedEventArgs> getDeleteStockTransferCompletedOnly;
        private EventHandler<setDeleteStockTransferCompletedEventArgs> setDeleteStockTransferCompletedOnly;
        private EventHandler<SavePooltoPooltransferCompletedEventArgs> SavePooltoPooltransferCompletedOnly;
        private EventHandler<getPledgeChargesDetailCompletedEventArgs> getPledgeChargesDetailCompletedOnly;
        private EventHandler<ExProcPldgeeChargesCompletedEventArgs> ExProcPldgeeChargesCompletedOnly;
        private EventHandler<getDepositoryCompletedEventArgs> getDepositoryCompletedOnly;
        private EventHandler<getSEBQtrlySummaryCompletedEventArgs> getSEBQtrlySummaryCompletedOnly;
        private EventHandler<getTurnoverChargesDetailsCompletedEventArgs> getTurnoverChargesDetailsCompletedOnly;
        private EventHandler<getTurnoChargesRefundDetailsCompletedEventArgs> getTurnoChargesRefundDetailsCompletedOnly;
        private EventHandler<getProductFOBrokerageCompletedEventArgs> getProductFOBrokerageCompletedOnly;
        private EventHandler<getBranchListCompletedEventArgs> getBranchListCompletedOnly;
        private EventHandler<getClientListCompletedEventArgs> getClientListCompletedOnly;
        private EventHandler<getClientCompletedEventArgs> getClientCompletedOnly;
        private EventHandler<getDPCodesCompletedEventArgs> getDPCodesCompletedOnly;
        private EventHandler<getDeliveryRequestCompletedEventArgs> getDeliveryRequestCompletedOnly;
        private EventHandler<InsertUpdateDeliveryRequestCompletedEventArgs> InsertUpdateDeliveryRequestCompletedOnly;
        private EventHandler<getSecuritytoNBFCCompletedEventArgs> getSecuritytoNBFCCompletedOnly;
        private EventHandler<getInterMktShortCompletedEventArgs> getInterMktShortCompletedOnly;
        private EventHandler<ExportIntMktShortCompletedEventArgs> ExportIntMktShortCompletedOnly;
        private EventHandler<getSebiMtfSqrOffCompletedEventArgs> getSebiMtfSqrOffCompletedOnly;
        private EventHandler<getipoallocationCompletedEventArgs> getipoallocationCompletedOnly;
        private EventHandler<saveipoallocCompletedEventArgs> saveipoallocCompletedOnly;
        private EventHandler<ExProcTurnbrokrestoremktprocCompletedEventArgs> ExProcTurnbrokrestoremktprocCompletedOnly;
        private EventHandler<NonEligibleScripsCompletedEventArgs> NonEligibleScripsCompletedOnly;
        private EventHandler<mtfstockmovementCompletedEventArgs> mtfstockmovementCompletedOnly;
        private EventHandler<getCompanyListCompletedEventArgs> getCompanyListCompletedOnly;
        private EventHandler<getCustodialTradesPOARequestCompletedEventArgs> getCustodialTradesPOARequestCompletedOnly;
        private EventHandler<getCustodialTradesNonPOARequestCompletedEventArgs> getCustodialTradesNonPOARequestCompletedOnly;
        private EventHandler<setCustodialTradesPOARequestCompletedEventArgs> setCustodialTradesPOARequestCompletedOnly;
        private EventHandler<getcompaylistCompletedEventArgs> getcompaylistCompletedOnly;
        private EventHandler<GetJvForReversalFinanceCompletedEventArgs> GetJvForReversalFinanceCompletedOnly;
        private EventHandler<getOFSTrntrfdetCompletedEventArgs> getOFSTrntrfdetCompletedOnly;
        private EventHandler<UpdateOfsTrftranCompletedEventArgs> UpdateOfsTrftranCompletedOnly;
        private EventHandler<setOfferForSaleRequestCompletedEventArgs> setOfferForSaleRequestCompletedOnly;
        private EventHandler<FenraTo.MasterProxy.GetExchangeListCompletedEventArgs> GetExchangeListCompletedOnly;
        private EventHandler<OfferForSellExportCompletedEventArgs> OfferForSellExportCompletedOnly;
        private EventHandler<UpdateClDailytraneditCompletedEventArgs> UpdateClDailytraneditCompletedOnly;
        private EventHandler<CheckLedgerBalanceCompletedEventArgs> CheckLedgerBalanceCompletedOnly;
        private EventHandler<GetNonPOABlockFundsCompletedEventArgs> GetNonPOABlockFundsCompletedOnly;
        private EventHandler<GetPOADivAllocationCompletedEventArgs> GetPOADivAllocationCompletedOnly;
        private EventHandler<SavePoaDivallocCompletedEventArgs> SavePoaDivallocCompletedOnly;
        private EventHandler<CheckSoftwareInstalledCompletedEventArgs> CheckSoftwareInstalledCompletedOnly;
        private EventHandler<getClearingExchdetCompletedEventArgs> getClearingExchdetCompletedOnly;
        private EventHandler<setSebiMtfSqrOffCompletedEventArgs> setSebiMtfSqrOffCompletedOnly;
        private EventHandler<CheckcusaaccountCompletedEventArgs> CheckcusaaccountCompletedOnly;
        private EventHandler<getLotbrokCompletedEventArgs> getLotbrokCompletedOnly;
        private EventHandler<setLotbrokCompletedEventArgs> setLotbrokCompletedOnly;
        private EventHandler<SaveChequeBounceChargesDetailsCompletedEventArgs> SaveChequeBounceChargesDetailsCompletedOnly;
        private EventHandler<GetIpvDetailsCompletedEventArgs> GetIpvDetailsCompletedOnly;
        private EventHandler<SetIpvDetailsCompletedEventArgs> SetIpvDetailsCompletedOnly;
        private EventHandler<GetIpvDocumentDetailsCompletedEventArgs> GetIpvDocumentDetailsCompletedOnly;
        private EventHandler<GetsearchtdsClientCompletedEventArgs> GetsearchtdsClientCompletedOnly;
        private EventHandler<getPoatoMarginPledgeCompletedEventArgs> getPoatoMarginPledgeCompletedOnly;
        private EventHandler<UpdatePoatoMarginPledgeCompletedEventArgs> UpdatePoatoMarginPledgeCompletedOnly;
        private EventHandler<saveSEBIMtfOTPCompletedEventArgs> saveSEBIMtfOTPCompletedOnly;
        private EventHandler<getPledgeExecutiondtCompletedEventArgs> getPledgeExecutiondtCompletedOnly;
        private EventHandler<getproductdetailsCompletedEventArgs> getproductdetailsCompletedOnly;
        private EventHandler<ExchangerecpayconversionCompletedEventArgs> ExchangerecpayconversionCompletedOnly;
        List<string> RoleButton = new List<string>();
        string[] RoleButtonArrey = null;
        bool TwoTier = ((App)App.Current).TwoTier;
        Model.modUser CurrentUserObj = new Model.modUser()
        {

            UserName = ((App)App.Current).gcUserid,
            DataString = ((App)App.Current).gcDataString,
            Password = ((App)App.Current).gcUserPass,
            FirmNumber = ((App)App.Current).gcFirmnumber,
            FinancialYear = ((App)App.Current).gcFinancialYear,
             CINNumber = CurrentCompany.CiNumber ,
             BranchID = CurrentCompany.BranchId,
             CompanyAddress1=CurrentCompany.address1,
            CompanyAddress2 =CurrentCompany.address2,
            TelnoFen=CurrentCompany.Telnofen,
            FromEmailAddress ="",
             FromEmailDisplayName="",
            OleClass = CurrentUser.OleClass
        };
        #endregion
        #region Constructor 

        public DayToDayServiceClient()
        {
        }

        public DayToDayServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName)
        {
        }

        public DayToDayServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress)
        {
        }

        public DayToDayServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress)
        {
        }

        public DayToDayServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress)
        {
        }

        #endregion 
        #region Data Method 
        public Model.clsZipFile RefreshNBFCValSc(out System.Collections.Generic.List<string> RoleButton)
        {
            return base.Channel.RefreshNBFCValSc(out RoleButton);
        }

        public string NBFCDataSave(string XmlFileName)
        {
            return base.Channel.NBFCDataSave(XmlFileName);
        }

        public Model.clsZipFile getStrikePriceDtls(string tcExchangeCode, string tcBookType, int tnSettlement, string tcCompCode)
        {
            return base.Channel.getStrikePriceDtls(tcExchangeCode, tcBookType, tnSettlement, tcCompCode);
        }

        public Model.clsZipFile RefreshStrikePrice(out System.Collections.Generic.List<string> RoleButton, int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, string tcNotionalfilter, bool tlIncludebf, bool tlOptionsatprevclose)
        {
            return base.Channel.RefreshStrikePrice(out RoleButton, tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tcNotionalfilter, tlIncludebf, tlOptionsatprevclose);
        }

        public string SaveStrikePrice(System.DateTime tdTransactiondate, string tXmlFilename, double tnBonusmultiplier, double tnReductionvalue, string tcExchangeOperation, double tnHavalarate)
        {
            return base.Channel.SaveStrikePrice(tdTransactiondate, tXmlFilename, tnBonusmultiplier, tnReductionvalue, tcExchangeOperation, tnHavalarate);
        }

        public Model.clsZipFile getScripDemerger(System.Collections.Generic.List<Model.BonusallocationSC> mList, string tcScripcode, string tcExchange, string tcBooktypecode, int tnSettlement, System.DateTime tdUptodt, bool tlMaincompanyclosure, bool tlPoastock, bool tlOnlyPOA)
        {
            return base.Channel.getScripDemerger(mList, tcScripcode, tcExchange, tcBooktypecode, tnSettlement, tdUptodt, tlMaincompanyclosure, tlPoastock, tlOnlyPOA);
        }

        public string getScripDemergerSave(System.DateTime tdUpdate, string tcExchcode, string tcBooktypecode, string tcTranBooktypecode, int tnSettlement, string tcScripcode, string tcXmlfile, int tnMaincompanyclose, string tcPOABooktypecode, bool tlPoastock, System.DateTime tdEntrydate, bool tlOnlyPoastock, int tnOpensettlement, System.DateTime tdPOADate)
        {
            return base.Channel.getScripDemergerSave(tdUpdate, tcExchcode, tcBooktypecode, tcTranBooktypecode, tnSettlement, tcScripcode, tcXmlfile, tnMaincompanyclose, tcPOABooktypecode, tlPoastock, tdEntrydate, tlOnlyPoastock, tnOpensettlement, tdPOADate);
        }




        #endregion
    }
}
