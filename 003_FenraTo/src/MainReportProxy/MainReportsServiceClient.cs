namespace FenraTo.MainReportProxy {
	using System.ServiceModel;
	using System;
	
	
	public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
		
		private System.EventHandler<getSettlementmasterCompletedEventArgs> getSettlementmasterCompletedHandler;

		private System.EventHandler<getSettlementmasterwithtwodatesCompletedEventArgs> getSettlementmasterwithtwodatesCompletedHandler;

		private System.EventHandler<getOtherFirmSettlementmasterCompletedEventArgs> getOtherFirmSettlementmasterCompletedHandler;

		private System.EventHandler<ContclifilterCompletedEventArgs> ContclifilterCompletedHandler;

		private System.EventHandler<ContdigitalclifilterCompletedEventArgs> ContdigitalclifilterCompletedHandler;

		private System.EventHandler<derivativescontractCompletedEventArgs> derivativescontractCompletedHandler;

		private System.EventHandler<getTrialBalanceDetailsCompletedEventArgs> getTrialBalanceDetailsCompletedHandler;

		private System.EventHandler<getFinancialsummaryCompletedEventArgs> getFinancialsummaryCompletedHandler;

		private System.EventHandler<getFinforSummaryCompletedEventArgs> getFinforSummaryCompletedHandler;

		private System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs> getcurrentandfuturedrcrCompletedHandler;

		private System.EventHandler<getExchangewisedrcrCompletedEventArgs> getExchangewisedrcrCompletedHandler;

		private System.EventHandler<getExchangewisedrcrDosFileCompletedEventArgs> getExchangewisedrcrDosFileCompletedHandler;

		private System.EventHandler<getMultiFirmTrialCompletedEventArgs> getMultiFirmTrialCompletedHandler;

		private System.EventHandler<getDosFileCompletedEventArgs> getDosFileCompletedHandler;

		private System.EventHandler<getMultiTrialDosFileCompletedEventArgs> getMultiTrialDosFileCompletedHandler;

		private System.EventHandler<getCurForthDosFileCompletedEventArgs> getCurForthDosFileCompletedHandler;

		private System.EventHandler<getClientBillListCompletedEventArgs> getClientBillListCompletedHandler;

		private System.EventHandler<GetClientBillCompletedEventArgs> GetClientBillCompletedHandler;

		private System.EventHandler<getClientBillDosPrintCompletedEventArgs> getClientBillDosPrintCompletedHandler;

		private System.EventHandler<getFinanceBillDosFileCompletedEventArgs> getFinanceBillDosFileCompletedHandler;

		private System.EventHandler<GetDataMarginexcircallPDFCompletedEventArgs> GetDataMarginexcircallPDFCompletedHandler;

		private System.EventHandler<MarginexcircallCompletedEventArgs> MarginexcircallCompletedHandler;

		private System.EventHandler<MargincsvexportCompletedEventArgs> MargincsvexportCompletedHandler;

		private System.EventHandler<GetMarginEmailDetailsCompletedEventArgs> GetMarginEmailDetailsCompletedHandler;

		private System.EventHandler<MarginClientListCompletedEventArgs> MarginClientListCompletedHandler;

		private System.EventHandler<MarginclientdigitallistCompletedEventArgs> MarginclientdigitallistCompletedHandler;

		private System.EventHandler<MarginStatusDeclarationDetCompletedEventArgs> MarginStatusDeclarationDetCompletedHandler;

		private System.EventHandler<getSelectionDetailsCompletedEventArgs> getSelectionDetailsCompletedHandler;

		private System.EventHandler<getSelctDetailsCompletedEventArgs> getSelctDetailsCompletedHandler;

		private System.EventHandler<getSelectionDetailsForPrintCompletedEventArgs> getSelectionDetailsForPrintCompletedHandler;

		private System.EventHandler<getAccountsCompletedEventArgs> getAccountsCompletedHandler;

		private System.EventHandler<getAccountsAccCriteriaCompletedEventArgs> getAccountsAccCriteriaCompletedHandler;

		private System.EventHandler<getFinanceGridCompletedEventArgs> getFinanceGridCompletedHandler;

		private System.EventHandler<getFinancialStatementGridCompletedEventArgs> getFinancialStatementGridCompletedHandler;

		private System.EventHandler<getClientSubInfoCompletedEventArgs> getClientSubInfoCompletedHandler;

		private System.EventHandler<getFirmNumbersAccCodeCompletedEventArgs> getFirmNumbersAccCodeCompletedHandler;

		private System.EventHandler<getFinalSumAccCriteriaCompletedEventArgs> getFinalSumAccCriteriaCompletedHandler;

		private System.EventHandler<getFirmWithoutCurrentCompletedEventArgs> getFirmWithoutCurrentCompletedHandler;

		private System.EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompletedHandler;

		private System.EventHandler<getClientListDOSCompletedEventArgs> getClientListDOSCompletedHandler;

		private System.EventHandler<getDOSFinConfirmCompletedEventArgs> getDOSFinConfirmCompletedHandler;

		private System.EventHandler<getOpeningBalanceCompletedEventArgs> getOpeningBalanceCompletedHandler;

		private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> asyncOperationCompletedHandler;

		private System.EventHandler<GetFinancialReportNameCompletedEventArgs> GetFinancialReportNameCompletedHandler;

		private System.EventHandler<getConfirmStatementDosFileCompletedEventArgs> getConfirmStatementDosFileCompletedHandler;

		private System.EventHandler<GetConfirmReportNameCompletedEventArgs> GetConfirmReportNameCompletedHandler;

		private System.EventHandler<getoleBilldisplayCompletedEventArgs> getoleBilldisplayCompletedHandler;

		private System.EventHandler<ClientListDetCompletedEventArgs> ClientListDetCompletedHandler;

		private System.EventHandler<DPIDMasterDetCompletedEventArgs> DPIDMasterDetCompletedHandler;

		private System.EventHandler<BranchMasterCompletedEventArgs> BranchMasterCompletedHandler;

		private System.EventHandler<StockRegLoadDataCompletedEventArgs> StockRegLoadDataCompletedHandler;

		private System.EventHandler<SetPOATransitCompletedEventArgs> SetPOATransitCompletedHandler;

		private System.EventHandler<BasketCompletedEventArgs> BasketCompletedHandler;

		private System.EventHandler<getDosBasketCompletedEventArgs> getDosBasketCompletedHandler;

		private System.EventHandler<getTransactionDetailsCompletedEventArgs> getTransactionDetailsCompletedHandler;

		private System.EventHandler<getSaudaregisterRefreshCompletedEventArgs> getSaudaregisterRefreshCompletedHandler;

		private System.EventHandler<getDematregisterCompletedEventArgs> getDematregisterCompletedHandler;

		private System.EventHandler<getDosDematregisterCompletedEventArgs> getDosDematregisterCompletedHandler;

		private System.EventHandler<getBrokerageCompletedEventArgs> getBrokerageCompletedHandler;

		private System.EventHandler<getDosSaudaregisterCompletedEventArgs> getDosSaudaregisterCompletedHandler;

		private System.EventHandler<getDailyTransactionDosCompletedEventArgs> getDailyTransactionDosCompletedHandler;

		private System.EventHandler<LDSave_DematPenToInProcCompletedEventArgs> LDSave_DematPenToInProcCompletedHandler;

		private System.EventHandler<getCashBankStatDetailCompletedEventArgs> getCashBankStatDetailCompletedHandler;

		private System.EventHandler<getCashBankStatRefreshCompletedEventArgs> getCashBankStatRefreshCompletedHandler;

		private System.EventHandler<getDosCBankStatementCompletedEventArgs> getDosCBankStatementCompletedHandler;

		private System.EventHandler<getBankRecoClientCompletedEventArgs> getBankRecoClientCompletedHandler;

		private System.EventHandler<getBankrecoCompletedEventArgs> getBankrecoCompletedHandler;

		private System.EventHandler<getDosBankrecoCompletedEventArgs> getDosBankrecoCompletedHandler;

		private System.EventHandler<getCashBankRegiCompletedEventArgs> getCashBankRegiCompletedHandler;

		private System.EventHandler<getcashbankdetailsCompletedEventArgs> getcashbankdetailsCompletedHandler;

		private System.EventHandler<getcashbankDosCompletedEventArgs> getcashbankDosCompletedHandler;

		private System.EventHandler<UpdateProcessGridCompletedEventArgs> UpdateProcessGridCompletedHandler;

		private System.EventHandler<getDosBankrecoSummaryCompletedEventArgs> getDosBankrecoSummaryCompletedHandler;

		private System.EventHandler<getBankrecoSummaryDetailsCompletedEventArgs> getBankrecoSummaryDetailsCompletedHandler;

		private System.EventHandler<getCashBankLOGRegiDeatilsCompletedEventArgs> getCashBankLOGRegiDeatilsCompletedHandler;

		private System.EventHandler<getCashCankLOGregRefreshCompletedEventArgs> getCashCankLOGregRefreshCompletedHandler;

		private System.EventHandler<UpdateProcessCashbankLogCompletedEventArgs> UpdateProcessCashbankLogCompletedHandler;

		private System.EventHandler<getCashBankLOGReportCompletedEventArgs> getCashBankLOGReportCompletedHandler;

		private System.EventHandler<getJournalRegisterCompletedEventArgs> getJournalRegisterCompletedHandler;

		private System.EventHandler<getJVSeriesCompletedEventArgs> getJVSeriesCompletedHandler;

		private System.EventHandler<getJournalvoucherRefreshCompletedEventArgs> getJournalvoucherRefreshCompletedHandler;

		private System.EventHandler<getDosReportJournalvoucherCompletedEventArgs> getDosReportJournalvoucherCompletedHandler;

		private System.EventHandler<getCashBankChkrMakerDeatilsCompletedEventArgs> getCashBankChkrMakerDeatilsCompletedHandler;

		private System.EventHandler<getCashbankcheckermakerRefreshCompletedEventArgs> getCashbankcheckermakerRefreshCompletedHandler;

		private System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs> getDosCashbankcheckermakerCompletedHandler;

		private System.EventHandler<ImportDPCDetailsCompletedEventArgs> ImportDPCDetailsCompletedHandler;

		private System.EventHandler<ClientWiseDPCDetailsCompletedEventArgs> ClientWiseDPCDetailsCompletedHandler;

		private System.EventHandler<getClientListCompletedEventArgs> getClientListCompletedHandler;

		private System.EventHandler<JvParamListCompletedEventArgs> JvParamListCompletedHandler;

		private System.EventHandler<getNCDClientBenCompletedEventArgs> getNCDClientBenCompletedHandler;

		private System.EventHandler<ImportMarginStatementCompletedEventArgs> ImportMarginStatementCompletedHandler;

		private System.EventHandler<getNotionalProfitLossSummaryCompletedEventArgs> getNotionalProfitLossSummaryCompletedHandler;

		private System.EventHandler<PositionSquareOffCompletedEventArgs> PositionSquareOffCompletedHandler;

		private System.EventHandler<AutoPositionsqoffCompletedEventArgs> AutoPositionsqoffCompletedHandler;

		private System.EventHandler<AutoPositionsqoffSaveCompletedEventArgs> AutoPositionsqoffSaveCompletedHandler;

		private System.EventHandler<InsertTransiFundsCompletedEventArgs> InsertTransiFundsCompletedHandler;

		private System.EventHandler<AutoposReconcileCompletedEventArgs> AutoposReconcileCompletedHandler;

		private System.EventHandler<getNBFCRegisterCompletedEventArgs> getNBFCRegisterCompletedHandler;

		private System.EventHandler<getNotionalRegisterCompletedEventArgs> getNotionalRegisterCompletedHandler;

		private System.EventHandler<getPledgeRegisterCompletedEventArgs> getPledgeRegisterCompletedHandler;

		private System.EventHandler<getCashEquivalentBalanceCompletedEventArgs> getCashEquivalentBalanceCompletedHandler;

		private System.EventHandler<getImportedPOAStkCompletedEventArgs> getImportedPOAStkCompletedHandler;

		private System.EventHandler<getDematRequestRegisterCompletedEventArgs> getDematRequestRegisterCompletedHandler;

		private System.EventHandler<getDosPledgeRegisterCompletedEventArgs> getDosPledgeRegisterCompletedHandler;

		private System.EventHandler<getDosNBFCRegisterCompletedEventArgs> getDosNBFCRegisterCompletedHandler;

		private System.EventHandler<getDosNotionalRegisterCompletedEventArgs> getDosNotionalRegisterCompletedHandler;

		private System.EventHandler<SaveDematReqRegisterCompletedEventArgs> SaveDematReqRegisterCompletedHandler;

		private System.EventHandler<getScheduleCompletedEventArgs> getScheduleCompletedHandler;

		private System.EventHandler<getBalanceSheetCompletedEventArgs> getBalanceSheetCompletedHandler;

		private System.EventHandler<getProfitlossCompletedEventArgs> getProfitlossCompletedHandler;

		private System.EventHandler<getSttClientSearchCompletedEventArgs> getSttClientSearchCompletedHandler;

		private System.EventHandler<getCourierMasterSearchCompletedEventArgs> getCourierMasterSearchCompletedHandler;

		private System.EventHandler<getDebitCreditNoteDetailsCompletedEventArgs> getDebitCreditNoteDetailsCompletedHandler;

		private System.EventHandler<getCashBankClientCompletedEventArgs> getCashBankClientCompletedHandler;

		private System.EventHandler<FinancedigitalclifilterCompletedEventArgs> FinancedigitalclifilterCompletedHandler;

		private System.EventHandler<GetFinanceDematConfDetailsCompletedEventArgs> GetFinanceDematConfDetailsCompletedHandler;

		private System.EventHandler<getClientPrintInformationCompletedEventArgs> getClientPrintInformationCompletedHandler;

		private System.EventHandler<getClientEmailInformationCompletedEventArgs> getClientEmailInformationCompletedHandler;

		private System.EventHandler<getClientFDInformationCompletedEventArgs> getClientFDInformationCompletedHandler;

		private System.EventHandler<GetHoldingStatementDetailsCompletedEventArgs> GetHoldingStatementDetailsCompletedHandler;

		private System.EventHandler<DematTransactionReconciliationCompletedEventArgs> DematTransactionReconciliationCompletedHandler;

		private System.EventHandler<ContractregisterCompletedEventArgs> ContractregisterCompletedHandler;

		private System.EventHandler<getDosContractregisterCompletedEventArgs> getDosContractregisterCompletedHandler;

		private System.EventHandler<getCBCodeCompletedEventArgs> getCBCodeCompletedHandler;

		private System.EventHandler<ChequedetailsCompletedEventArgs> ChequedetailsCompletedHandler;

		private System.EventHandler<ChequeexportCompletedEventArgs> ChequeexportCompletedHandler;

		private System.EventHandler<createChequeZipCompletedEventArgs> createChequeZipCompletedHandler;

		private System.EventHandler<getChequeDetailsCompletedEventArgs> getChequeDetailsCompletedHandler;

		private System.EventHandler<PrintCompletedEventArgs> PrintCompletedHandler;

		private System.EventHandler<getPhysicalregisterCompletedEventArgs> getPhysicalregisterCompletedHandler;

		private System.EventHandler<getMargindetailsCompletedEventArgs> getMargindetailsCompletedHandler;

		private System.EventHandler<getDosMarginCompletedEventArgs> getDosMarginCompletedHandler;

		private System.EventHandler<getFundReleaseClientCompletedEventArgs> getFundReleaseClientCompletedHandler;

		private System.EventHandler<getImageSEBICompletedEventArgs> getImageSEBICompletedHandler;

		private System.EventHandler<getBouncedRecordsPDFCompletedEventArgs> getBouncedRecordsPDFCompletedHandler;

		private System.EventHandler<getBranchCodeCompletedEventArgs> getBranchCodeCompletedHandler;

		private System.EventHandler<getclientlistMainReportCompletedEventArgs> getclientlistMainReportCompletedHandler;

		private System.EventHandler<getSMSDetailsCompletedEventArgs> getSMSDetailsCompletedHandler;

		private System.EventHandler<DosSMSDetailsCompletedEventArgs> DosSMSDetailsCompletedHandler;

		private System.EventHandler<getZonalCompairDetailCompletedEventArgs> getZonalCompairDetailCompletedHandler;

		private System.EventHandler<getbrokdatecompareCompletedEventArgs> getbrokdatecompareCompletedHandler;

		private System.EventHandler<getdosbrokdatecompareCompletedEventArgs> getdosbrokdatecompareCompletedHandler;

		private System.EventHandler<NbfcctrlCompletedEventArgs> NbfcctrlCompletedHandler;

		private System.EventHandler<DosNbfcctrlCompletedEventArgs> DosNbfcctrlCompletedHandler;

		private System.EventHandler<GetIvrMasterDetailsCompletedEventArgs> GetIvrMasterDetailsCompletedHandler;

		private System.EventHandler<DematreversalCompletedEventArgs> DematreversalCompletedHandler;

		private System.EventHandler<SaveDematreversalCompletedEventArgs> SaveDematreversalCompletedHandler;

		private System.EventHandler<ProvisionalauctiondrCompletedEventArgs> ProvisionalauctiondrCompletedHandler;

		private System.EventHandler<SaveProvauctiondrCompletedEventArgs> SaveProvauctiondrCompletedHandler;

		private System.EventHandler<getreportdetailsCompletedEventArgs> getreportdetailsCompletedHandler;

		private System.EventHandler<getUserProfDownldLoctnCompletedEventArgs> getUserProfDownldLoctnCompletedHandler;

		private System.EventHandler<CheckCommodityFirmCompletedEventArgs> CheckCommodityFirmCompletedHandler;

		private System.EventHandler<CombineDatFilesServCompletedEventArgs> CombineDatFilesServCompletedHandler;

		private System.EventHandler<OpenPositionLimitCompletedEventArgs> OpenPositionLimitCompletedHandler;

		private System.EventHandler<GetExchangeCompletedEventArgs> GetExchangeCompletedHandler;

		private System.EventHandler<GetCALTATRAContractScCompletedEventArgs> GetCALTATRAContractScCompletedHandler;

		private System.EventHandler<PoaTransferCompletedEventArgs> PoaTransferCompletedHandler;

		private System.EventHandler<PoaTransferaddCompletedEventArgs> PoaTransferaddCompletedHandler;

		private System.EventHandler<InsertDebarredEntiryCompletedEventArgs> InsertDebarredEntiryCompletedHandler;

		private System.EventHandler<getImportPinDtlsCompletedEventArgs> getImportPinDtlsCompletedHandler;

		private System.EventHandler<AutoholdsettlementinstructionCompletedEventArgs> AutoholdsettlementinstructionCompletedHandler;

		private System.EventHandler<getInterSettleDeliveryCompletedEventArgs> getInterSettleDeliveryCompletedHandler;

		private System.EventHandler<SaveAutoholdtransferCompletedEventArgs> SaveAutoholdtransferCompletedHandler;

		private System.EventHandler<IntersettlementinstructionCompletedEventArgs> IntersettlementinstructionCompletedHandler;

		private System.EventHandler<FoTradeconfirmationCompletedEventArgs> FoTradeconfirmationCompletedHandler;

		private System.EventHandler<ImportInactScripCompletedEventArgs> ImportInactScripCompletedHandler;

		private System.EventHandler<getBudgetDetailsCompletedEventArgs> getBudgetDetailsCompletedHandler;

		private System.EventHandler<SaveBudgetCompletedEventArgs> SaveBudgetCompletedHandler;

		private System.EventHandler<SaveAutointersettleinstCompletedEventArgs> SaveAutointersettleinstCompletedHandler;

		private System.EventHandler<getMutFundNotRegisterCompletedEventArgs> getMutFundNotRegisterCompletedHandler;

		private System.EventHandler<ImportPTSTInfoCompletedEventArgs> ImportPTSTInfoCompletedHandler;

		private System.EventHandler<SubscriptionchargesstatusCompletedEventArgs> SubscriptionchargesstatusCompletedHandler;

		private System.EventHandler<SaveSebiExcepCompletedEventArgs> SaveSebiExcepCompletedHandler;

		private System.EventHandler<getprintingchrgdetCompletedEventArgs> getprintingchrgdetCompletedHandler;

		private System.EventHandler<updateprintingchqdetCompletedEventArgs> updateprintingchqdetCompletedHandler;

		private System.EventHandler<getPrintingChargesMasterCompletedEventArgs> getPrintingChargesMasterCompletedHandler;

		private System.EventHandler<InsertPrintingChargesCompletedEventArgs> InsertPrintingChargesCompletedHandler;

		private System.EventHandler<SebimtfctrlCompletedEventArgs> SebimtfctrlCompletedHandler;

		private System.EventHandler<SebimtfctrlbreakupCompletedEventArgs> SebimtfctrlbreakupCompletedHandler;

		private System.EventHandler<createjvformatCompletedEventArgs> createjvformatCompletedHandler;

		private System.EventHandler<SaveSebiMTFshortfallCompletedEventArgs> SaveSebiMTFshortfallCompletedHandler;

		private System.EventHandler<getproductCompletedEventArgs> getproductCompletedHandler;

		private System.EventHandler<jvforReversalfinCompletedEventArgs> jvforReversalfinCompletedHandler;

		private System.EventHandler<getPoaInstructionsCompletedEventArgs> getPoaInstructionsCompletedHandler;

		private System.EventHandler<GetExchangeDetailsCompletedEventArgs> GetExchangeDetailsCompletedHandler;

		private System.EventHandler<BloombergcodeCompletedEventArgs> BloombergcodeCompletedHandler;

		private System.EventHandler<cashplusfonetoutstandingpositionCompletedEventArgs> cashplusfonetoutstandingpositionCompletedHandler;

		private System.EventHandler<getSubFinClientlisttableCompletedEventArgs> getSubFinClientlisttableCompletedHandler;

		private System.EventHandler<GetVoucherSignatureCompletedEventArgs> GetVoucherSignatureCompletedHandler;

		private System.EventHandler<SEBIMTF_MalphodoCompletedEventArgs> SEBIMTF_MalphodoCompletedHandler;

		private System.EventHandler<SEBIMTF_MalphodoExportCompletedEventArgs> SEBIMTF_MalphodoExportCompletedHandler;

		private System.EventHandler<PaymentBatchReInitilizaionCompletedEventArgs> PaymentBatchReInitilizaionCompletedHandler;

		private System.EventHandler<SetPaymentBatchReInitilizaionCompletedEventArgs> SetPaymentBatchReInitilizaionCompletedHandler;

		private System.EventHandler<ExportExcBankAccBalCompletedEventArgs> ExportExcBankAccBalCompletedHandler;

		private System.EventHandler<getPreFinancialYearCompletedEventArgs> getPreFinancialYearCompletedHandler;

		private System.EventHandler<SaveActiveflagCompletedEventArgs> SaveActiveflagCompletedHandler;

		private System.EventHandler<GetRolesDetailsCompletedEventArgs> GetRolesDetailsCompletedHandler;

		private System.EventHandler<getSYDALIASuperSaverCompletedEventArgs> getSYDALIASuperSaverCompletedHandler;

		private System.ComponentModel.BackgroundWorker _BackgroundWorker = null;

		private System.Exception _Exception = null;
		
		private System.Collections.Generic.List<string> RoleButton = new System.Collections.Generic.List<string>();

		private string[] RoleButtonArrey = null;
		bool TwoTier = ((App)(global::System.Windows.Application.Current)).TwoTier;
		Model.modUser CurrentUserObj = new Model.modUser { UserName= (global::System.Windows.Application.Current as App).gcUserid,DataString=(global::System.Windows.Application.Current as App).gcDataString, Password = (global::System.Windows.Application.Current as App).gcUserPass, FirmNumber = (global::System.Windows.Application.Current as App).gcFirmnumber, FinancialYear = (global::System.Windows.Application.Current as App).gcFinancialYear, CINNumber = CurrentCompany.CiNumber, BranchID = CurrentCompany.BranchId, CompanyAddress1 = CurrentCompany.address1, CompanyAddress2 = CurrentCompany.address2, TelnoFen = CurrentCompany.Telnofen,FromEmailAddress="",FromEmailDisplayName="", OleClass = CurrentUser.OleClass };
		public MainReportsServiceClient() {
		}
		
		public MainReportsServiceClient(string endpointConfigurationName) : 
				base(endpointConfigurationName) {
		}
		
		public MainReportsServiceClient(string endpointConfigurationName, string remoteAddress) : 
				base(endpointConfigurationName, remoteAddress) {
		}
		
		public MainReportsServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
				base(endpointConfigurationName, remoteAddress) {
		}
		
		public MainReportsServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
				base(binding, remoteAddress) {
		}
		
		public System.Collections.Generic.List<Model.clsZipFile> Print(out string lcResult, System.Collections.Generic.List<Model.PaymentDetailsSC> lst, string tcLayout, bool tnIsPlainCheque, bool tnPrintBankDetails, bool tnPause, string tcBankCode, string p_OutputType, string ctxtFileName, int tnCopies) {
			return base.Channel.Print(out lcResult, lst, tcLayout, tnIsPlainCheque, tnPrintBankDetails, tnPause, tcBankCode, p_OutputType, ctxtFileName, tnCopies);
		}
		public Model.clsZipFile getPhysicalregister(System.DateTime tdStartDate, System.DateTime tdEndDate) {
			return base.Channel.getPhysicalregister(tdStartDate, tdEndDate);
		}
		public Model.clsZipFile getMargindetails(System.DateTime tdStartdate, System.DateTime tdEnddate, string OptionTyp) {
			return base.Channel.getMargindetails(tdStartdate, tdEnddate, OptionTyp);
		}
		public Model.clsZipFile getDosMargin(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType) {
			return base.Channel.getDosMargin(out p_OutputType, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
		}
		public Model.clsZipFile getFundReleaseClient(System.DateTime tdTrandate, System.DateTime tdVoucherDate, int tnBatchnumber, string tcClientcode, System.DateTime tdEndDate, bool IsRaiseException) {
			return base.Channel.getFundReleaseClient(tdTrandate, tdVoucherDate, tnBatchnumber, tcClientcode, tdEndDate, IsRaiseException);
		}
		public Model.clsZipFile getImageSEBI(System.DateTime tdTrandate, string ClientCode) {
			return base.Channel.getImageSEBI(tdTrandate, ClientCode);
		}
		public Model.clsZipFile getBouncedRecordsPDF(System.Collections.Generic.List<Model.ModSebiFlushClient> listsebi) {
			return base.Channel.getBouncedRecordsPDF(listsebi);
		}
		public Model.clsZipFile getBranchCode(string CalledFrom) {
			return base.Channel.getBranchCode(CalledFrom);
		}
		public Model.clsZipFile getclientlistMainReport() {
			return base.Channel.getclientlistMainReport();
		}
		public Model.clsZipFile getSMSDetails(Model.modSMSDetailReportparam vmodSMSDetailReportparam) {
			return base.Channel.getSMSDetails(vmodSMSDetailReportparam);
		}
		public Model.clsZipFile DosSMSDetails(out string p_OutputType, Model.modSMSDetailReportparam vmodSMSDetailReportparam) {
			return base.Channel.DosSMSDetails(out p_OutputType, vmodSMSDetailReportparam);
		}
		public Model.clsZipFile getZonalCompairDetail(string tcoption) {
			return base.Channel.getZonalCompairDetail(tcoption);
		}
		public Model.clsZipFile getbrokdatecompare(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter) {
			return base.Channel.getbrokdatecompare(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter);
		}
		public Model.clsZipFile getdosbrokdatecompare(out string p_OutputType, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter, int tnFileType, int tncopies, string tcfilename, int OrderBy) {
			return base.Channel.getdosbrokdatecompare(out p_OutputType, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter, tnFileType, tncopies, tcfilename, OrderBy);
		}
		public Model.clsZipFile Nbfcctrl(int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnTransfermodeclearance) {
			return base.Channel.Nbfcctrl(tnClearbalance, tnClearstocks, tcFirmFilter, tcPoaFirmnumber, tdPoadate, tdFinancedate, tdMarketdate, tnTransfermodeclearance);
		}
		public Model.clsZipFile DosNbfcctrl(out string p_OutputType, int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnFileType, int tncopies, string tcfilename, int OrderBy, int tnTransfermodeclearance) {
			return base.Channel.DosNbfcctrl(out p_OutputType, tnClearbalance, tnClearstocks, tcFirmFilter, tcPoaFirmnumber, tdPoadate, tdFinancedate, tdMarketdate, tnFileType, tncopies, tcfilename, OrderBy, tnTransfermodeclearance);
		}
		public Model.clsZipFile GetIvrMasterDetails(out string tcOutputFile, out Model.clsZipFile vFileDetail, string tcCommodityFirmFilter) {
			return base.Channel.GetIvrMasterDetails(out tcOutputFile, out vFileDetail, tcCommodityFirmFilter);
		}
		public Model.clsZipFile Dematreversal(string tcInternalfilter, string tcDematsettlementfilter, string tcInternalcode, System.DateTime tdSettleTrDate, System.DateTime tdDematTrDate, System.DateTime tdPurcTrDate) {
			return base.Channel.Dematreversal(tcInternalfilter, tcDematsettlementfilter, tcInternalcode, tdSettleTrDate, tdDematTrDate, tdPurcTrDate);
		}
		public string SaveDematreversal(string tcXmlFilename, System.DateTime tdTransactiondate, string tcInternalcode, string tcRevExchange, string tcReverseBooktype, string tnRevSettlement) {
			return base.Channel.SaveDematreversal(tcXmlFilename, tdTransactiondate, tcInternalcode, tcRevExchange, tcReverseBooktype, tnRevSettlement);
		}
		public Model.clsZipFile Provisionalauctiondr(int tnDratleastavg, string tcInternalsettlementfilter, string tcCashsettlementfilter, int tnMarkuppercentage, System.DateTime tdTransactiondate, int tnApplystdrate, int tnInternalshortage) {
			return base.Channel.Provisionalauctiondr(tnDratleastavg, tcInternalsettlementfilter, tcCashsettlementfilter, tnMarkuppercentage, tdTransactiondate, tnApplystdrate, tnInternalshortage);
		}
		public string SaveProvauctiondr(string tcXmlFilename, string tcReversalbooktype, int tnRevStockexchange, System.DateTime tdReversalDate) {
			return base.Channel.SaveProvauctiondr(tcXmlFilename, tcReversalbooktype, tnRevStockexchange, tdReversalDate);
		}
		public Model.clsZipFile getreportdetails() {
			return base.Channel.getreportdetails();
		}
		public string getUserProfDownldLoctn() {
			return base.Channel.getUserProfDownldLoctn();
		}
		public int CheckCommodityFirm() {
			return base.Channel.CheckCommodityFirm();
		}
		public Model.clsZipFile CombineDatFilesServ(System.Collections.Generic.List<Model.PDFStatus> pdfStatuslist, string RptLocation) {
			return base.Channel.CombineDatFilesServ(pdfStatuslist, RptLocation);
		}
		public string OpenPositionLimit(string tcOptionName, string tcTransDate, string tcExchange, string tcFilename, string tcFileName1, string tcFileName2) {
			return base.Channel.OpenPositionLimit(tcOptionName, tcTransDate, tcExchange, tcFilename, tcFileName1, tcFileName2);
		}
		public Model.clsZipFile GetExchange(string Option) {
			return base.Channel.GetExchange(Option);
		}
		public Model.clsZipFile GetCALTATRAContractSc(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcScripmasterfile) {
			return base.Channel.GetCALTATRAContractSc(tcExchangecode, tcBooktypecode, tnSettlement, tcScripmasterfile);
		}
		public Model.clsZipFile PoaTransfer(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDematsettlementfilter, System.DateTime tdTransactiondate, string tcDepository, string tcOption) {
			return base.Channel.PoaTransfer(tcExchangecode, tcBooktypecode, tnSettlement, tcDematsettlementfilter, tdTransactiondate, tcDepository, tcOption);
		}
		public string PoaTransferadd(string tcInstructionxmlfile, string tcOption) {
			return base.Channel.PoaTransferadd(tcInstructionxmlfile, tcOption);
		}
		public Model.clsZipFile InsertDebarredEntiry(string tcFilename, string tcOptionName) {
			return base.Channel.InsertDebarredEntiry(tcFilename, tcOptionName);
		}
		public string getImportPinDtls(string tcFilename, string tcOptionName, string lcmainfilename) {
			return base.Channel.getImportPinDtls(tcFilename, tcOptionName, lcmainfilename);
		}
		public Model.clsZipFile Autoholdsettlementinstruction(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreArstatus, System.DateTime tdExecutiondate, string tcDepository, int tnAcrossExchange, int tnIgnoreauction) {
			return base.Channel.Autoholdsettlementinstruction(tnDatasessionid, tdStartdate, tdEnddate, tnIgnoreArstatus, tdExecutiondate, tcDepository, tnAcrossExchange, tnIgnoreauction);
		}
		public Model.clsZipFile getInterSettleDelivery(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreArstatus, System.DateTime tdExecutiondate, string tcDepository, int tnAcrossExchange) {
			return base.Channel.getInterSettleDelivery(tnDatasessionid, tdStartdate, tdEnddate, tnIgnoreArstatus, tdExecutiondate, tcDepository, tnAcrossExchange);
		}
		public string SaveAutoholdtransfer(string tcXmlFilename, System.DateTime tdTransactiondate, bool tbtransferholdtoBen, System.DateTime tdExecutiondate) {
			return base.Channel.SaveAutoholdtransfer(tcXmlFilename, tdTransactiondate, tbtransferholdtoBen, tdExecutiondate);
		}
		public Model.clsZipFile Intersettlementinstruction(string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdExecutiondate, string tcDematLesssettlementfilter, int tnCdslGrossPayin, int tnNsdlGrosspayin, int tnBenTransfer, int tnPoaTransfer) {
			return base.Channel.Intersettlementinstruction(tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tdExecutiondate, tcDematLesssettlementfilter, tnCdslGrossPayin, tnNsdlGrosspayin, tnBenTransfer, tnPoaTransfer);
		}
		public Model.clsZipFile FoTradeconfirmation(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcTradefile, string tcBooktype, string tcExchangeOperation) {
			return base.Channel.FoTradeconfirmation(tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcTradefile, tcBooktype, tcExchangeOperation);
		}
		public string ImportInactScrip(string tcFilename, string tcExch) {
			return base.Channel.ImportInactScrip(tcFilename, tcExch);
		}
		public Model.clsZipFile getBudgetDetails(Model.ModTurnoverSC Param) {
			return base.Channel.getBudgetDetails(Param);
		}
		public string SaveBudget(string tcFilename, int inapplybudget, string icstartmonth) {
			return base.Channel.SaveBudget(tcFilename, inapplybudget, icstartmonth);
		}
		public string SaveAutointersettleinst(Model.ModBreakupParamSC _Param) {
			return base.Channel.SaveAutointersettleinst(_Param);
		}
		public Model.clsZipFile getMutFundNotRegister() {
			return base.Channel.getMutFundNotRegister();
		}
	}
}
