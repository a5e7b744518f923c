namespace FenraTo.UtilityServiceProxy {
    
    
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<FenraTo.UtilityServiceProxy.UtilityService>, FenraTo.UtilityServiceProxy.UtilityService {
        
        private System.EventHandler<getCCLookupCompletedEventArgs> _getCCLookupCompleted;
        private System.EventHandler<importSegregationalloresponseCompletedEventArgs> _importSegregationalloresponseCompleted;
        private System.EventHandler<SEBIMTFpositionCompletedEventArgs> _SEBIMTFpositionCompleted;
        private System.EventHandler<FtderivativespositionCompletedEventArgs> _FtderivativespositionCompleted;
        private System.EventHandler<getExchangeDetailsCompletedEventArgs> _getExchangeDetailsCompleted;
        private System.EventHandler<getClientMasterExportGridDataCompletedEventArgs> _getClientMasterExportGridDataCompleted;
        private System.EventHandler<ClientexportCompletedEventArgs> _ClientexportCompleted;
        private System.EventHandler<getFirmMasterCompletedEventArgs> _getFirmMasterCompleted;
        private System.EventHandler<LienPayinPayoutDetailsCompletedEventArgs> _LienPayinPayoutDetailsCompleted;
        private System.EventHandler<AsianlienCompletedEventArgs> _AsianlienCompleted;
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> _SaveLienGridValueCompleted;
        private System.EventHandler<HrrtlienCompletedEventArgs> _HrrtlienCompleted;
        private System.EventHandler<getDeletDayDataCompletedEventArgs> _getDeletDayDataCompleted;
        private System.EventHandler<ExProcDelDayDataCompletedEventArgs> _ExProcDelDayDataCompleted;
        private System.EventHandler<getDelDematDetailCompletedEventArgs> _getDelDematDetailCompleted;
        private System.EventHandler<OpPayDateCompletedEventArgs> _OpPayDateCompleted;
        private System.EventHandler<ExProcDelDemEntryCompletedEventArgs> _ExProcDelDemEntryCompleted;
        private System.EventHandler<getFtOdinMarginDetailsCompletedEventArgs> _getFtOdinMarginDetailsCompleted;
        private System.EventHandler<getOdinMarginUploadExportCompletedEventArgs> _getOdinMarginUploadExportCompleted;
        private System.EventHandler<getOdinGridDataCompletedEventArgs> _getOdinGridDataCompleted;
        private System.EventHandler<getExchDPC9CompletedEventArgs> _getExchDPC9Completed;
        private System.EventHandler<GetDPc9convertCompletedEventArgs> _GetDPc9convertCompleted;
        private System.EventHandler<Getdpc9fileCompletedEventArgs> _Getdpc9fileCompleted;
        private System.EventHandler<GetExchBooktypeCompletedEventArgs> _GetExchBooktypeCompleted;
        private System.EventHandler<GetsetupparamCompletedEventArgs> _GetsetupparamCompleted;
        private System.EventHandler<GetMasterDetailsCompletedEventArgs> _GetMasterDetailsCompleted;
        private System.EventHandler<getFTDelMastExportCompletedEventArgs> _getFTDelMastExportCompleted;
        private System.EventHandler<getRelFTDelMastExportCompletedEventArgs> _getRelFTDelMastExportCompleted;
        private System.EventHandler<SelectInvestorSegmentCompletedEventArgs> _SelectInvestorSegmentCompleted;
        private System.EventHandler<UpExportToDORLELIOCompletedEventArgs> _UpExportToDORLELIOCompleted;
        private System.EventHandler<UpExportFinacleCompletedEventArgs> _UpExportFinacleCompleted;
        private System.EventHandler<ImportFinacleresponceCompletedEventArgs> _ImportFinacleresponceCompleted;
        private System.EventHandler<InsertFinacleresimprecordCompletedEventArgs> _InsertFinacleresimprecordCompleted;
        private System.EventHandler<UpdateBorrowedFundCompletedEventArgs> _UpdateBorrowedFundCompleted;
        private System.EventHandler<UpGetFinacleCompletedEventArgs> _UpGetFinacleCompleted;
        private System.EventHandler<GetBorrowedFundCompletedEventArgs> _GetBorrowedFundCompleted;
        private System.EventHandler<getBankmasterCompletedEventArgs> _getBankmasterCompleted;
        private System.EventHandler<DeleteBankRecoCompletedEventArgs> _DeleteBankRecoCompleted;
        private System.EventHandler<ProductwiseledbalCompletedEventArgs> _ProductwiseledbalCompleted;
        private System.EventHandler<getAgeViolationCompletedEventArgs> _getAgeViolationCompleted;
        private System.EventHandler<getSaveAgeViolationCompletedEventArgs> _getSaveAgeViolationCompleted;
        private System.EventHandler<GetcllistCompletedEventArgs> _GetcllistCompleted;
        private System.EventHandler<getSettleCompletedEventArgs> _getSettleCompleted;
        private System.EventHandler<GetClientCompletedEventArgs> _GetClientCompleted;
        private System.EventHandler<GenerateContractCompletedEventArgs> _GenerateContractCompleted;
        private System.EventHandler<derivativescontractPDFCompletedEventArgs> _derivativescontractPDFCompleted;
        private System.EventHandler<GetCommodityCompletedEventArgs> _GetCommodityCompleted;
        private System.EventHandler<getDerSettCompletedEventArgs> _getDerSettCompleted;
        private System.EventHandler<GetDateRangeCompletedEventArgs> _GetDateRangeCompleted;
        private System.EventHandler<getFirmNumCompletedEventArgs> _getFirmNumCompleted;
        private System.EventHandler<delInactiveClientCompletedEventArgs> _delInactiveClientCompleted;
        private System.EventHandler<delClientListCompletedEventArgs> _delClientListCompleted;
        private System.EventHandler<getExchImpExchTurnoverCompletedEventArgs> _getExchImpExchTurnoverCompleted;
        private System.EventHandler<ImportExchTurnoverCompletedEventArgs> _ImportExchTurnoverCompleted;
        private System.EventHandler<getCBCodeForPrePrintCompletedEventArgs> _getCBCodeForPrePrintCompleted;
        private System.EventHandler<SaveChequeSetupCompletedEventArgs> _SaveChequeSetupCompleted;
        private System.EventHandler<getChequeSetupCompletedEventArgs> _getChequeSetupCompleted;
        private System.EventHandler<getCBCodeForPrePrintWinCompletedEventArgs> _getCBCodeForPrePrintWinCompleted;
        private System.EventHandler<SaveChequeSetupWinCompletedEventArgs> _SaveChequeSetupWinCompleted;
        private System.EventHandler<getChequeSetupWinCompletedEventArgs> _getChequeSetupWinCompleted;
        private System.EventHandler<getExchangeBranchCodeCompletedEventArgs> _getExchangeBranchCodeCompleted;
        private System.EventHandler<getCommonContractSetupCompletedEventArgs> _getCommonContractSetupCompleted;
        private System.EventHandler<SaveCommonContractSetupCompletedEventArgs> _SaveCommonContractSetupCompleted;
        private System.EventHandler<SaveCommonContractNSDEXSetupCompletedEventArgs> _SaveCommonContractNSDEXSetupCompleted;
        private System.EventHandler<SaveCommonContractCALTATRACompletedEventArgs> _SaveCommonContractCALTATRACompleted;
        private System.EventHandler<getBranchCodeNSDXCompletedEventArgs> _getBranchCodeNSDXCompleted;
        private System.EventHandler<getBranchCodeCompletedEventArgs> _getBranchCodeCompleted;
        private System.EventHandler<getBranchCodeCashCompletedEventArgs> _getBranchCodeCashCompleted;
        private System.EventHandler<getBillSetupCompletedEventArgs> _getBillSetupCompleted;
        private System.EventHandler<SaveBillSetupCompletedEventArgs> _SaveBillSetupCompleted;
        private System.EventHandler<SaveBillSetupCashCompletedEventArgs> _SaveBillSetupCashCompleted;
        private System.EventHandler<TransferNseBooktypeCompletedEventArgs> _TransferNseBooktypeCompleted;
        private System.EventHandler<BSENseScripcreationCompletedEventArgs> _BSENseScripcreationCompleted;
        private System.EventHandler<getLockDetailCompletedEventArgs> _getLockDetailCompleted;
        private System.EventHandler<updateLockUnlockCompletedEventArgs> _updateLockUnlockCompleted;
        private System.EventHandler<getMemberShipCodeCompletedEventArgs> _getMemberShipCodeCompleted;
        private System.EventHandler<getPortfolioProductCompletedEventArgs> _getPortfolioProductCompleted;
        private System.EventHandler<getPortfolioexportCompletedEventArgs> _getPortfolioexportCompleted;
        private System.EventHandler<getMilesClientListTableCompletedEventArgs> _getMilesClientListTableCompleted;
        private System.EventHandler<TransferMaxPosLmtCompletedEventArgs> _TransferMaxPosLmtCompleted;
        private System.EventHandler<GetFirmListForMaxPosCompletedEventArgs> _GetFirmListForMaxPosCompleted;
        private System.EventHandler<InsertSebipayoutCompletedEventArgs> _InsertSebipayoutCompleted;
        private System.EventHandler<UpdateInterestRateCompletedEventArgs> _UpdateInterestRateCompleted;
        private System.EventHandler<CompanyIssueDetailsCompletedEventArgs> _CompanyIssueDetailsCompleted;
        private System.EventHandler<companyIssueSizeforNSECompletedEventArgs> _companyIssueSizeforNSECompleted;
        private System.EventHandler<FOGetExchListCompletedEventArgs> _FOGetExchListCompleted;
        private System.EventHandler<GetFOContractMultiplierCompletedEventArgs> _GetFOContractMultiplierCompleted;
        private System.EventHandler<UpdateFirmNameCompletedEventArgs> _UpdateFirmNameCompleted;
        private System.EventHandler<RoleCheckforChangeFirmCompletedEventArgs> _RoleCheckforChangeFirmCompleted;
        private System.EventHandler<GetClientAnnexureCompletedEventArgs> _GetClientAnnexureCompleted;
        private System.EventHandler<getFirmDetailsCompletedEventArgs> _getFirmDetailsCompleted;
        private System.EventHandler<SaveRakshakDetailsCompletedEventArgs> _SaveRakshakDetailsCompleted;
        private System.EventHandler<GetObreTroLienDetailsCompletedEventArgs> _GetObreTroLienDetailsCompleted;
        private System.EventHandler<GetAutoStrikemodificationCompletedEventArgs> _GetAutoStrikemodificationCompleted;
        private System.EventHandler<NseAuctionFileTransferCompletedEventArgs> _NseAuctionFileTransferCompleted;
        private System.EventHandler<BseAuctionFileTransferCompletedEventArgs> _BseAuctionFileTransferCompleted;
        private System.EventHandler<getReversepaymentdetCompletedEventArgs> _getReversepaymentdetCompleted;
        private System.EventHandler<ExportReversepaymentCompletedEventArgs> _ExportReversepaymentCompleted;
        private System.EventHandler<GetMasterdetCompletedEventArgs> _GetMasterdetCompleted;
        private System.EventHandler<UpdatereversalpayreqCompletedEventArgs> _UpdatereversalpayreqCompleted;
        private System.EventHandler<GetDealerclmappingCompletedEventArgs> _GetDealerclmappingCompleted;
        private System.EventHandler<InvclientParticipantcodeCompletedEventArgs> _InvclientParticipantcodeCompleted;
        private System.EventHandler<InvautoSqroffenabledCompletedEventArgs> _InvautoSqroffenabledCompleted;
        private System.EventHandler<InvclientsegmentenabledCompletedEventArgs> _InvclientsegmentenabledCompleted;
        private System.EventHandler<btstinfoCompletedEventArgs> _btstinfoCompleted;
        private System.EventHandler<NowinactiveclientCompletedEventArgs> _NowinactiveclientCompleted;
        private System.EventHandler<NowclearassignCompletedEventArgs> _NowclearassignCompleted;
        private System.EventHandler<getDelBillCompletedEventArgs> _getDelBillCompleted;
        private System.EventHandler<ExpDelDetailsCompletedEventArgs> _ExpDelDetailsCompleted;
        private System.EventHandler<ExportClientAsianFilesCompletedEventArgs> _ExportClientAsianFilesCompleted;
        private System.EventHandler<getBTSTDetailsCompletedEventArgs> _getBTSTDetailsCompleted;
        private System.EventHandler<GetFTDealerMastersCompletedEventArgs> _GetFTDealerMastersCompleted;
        private System.EventHandler<GetCreditDetailsMasterCompletedEventArgs> _GetCreditDetailsMasterCompleted;
        private System.EventHandler<ExportCreditDetailsCompletedEventArgs> _ExportCreditDetailsCompleted;
        private System.EventHandler<getMarketRateCompletedEventArgs> _getMarketRateCompleted;
        private System.EventHandler<UpdateCheckSQLCompletedEventArgs> _UpdateCheckSQLCompleted;
        private System.EventHandler<getClientlisttableCompletedEventArgs> _getClientlisttableCompleted;
        private System.EventHandler<getUnregisteredSubBrokDetailsCompletedEventArgs> _getUnregisteredSubBrokDetailsCompleted;
        private System.EventHandler<SaveUnRegiSubBrokCompletedEventArgs> _SaveUnRegiSubBrokCompleted;
        private System.EventHandler<GetDetailsforBankRecFileCompletedEventArgs> _GetDetailsforBankRecFileCompleted;
        private System.EventHandler<GetBankReceiptDataCompletedEventArgs> _GetBankReceiptDataCompleted;
        private System.EventHandler<AddLicenseActCompletedEventArgs> _AddLicenseActCompleted;
        private System.EventHandler<GetManualSpanJVDetCompletedEventArgs> _GetManualSpanJVDetCompleted;
        private System.EventHandler<GetClientPldgeDetailsCompletedEventArgs> _GetClientPldgeDetailsCompleted;
        private System.EventHandler<ExportExcPledgeScripCompletedEventArgs> _ExportExcPledgeScripCompleted;
        private System.EventHandler<getSeriesMasterCompletedEventArgs> _getSeriesMasterCompleted;
        private System.EventHandler<GetFundsTransferDetCompletedEventArgs> _GetFundsTransferDetCompleted;
        private System.EventHandler<GetGstDetailsCompletedEventArgs> _GetGstDetailsCompleted;
        private System.EventHandler<ExpscsigstdetCompletedEventArgs> _ExpscsigstdetCompleted;
        private System.EventHandler<getClientAdhocDtlsCompletedEventArgs> _getClientAdhocDtlsCompleted;
        private System.EventHandler<getReceiptEntryMovementCompletedEventArgs> _getReceiptEntryMovementCompleted;
        private System.EventHandler<setReceiptEntryMovementCompletedEventArgs> _setReceiptEntryMovementCompleted;
        private System.EventHandler<FTMobileTradingCompletedEventArgs> _FTMobileTradingCompleted;
        private System.EventHandler<ipofileexpCompletedEventArgs> _ipofileexpCompleted;
        private System.EventHandler<getpaymentrecptCompletedEventArgs> _getpaymentrecptCompleted;
        private System.EventHandler<getDividendRecoCompletedEventArgs> _getDividendRecoCompleted;
        private System.EventHandler<physicalflagCompletedEventArgs> _physicalflagCompleted;
        private System.EventHandler<dealer2fapswCompletedEventArgs> _dealer2fapswCompleted;
        private System.EventHandler<updatepaymententriesCompletedEventArgs> _updatepaymententriesCompleted;
        private System.EventHandler<UpdateDormantAccCompletedEventArgs> _UpdateDormantAccCompleted;
        private System.EventHandler<OfflinenettoonlineCompletedEventArgs> _OfflinenettoonlineCompleted;
        
        private System.ComponentModel.BackgroundWorker _BackgroundWorker = null;
        
        private System.Exception _Exception = null;
        
        private System.Collections.Generic.List<string> RoleButton = new System.Collections.Generic.List<string>();
        
        private string[] RoleButtonArrey = null;
        
        private bool TwoTier = ((App)System.Windows.Application.Current).TwoTier;
        
        private Model.modUser CurrentUserObj = new Model.modUser() {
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
        
        public UtilityServiceClient() {
        }
        
        public UtilityServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public UtilityServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public UtilityServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public UtilityServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public Model.clsZipFile SEBIMTFposition(out Model.clsZipFile vSingleFile, Model.FTPositionExportParam vParam) {
            return base.Channel.SEBIMTFposition(out vSingleFile, vParam);
        }
        
        public Model.clsZipFile Ftderivativesposition(out Model.clsZipFile vSingleFile, Model.FTPositionExportParam vParam) {
            return base.Channel.Ftderivativesposition(out vSingleFile, vParam);
        }
        
        public Model.clsZipFile getExchangeDetails(string tcOptionType) {
            return base.Channel.getExchangeDetails(tcOptionType);
        }
        
        public Model.clsZipFile getClientMasterExportGridData(string fileName) {
            return base.Channel.getClientMasterExportGridData(fileName);
        }
        
        public Model.clsZipFile Clientexport(out string zipFileName, Model.ClientExportParam vParam) {
            return base.Channel.Clientexport(out zipFileName, vParam);
        }
        
        public Model.clsZipFile getFirmMaster() {
            return base.Channel.getFirmMaster();
        }
        
        public Model.clsZipFile LienPayinPayoutDetails(out string NextTrdDate) {
            return base.Channel.LienPayinPayoutDetails(out NextTrdDate);
        }
        
        public void SaveLienGridValue(System.Collections.Generic.List<Model.LienPayinPayoutSC> loParam) {
            base.Channel.SaveLienGridValue(loParam);
        }
        
        public Model.clsZipFile Asianlien(out System.Collections.Generic.List<Model.ListContainer> mRecPayContainer, out string tcDebitfile, out string tcCreditfile, string tcClientcode, System.DateTime tdFinancestartdate, System.DateTime tdFinanceenddate, System.DateTime tdProjstartdate, System.DateTime tdProjenddate, System.DateTime tdProj1startdate, System.DateTime tdProj1enddate, int tnEntirecompanies, int tnIgnorecredit, string tcBankcode, string tcFilepath, string tcBankformat, System.DateTime tdTodaydate, string tcPayseries, string tcExchangecode, string tcPaymentline1, string tcPaymentline2, string tcPaymentline3, string tcPaymentline4, System.DateTime tdVoucherdate, string tcCashbankcode, string tcTransferbankacctno, string tcReceiptline1, string tcReceiptline2, string tcReceiptline3, string tcReceiptline4, string tcCompanybankacctno, string tcLoginname, string tcLoginpassword, string tcServername, string tcDatabasename, string tcRecseries, string tcLienfile, string tcBankBranchcode, int tnIgnoremarginac, string tcFirmFilter, string tcIpaddress, string tcPortnumber, int tnLientodebit, bool tlISO8583, string tcMarkLienFile, bool lbBob, bool lbCanara, int tnPurpose, int tnPickupentirelien) {
            return base.Channel.Asianlien(out mRecPayContainer, out tcDebitfile, out tcCreditfile, tcClientcode, tdFinancestartdate, tdFinanceenddate, tdProjstartdate, tdProjenddate, tdProj1startdate, tdProj1enddate, tnEntirecompanies, tnIgnorecredit, tcBankcode, tcFilepath, tcBankformat, tdTodaydate, tcPayseries, tcExchangecode, tcPaymentline1, tcPaymentline2, tcPaymentline3, tcPaymentline4, tdVoucherdate, tcCashbankcode, tcTransferbankacctno, tcReceiptline1, tcReceiptline2, tcReceiptline3, tcReceiptline4, tcCompanybankacctno, tcLoginname, tcLoginpassword, tcServername, tcDatabasename, tcRecseries, tcLienfile, tcBankBranchcode, tnIgnoremarginac, tcFirmFilter, tcIpaddress, tcPortnumber, tnLientodebit, tlISO8583, tcMarkLienFile, lbBob, lbCanara, tnPurpose, tnPickupentirelien);
        }
        
        public Model.clsZipFile Hrrtlien(string tcSegmenttype, System.DateTime tdFinancedate, System.DateTime tdTodaydate, string tcExchangecode, System.DateTime tdVoucherdate, string tcCashbankcode, string tcReceiptline1, string tcReceiptline2, string tcReceiptline3, string tcReceiptline4, string tcRecseries, int tnLientodebit, System.DateTime tdFinanceplusonedate, int tnPurpose) {
            return base.Channel.Hrrtlien(tcSegmenttype, tdFinancedate, tdTodaydate, tcExchangecode, tdVoucherdate, tcCashbankcode, tcReceiptline1, tcReceiptline2, tcReceiptline3, tcReceiptline4, tcRecseries, tnLientodebit, tdFinanceplusonedate, tnPurpose);
        }
        
        public Model.clsZipFile getDeletDayData(string Firmnumber, string tcFormoption, System.DateTime tdStartdate, System.DateTime tdEnddate) {
            return base.Channel.getDeletDayData(Firmnumber, tcFormoption, tdStartdate, tdEnddate);
        }
        
        public System.Collections.Generic.List<Model.tblDeleteDay> ExProcDelDayData(System.Collections.Generic.List<Model.tblDeleteDay> vDelDemaEntyExParm, System.DateTime tdStartDate, string TerminalNo, string TranType) {
            return base.Channel.ExProcDelDayData(vDelDemaEntyExParm, tdStartDate, TerminalNo, TranType);
        }
        
        public Model.clsZipFile getDelDematDetail(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate) {
            return base.Channel.getDelDematDetail(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
        }
        
        public Model.clsZipFile OpPayDate(string Firmnumber, string exchangecode, string Gcode, string Spinedit, string finansYear) {
            return base.Channel.OpPayDate(Firmnumber, exchangecode, Gcode, Spinedit, finansYear);
        }
        
        public string ExProcDelDemEntry(System.Collections.Generic.List<Model.getSettlementMaster> _listselected, string tctransaction, System.DateTime tdTransactionDate) {
            return base.Channel.ExProcDelDemEntry(_listselected, tctransaction, tdTransactionDate);
        }
        
        public Model.clsZipFile getFtOdinMarginDetails(int ctclSoftware) {
            return base.Channel.getFtOdinMarginDetails(ctclSoftware);
        }
        
        public Model.clsZipFile getOdinMarginUploadExport(out System.Collections.Generic.List<System.Collections.Generic.List<string>> zipFileNames, string fileName, string loadedForm) {
            return base.Channel.getOdinMarginUploadExport(out zipFileNames, fileName, loadedForm);
        }
        
        public System.Collections.Generic.List<Model.clsZipFile> getOdinGridData(System.Collections.Generic.List<string> fileName) {
            return base.Channel.getOdinGridData(fileName);
        }
        
        public Model.clsZipFile getExchDPC9(System.DateTime tdTransactiondate) {
            return base.Channel.getExchDPC9(tdTransactiondate);
        }
        
        public Model.clsZipFile GetDPc9convert(string tcExhange, string tcBooktypecode, int tnSettlement, string tcDp9file, System.DateTime tdStarddt, System.DateTime tdEnddate, string tcBooktype, string tcCDSLBooktype) {
            return base.Channel.GetDPc9convert(tcExhange, tcBooktypecode, tnSettlement, tcDp9file, tdStarddt, tdEnddate, tcBooktype, tcCDSLBooktype);
        }
        
        public Model.clsZipFile Getdpc9file(out string tcdpc9file, out Model.clsZipFile vFileDetail, System.Collections.Generic.List<Model.Dpc9fileconvert> mlistdpc9) {
            return base.Channel.Getdpc9file(out tcdpc9file, out vFileDetail, mlistdpc9);
        }
        
        public Model.clsZipFile GetExchBooktype() {
            return base.Channel.GetExchBooktype();
        }
        
        public Model.clsZipFile Getsetupparam() {
            return base.Channel.Getsetupparam();
        }
        
        public Model.clsZipFile GetMasterDetails() {
            return base.Channel.GetMasterDetails();
        }
        
        public Model.clsZipFile getFTDelMastExport(int tnEntireclients, string tcClientcode, int tnIgnoreInternetclients, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFilepath, string tcFilename, System.DateTime tdTodaydate, int tnExportactiveclients, int tnMapclientacrossdealers, string tcExportdatafor, string tcFirmfilter, int tnCntDealermapping, int tnIgnoreprovider, int tnDealerHomapping, string OptionTyp, int tnOnlyFileexport, string tcVersionnumber, int tnOnlymodified, int tncodefilter) {
            return base.Channel.getFTDelMastExport(tnEntireclients, tcClientcode, tnIgnoreInternetclients, tnTimeselection, tdStartdate, tdEnddate, tcFilepath, tcFilename, tdTodaydate, tnExportactiveclients, tnMapclientacrossdealers, tcExportdatafor, tcFirmfilter, tnCntDealermapping, tnIgnoreprovider, tnDealerHomapping, OptionTyp, tnOnlyFileexport, tcVersionnumber, tnOnlymodified, tncodefilter);
        }
        
        public Model.clsZipFile Export(out string tcExportPaths, int tnEntireclients, string tcClientcode, int tnIgnoreInternetclients, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFilepath, string tcFilename, System.DateTime tdTodaydate, int tnExportactiveclients, int tnMapclientacrossdealers, string tcExportdatafor, string tcFirmfilter, int tnCntDealermapping, int tnIgnoreprovider, int tnDealerHomapping, string OptionTyp, int tnOnlyFileexport, string tcVersionnumber, int tnOnlymodified, int tncodefilter) {
            return base.Channel.Export(out tcExportPaths, tnEntireclients, tcClientcode, tnIgnoreInternetclients, tnTimeselection, tdStartdate, tdEnddate, tcFilepath, tcFilename, tdTodaydate, tnExportactiveclients, tnMapclientacrossdealers, tcExportdatafor, tcFirmfilter, tnCntDealermapping, tnIgnoreprovider, tnDealerHomapping, OptionTyp, tnOnlyFileexport, tcVersionnumber, tnOnlymodified, tncodefilter);
        }
        
        public object Exportsierra(System.DateTime tdStartdate, System.DateTime tdEndDate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcOffsetaccount, int tnProductcode, string tcProducttype, string tcBackend, string tcXmlFilename) {
            return base.Channel.Exportsierra(tdStartdate, tdEndDate, tnDatasessionid, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcOffsetaccount, tnProductcode, tcProducttype, tcBackend, tcXmlFilename);
        }
        
        public Model.clsZipFile getRelFTDelMastExport(System.DateTime tdTransactiondate, string tcFilepath, string tcFilename, string tcFirmfilter, int tnSurvFlag, int tnSurvOnoff, string Optiontyp) {
            return base.Channel.getRelFTDelMastExport(tdTransactiondate, tcFilepath, tcFilename, tcFirmfilter, tnSurvFlag, tnSurvOnoff, Optiontyp);
        }
        
        public Model.clsZipFile SelectInvestorSegment() {
            return base.Channel.SelectInvestorSegment();
        }
        
        public Model.clsZipFile UpExportToDORLELIO(out string ocResult, out string ocFilename, string InvestorGroup, string Exchange, string Segment, string FromDate, string ToDate) {
            return base.Channel.UpExportToDORLELIO(out ocResult, out ocFilename, InvestorGroup, Exchange, Segment, FromDate, ToDate);
        }
        
        public Model.clsZipFile UpExportFinacle(out string ocResult, out string ocFilename1, out string ocFilename2, string Exchange, string TranDate, string ExpTranDate, string tcIgnoreOwnClient, string tcIgnoreExpiry) {
            return base.Channel.UpExportFinacle(out ocResult, out ocFilename1, out ocFilename2, Exchange, TranDate, ExpTranDate, tcIgnoreOwnClient, tcIgnoreExpiry);
        }
        
        public Model.clsZipFile ImportFinacleresponce(out Model.clsZipFile tcFailurefilename, string tcDebitfile, string tcCreditfile, string tcRecSeriescode, string tcPayseriescode, string tcExchange) {
            return base.Channel.ImportFinacleresponce(out tcFailurefilename, tcDebitfile, tcCreditfile, tcRecSeriescode, tcPayseriescode, tcExchange);
        }
        
        public string InsertFinacleresimprecord(string tcFilename, bool tlInsert) {
            return base.Channel.InsertFinacleresimprecord(tcFilename, tlInsert);
        }
        
        public Model.clsZipFile UpGetFinacle(out string ocResult, string Exchange, string TranDate, string ExpTranDate, string tcIgnoreOwnClient, string tcIgnoreExpiry) {
            return base.Channel.UpGetFinacle(out ocResult, Exchange, TranDate, ExpTranDate, tcIgnoreOwnClient, tcIgnoreExpiry);
        }
        
        public string UpdateBorrowedFund(double tnBorrowFund, System.DateTime tdTranDate) {
            return base.Channel.UpdateBorrowedFund(tnBorrowFund, tdTranDate);
        }
        
        public Model.clsZipFile GetBorrowedFund(System.DateTime tdTranDate) {
            return base.Channel.GetBorrowedFund(tdTranDate);
        }
        
        public Model.clsZipFile getBankmaster(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getBankmaster(out RoleButton);
        }
        
        public string DeleteBankReco(bool tlCMS, string FirmNumber, string Oowncode, string TransactionType, System.DateTime StartDate, System.DateTime EndDate) {
            return base.Channel.DeleteBankReco(tlCMS, FirmNumber, Oowncode, TransactionType, StartDate, EndDate);
        }
        
        public Model.clsZipFile Productwiseledbal(System.DateTime tdstartdate, System.DateTime tdEnddate, string tcClientcode) {
            return base.Channel.Productwiseledbal(tdstartdate, tdEnddate, tcClientcode);
        }
        
        public Model.clsZipFile getAgeViolation(out string tcFileName, int tnAgeAbove) {
            return base.Channel.getAgeViolation(out tcFileName, tnAgeAbove);
        }
        
        public string getSaveAgeViolation(string tcFileName) {
            return base.Channel.getSaveAgeViolation(tcFileName);
        }
        
        public Model.clsZipFile Getcllist() {
            return base.Channel.Getcllist();
        }
        
        public Model.clsZipFile getSettle() {
            return base.Channel.getSettle();
        }
        
        public Model.clsZipFile GetClient(System.DateTime startDate, System.DateTime endDate) {
            return base.Channel.GetClient(startDate, endDate);
        }
        
        public Model.clsZipFile GenerateContract(out System.Collections.Generic.List<string> VFilePaths, out string vXmlFilePath, out string datPath, out string VOpenPosFile, out string VFinanceBalFile, System.DateTime startDate, System.DateTime endDate, System.Collections.Generic.List<Model.getSettlementMaster> lstFinalSettle, System.Collections.Generic.List<Model.ContractFileGenerationSc> lstFinalClient, int tnIgnoreinstitution, int tnIgnoresubbroker, int tnPrintbouncedcontract, int tnOnlyfailures, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcDigitalprovider, string tcreportLoc, int tnOnlyEConfirm, string ReportLocation, int tnAnglselection, int tnGSTContract, int tnEnableclearcorp) {
            return base.Channel.GenerateContract(out VFilePaths, out vXmlFilePath, out datPath, out VOpenPosFile, out VFinanceBalFile, startDate, endDate, lstFinalSettle, lstFinalClient, tnIgnoreinstitution, tnIgnoresubbroker, tnPrintbouncedcontract, tnOnlyfailures, tnIgnoreeconfirm, tnIgnoreFamily, tcDigitalprovider, tcreportLoc, tnOnlyEConfirm, ReportLocation, tnAnglselection, tnGSTContract, tnEnableclearcorp);
        }
        
        public Model.clsZipFile derivativescontractPDF(out System.Collections.Generic.List<string> vXmlFileName, System.Collections.Generic.List<Model.getSettlementMaster> lstFinalClient, string tcClientfilter, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode) {
            return base.Channel.derivativescontractPDF(out vXmlFileName, lstFinalClient, tcClientfilter, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tcStartClientCode, tcEndClientCode);
        }
        
        public int GetCommodity(string tcFirmNumber) {
            return base.Channel.GetCommodity(tcFirmNumber);
        }
        
        public Model.clsZipFile getDerSett(System.DateTime startDate, System.DateTime endDate, System.Collections.Generic.List<Model.getSettlementMaster> lstFinalSettle) {
            return base.Channel.getDerSett(startDate, endDate, lstFinalSettle);
        }
        
        public Model.clsZipFile GetDateRange(System.DateTime startDate, System.DateTime endDate) {
            return base.Channel.GetDateRange(startDate, endDate);
        }
        
        public Model.clsZipFile getFirmNum() {
            return base.Channel.getFirmNum();
        }
        
        public int delInactiveClient(string FirmNum) {
            return base.Channel.delInactiveClient(FirmNum);
        }
        
        public string delClientList(string cClientCode) {
            return base.Channel.delClientList(cClientCode);
        }
        
        public Model.clsZipFile getExchImpExchTurnover() {
            return base.Channel.getExchImpExchTurnover();
        }
        
        public string ImportExchTurnover(string tcExchange, string tcFileName, System.DateTime tdDwnldDate, int tnFileType, string tcOperation, bool tcScriptFile) {
            return base.Channel.ImportExchTurnover(tcExchange, tcFileName, tdDwnldDate, tnFileType, tcOperation, tcScriptFile);
        }
        
        public Model.clsZipFile getCBCodeForPrePrint() {
            return base.Channel.getCBCodeForPrePrint();
        }
        
        public string SaveChequeSetup(System.Collections.Generic.List<Model.PrePrintChequeSetupSC> lst, System.Collections.Generic.List<Model.PrePrintChequeSetupSC> lstBank, System.Collections.Generic.List<Model.PrePrintChequeSetupSC> lstBranch, bool isGlobalSetting) {
            return base.Channel.SaveChequeSetup(lst, lstBank, lstBranch, isGlobalSetting);
        }
        
        public Model.clsZipFile getChequeSetup(out System.Collections.Generic.List<string> RoleButton, string tcBankCode, string tcBranchCode) {
            return base.Channel.getChequeSetup(out RoleButton, tcBankCode, tcBranchCode);
        }
        
        public Model.clsZipFile getCBCodeForPrePrintWin() {
            return base.Channel.getCBCodeForPrePrintWin();
        }
        
        public string SaveChequeSetupWin(global::PrePrintedChqWinSC lst, System.Collections.Generic.List<global::PrePrintedChqWinSC> lstBank, System.Collections.Generic.List<global::PrePrintedChqWinSC> lstBranch, bool ChkGlobalSetting) {
            return base.Channel.SaveChequeSetupWin(lst, lstBank, lstBranch, ChkGlobalSetting);
        }
        
        public Model.clsZipFile getChequeSetupWin(out System.Collections.Generic.List<string> RoleButton, string tcBankCode, string tcBranchCode) {
            return base.Channel.getChequeSetupWin(out RoleButton, tcBankCode, tcBranchCode);
        }
        
        public Model.clsZipFile getExchangeBranchCode() {
            return base.Channel.getExchangeBranchCode();
        }
        
        public Model.clsZipFile getCommonContractSetup(string tcExchCode, string tcBranchCode) {
            return base.Channel.getCommonContractSetup(tcExchCode, tcBranchCode);
        }
        
        public string SaveCommonContractSetup(System.Collections.Generic.List<Model.PrePrintedCommonContractSC> lst, System.Collections.Generic.List<Model.PrePrintedCommonContractSC> lstExch, System.Collections.Generic.List<Model.PrePrintedCommonContractSC> lstBranch, bool isMergeContractSetting) {
            return base.Channel.SaveCommonContractSetup(lst, lstExch, lstBranch, isMergeContractSetting);
        }
    }
}
