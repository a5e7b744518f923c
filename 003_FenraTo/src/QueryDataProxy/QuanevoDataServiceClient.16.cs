namespace FenraTo.QueryDataProxy {
    using Model;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        public void demattransactionAsync(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, string tcClientfilter, int tnEntireexchange, string tcExchangecode, string tcStartclientnamefilter, string tcEndclientnamefilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.demattransactionAsync(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tcClientfilter, tnEntireexchange, tcExchangecode, tcStartclientnamefilter, tcEndclientnamefilter, userState);
            });
        }
        
        public void getDosdemattransactionAsync(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getDosdemattransactionAsync(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, userState);
            });
        }
        
        public void getArbitrageSummaryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getArbitrageSummaryAsync(tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection, userState);
            });
        }
        
        public void getLastTradeDateAsync(System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getLastTradeDateAsync(tdTransactiondate, userState);
            });
        }
        
        public void getDosArbitrageSmryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getDosArbitrageSmryAsync(tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection, tnFileType, tncopies, tcfilename, OptionType, userState);
            });
        }
        
        public void getDetailsForExciseAsync(string lcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getDetailsForExciseAsync(lcOption, userState);
            });
        }
        
        public void getClientTurnplusbrokAsync(Model.ModTurnoverSC _Turnover, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getClientTurnplusbrokAsync(_Turnover, userState);
            });
        }
        
        public void getTurnovrClientAsync(int tnAngleselection, string tcOrdercriteria, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string lcFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getTurnovrClientAsync(tnAngleselection, tcOrdercriteria, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcClientfilter, lcFilter, userState);
            });
        }
        
        public void getDosClientTurnplusbrokAsync(Model.ModTurnoverSC _Turnover, string tcfilename, int tncopies, int tnFileType, string OptionTyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getDosClientTurnplusbrokAsync(_Turnover, tcfilename, tncopies, tnFileType, OptionTyp, userState);
            });
        }
        
        public void getActualsettlementofclfundAsync(System.DateTime dTransactionDate, System.DateTime dMarketDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getActualsettlementofclfundAsync(dTransactionDate, dMarketDate, userState);
            });
        }
        
        public void SaveUpdateActualsettlementofclFundAsync(Model.ActualSettlementReportParam mdataParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.SaveUpdateActualsettlementofclFundAsync(mdataParam, userState);
            });
        }
        
        public void getDateforFundAndSecurityAsync(System.DateTime dTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getDateforFundAndSecurityAsync(dTransactionDate, userState);
            });
        }
        
        public void getActualprofitlossAsync(Model.ModTurnoverSC _ActualprofitlossParam, string OptType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getActualprofitlossAsync(_ActualprofitlossParam, OptType, userState);
            });
        }
        
        public void getDosActualprofitlossAsync(Model.ModTurnoverSC _ActualprofitlossParam, string tcfilename, int tncopies, int tnFileType, string OptType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getDosActualprofitlossAsync(_ActualprofitlossParam, tcfilename, tncopies, tnFileType, OptType, userState);
            });
        }
        
        public void getStockAgeingAsync(int tnEntireexchange, string tcExchange, System.DateTime tdHoldingdate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getStockAgeingAsync(tnEntireexchange, tcExchange, tdHoldingdate, tcBeneficiaryfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate, userState);
            });
        }
        
        public void getStockAgeingDosfileAsync(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcodefilter, bool RunDate, bool RunTime, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getStockAgeingDosfileAsync(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tcFileName, tnCopies, p_OutputType, tcBendpcodefilter, RunDate, RunTime, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tdMarketdate, userState);
            });
        }
        
        public void getPledgeDetailsDosFileAsync(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcFileName, int tnCopies, string p_OutputType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getPledgeDetailsDosFileAsync(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcFileName, tnCopies, p_OutputType, userState);
            });
        }
        
        public void getStockValuationAsync(int tnAngleselection, System.DateTime tdHoldingupto, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getStockValuationAsync(tnAngleselection, tdHoldingupto, userState);
            });
        }
        
        public void getDosStockValuationAsync(int tnAngleselection, System.DateTime tdHoldingupto, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getDosStockValuationAsync(tnAngleselection, tdHoldingupto, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput, userState);
            });
        }
        
        public void getBillSummaryDosReportAsync(string ClientCode, CashSegmentClientEntitySC objCashSegmentFilterCriteria, CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList, string vClientListFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getBillSummaryDosReportAsync(ClientCode, objCashSegmentFilterCriteria, _listParam, _ClientList, vClientListFileName, userState);
            });
        }
        
        public void getBillsummaryInformationAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getBillsummaryInformationAsync(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, MainString, tdStartDate, tdEndDate, OptionType, userState);
            });
        }
        
        public void getDematClientLstAsync(int _Angleselection, string _Ordercriteria, string _Mainstring, string _Substring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getDematClientLstAsync(_Angleselection, _Ordercriteria, _Mainstring, _Substring, userState);
            });
        }
        
        public void getCompanyListAsync(int _Angleselection, string _Substring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getCompanyListAsync(_Angleselection, _Substring, userState);
            });
        }
        
        public void getScripMasterAsync(string tcMainString, string tcClientorScrip, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getScripMasterAsync(tcMainString, tcClientorScrip, userState);
            });
        }
        
        public void getDematpluspledgeholdingAsync(int tnAngleselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcStartclientnamefilter, string tcEndclientnamefilter, string tcStartclientcode, string tcEndclientcode, int tnPickupLtp, System.DateTime tdMarketdate, int tnProductbreakup, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getDematpluspledgeholdingAsync(tnAngleselection, tdStartdate, tdEnddate, tcClientfilter, tcStartclientnamefilter, tcEndclientnamefilter, tcStartclientcode, tcEndclientcode, tnPickupLtp, tdMarketdate, tnProductbreakup, userState);
            });
        }
        
        public void getShareIODematDosFileAsync(string Clientcodes, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getShareIODematDosFileAsync(Clientcodes, objNotionalPrfLossFilterCriteria, userState);
            });
        }
        
        public void getPoolDetailsAsync(PoolDetailsparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getPoolDetailsAsync(param, userState);
            });
        }
        
        public void DOSPoolDetailsAsync(PoolDetailsparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.DOSPoolDetailsAsync(param, userState);
            });
        }
        
        public void getCashBankRefreshAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getCashBankRefreshAsync(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, PreFinancialYear, userState);
            });
        }
        
        public void getCBankSummaryDosAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, string tcBranchcode, int tnProductcode, string p_OutputType, string p_XmlFileName, string lcDosFileName, int tnCopies, string tcCashbankName, int tncopgReportoutput, int tnEntireexchange, int tnEntirebranch, string TelnoFen, int tnEntFirm, string Firmname, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcproductDisp, string tcPrOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getCBankSummaryDosAsync(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tcBranchcode, tnProductcode, p_OutputType, p_XmlFileName, lcDosFileName, tnCopies, tcCashbankName, tncopgReportoutput, tnEntireexchange, tnEntirebranch, TelnoFen, tnEntFirm, Firmname, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcproductDisp, tcPrOption, userState);
            });
        }
        
        public void getCashBankSummarySCAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcOption, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntireexchange, string TelnoFen, string tcCashbankName, int tnEntFirm, string Firmname, string p_XmlFileName, int tnCopies, string tcproductDisp, int tncopgReportoutput, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getCashBankSummarySCAsync(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcOption, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntireexchange, TelnoFen, tcCashbankName, tnEntFirm, Firmname, p_XmlFileName, tnCopies, tcproductDisp, tncopgReportoutput, PreFinancialYear, userState);
            });
        }
        
        public void getNotionalTransferAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcRcbdlfile, System.DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, System.DateTime tdExecutiondate, string tcFiletype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getNotionalTransferAsync(tcExchangecode, tcBooktypecode, tnSettlement, tcRcbdlfile, tdTransactiondate, tcBooktype, tcDepository, tcExchangeOperation, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tdExecutiondate, tcFiletype, userState);
            });
        }
        
        public void getNotionalTransferDosFileAsync(string tcDepository, string tcAddress, string tcDpId, string tcFileName, string tcExchange, string tcBookType, int tnSettlement, string tcCMBPID, System.DateTime tdExecutionDate, string tcOutputFileName, int tnNoOfCopies, int tnExtraBlankLine, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getNotionalTransferDosFileAsync(tcDepository, tcAddress, tcDpId, tcFileName, tcExchange, tcBookType, tnSettlement, tcCMBPID, tdExecutionDate, tcOutputFileName, tnNoOfCopies, tnExtraBlankLine, tcAction, userState);
            });
        }
        
        public void ExportNotionalTransferAsync(string tcXmlfile, System.DateTime tdExecutiondate, int tnDirectexport, int tnTransnet, int tnSettlementPocket, string tcDepository, string tcOperation, string tcExchangecode, int tnSettlement, string tcGroupCode, string tcDpCode, string tcFiletoimport, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.ExportNotionalTransferAsync(tcXmlfile, tdExecutiondate, tnDirectexport, tnTransnet, tnSettlementPocket, tcDepository, tcOperation, tcExchangecode, tnSettlement, tcGroupCode, tcDpCode, tcFiletoimport, userState);
            });
        }
        
        public void getPOAtoNBFCExportAsync(string tcCertificatesubject, string tcDpcode, int tnDirectexport, string tcFilepath, string tcBentopoolXmlfile, System.DateTime tdExecutiondate, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tcTransferreason, int tnPhysicaltransfer, string tcDepository, string tcTransfercriteria, string tcInstructiontype, int tnFreezerecords, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.getPOAtoNBFCExportAsync(tcCertificatesubject, tcDpcode, tnDirectexport, tcFilepath, tcBentopoolXmlfile, tdExecutiondate, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tcTransferreason, tnPhysicaltransfer, tcDepository, tcTransfercriteria, tcInstructiontype, tnFreezerecords, userState);
            });
        }
        
        public void ExportDeliveryPositionAsync(string tcXmlfile, string tcDpCode, int tnSpeedeformat, int tnDirectexport, System.DateTime tdExecutiondate, int tnNsdledpm, string tcDepository, int tnTransnet, string tcFiletoimport, System.DateTime tdTransDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.ExportDeliveryPositionAsync(tcXmlfile, tcDpCode, tnSpeedeformat, tnDirectexport, tdExecutiondate, tnNsdledpm, tcDepository, tnTransnet, tcFiletoimport, tdTransDate, userState);
            });
        }
        
        public void GetDpNameAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.GetDpNameAsync(userState);
            });
        }
        
        public void RoleCheckforDelPosAsync(string AddRole, string EditRole, string DeleteRole, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                this.Channel.RoleCheckforDelPosAsync(AddRole, EditRole, DeleteRole, userState);
            });
        }
    }
}
