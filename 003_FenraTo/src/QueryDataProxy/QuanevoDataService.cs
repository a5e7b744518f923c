namespace FenraTo.QueryDataProxy {
    using System;
    
    
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="QueryDataProxy.QuanevoDataService")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial interface QuanevoDataService {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDelSharesClList", ReplyAction="urn:QuanevoDataService/getDelSharesClListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDelSharesClListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDelSharesClList(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, System.DateTime tdPoadate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDelSharesDematDosFile", ReplyAction="urn:QuanevoDataService/getDelSharesDematDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDelSharesDematDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDelSharesDematDosFile(string Clientcodes, Model.DelSharesDematCriteria objDelSharesDematCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getGlobalDelSharesDemat", ReplyAction="urn:QuanevoDataService/getGlobalDelSharesDematResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getGlobalDelSharesDematStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGlobalDelSharesDemat(int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcClientfilter, string tcScripfilter, int tnDematAngleSelection, string tcFirmFilter, string tcProductFilter, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getGlobalDelSharesClList", ReplyAction="urn:QuanevoDataService/getGlobalDelSharesClListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getGlobalDelSharesClListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGlobalDelSharesClList(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, System.DateTime tdPoadate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getGlobalDelSharesDosFile", ReplyAction="urn:QuanevoDataService/getGlobalDelSharesDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getGlobalDelSharesDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGlobalDelSharesDosFile(string ClientCode, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcClientfilter, string tcScripfilter, int tnDematAngleSelection, string tcFirmFilter, Model.UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getSettleDate", ReplyAction="urn:QuanevoDataService/getSettleDateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getSettleDateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettleDate(string tcExchange, string tcBooktype, int tnSettlement);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDematClient", ReplyAction="urn:QuanevoDataService/getDematClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDematClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDematClient();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDematHldgsDatfiles", ReplyAction="urn:QuanevoDataService/getDematHldgsDatfilesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDematHldgsDatfilesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDematHldgsDatfiles(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend, string ReportLocation, string tcDigitalprovider, System.DateTime tdStartdate, System.DateTime tdEnddate, string DigitalFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDematClientList", ReplyAction="urn:QuanevoDataService/getDematClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDematClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDematClientList(string tcMainstring, string tcSubstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/demattransaction", ReplyAction="urn:QuanevoDataService/demattransactionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/demattransactionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile demattransaction(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, string tcClientfilter, int tnEntireexchange, string tcExchangecode, string tcStartclientnamefilter, string tcEndclientnamefilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDosdemattransaction", ReplyAction="urn:QuanevoDataService/getDosdemattransactionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDosdemattransactionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosdemattransaction(out string p_OutputType, string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getArbitrageSummary", ReplyAction="urn:QuanevoDataService/getArbitrageSummaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getArbitrageSummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getArbitrageSummary(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getLastTradeDate", ReplyAction="urn:QuanevoDataService/getLastTradeDateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getLastTradeDateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getLastTradeDate(System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDosArbitrageSmry", ReplyAction="urn:QuanevoDataService/getDosArbitrageSmryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDosArbitrageSmryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosArbitrageSmry(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, int tnFileType, int tncopies, string tcfilename, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDetailsForExcise", ReplyAction="urn:QuanevoDataService/getDetailsForExciseResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDetailsForExciseStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDetailsForExcise(string lcOption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getClientTurnplusbrok", ReplyAction="urn:QuanevoDataService/getClientTurnplusbrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getClientTurnplusbrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientTurnplusbrok(Model.ModTurnoverSC _Turnover);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getTurnovrClient", ReplyAction="urn:QuanevoDataService/getTurnovrClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getTurnovrClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getTurnovrClient(int tnAngleselection, string tcOrdercriteria, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string lcFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDosClientTurnplusbrok", ReplyAction="urn:QuanevoDataService/getDosClientTurnplusbrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDosClientTurnplusbrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> getDosClientTurnplusbrok(out string p_OutputType, Model.ModTurnoverSC _Turnover, string tcfilename, int tncopies, int tnFileType, string OptionTyp);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getActualsettlementofclfund", ReplyAction="urn:QuanevoDataService/getActualsettlementofclfundResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getActualsettlementofclfundStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getActualsettlementofclfund(System.DateTime dTransactionDate, System.DateTime dMarketDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/SaveUpdateActualsettlementofclFund", ReplyAction="urn:QuanevoDataService/SaveUpdateActualsettlementofclFundResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/SaveUpdateActualsettlementofclFundStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveUpdateActualsettlementofclFund(Model.ActualSettlementReportParam mdataParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDateforFundAndSecurity", ReplyAction="urn:QuanevoDataService/getDateforFundAndSecurityResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDateforFundAndSecurityStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDateforFundAndSecurity(System.DateTime dTransactionDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getActualprofitloss", ReplyAction="urn:QuanevoDataService/getActualprofitlossResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getActualprofitlossStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getActualprofitloss(Model.ModTurnoverSC _ActualprofitlossParam, string OptType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDosActualprofitloss", ReplyAction="urn:QuanevoDataService/getDosActualprofitlossResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDosActualprofitlossStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosActualprofitloss(out string p_OutputType, Model.ModTurnoverSC _ActualprofitlossParam, string tcfilename, int tncopies, int tnFileType, string OptType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getStockAgeing", ReplyAction="urn:QuanevoDataService/getStockAgeingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getStockAgeingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStockAgeing(int tnEntireexchange, string tcExchange, System.DateTime tdHoldingdate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getStockAgeingDosfile", ReplyAction="urn:QuanevoDataService/getStockAgeingDosfileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getStockAgeingDosfileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStockAgeingDosfile(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcodefilter, bool RunDate, bool RunTime, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getStockValuation", ReplyAction="urn:QuanevoDataService/getStockValuationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getStockValuationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStockValuation(int tnAngleselection, System.DateTime tdHoldingupto);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDosStockValuation", ReplyAction="urn:QuanevoDataService/getDosStockValuationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDosStockValuationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosStockValuation(out string p_OutputType, int tnAngleselection, System.DateTime tdHoldingupto, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBillSummaryDosReport", ReplyAction="urn:QuanevoDataService/getBillSummaryDosReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBillSummaryDosReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBillSummaryDosReport(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList, string vClientListFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBillsummaryInformation", ReplyAction="urn:QuanevoDataService/getBillsummaryInformationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBillsummaryInformationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBillsummaryInformation(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDematClientLst", ReplyAction="urn:QuanevoDataService/getDematClientLstResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDematClientLstStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDematClientLst(int _Angleselection, string _Ordercriteria, string _Mainstring, string _Substring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCompanyList", ReplyAction="urn:QuanevoDataService/getCompanyListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCompanyListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCompanyList(int _Angleselection, string _Substring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getScripMaster", ReplyAction="urn:QuanevoDataService/getScripMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getScripMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getScripMaster(string tcMainString, string tcClientorScrip);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDematpluspledgeholding", ReplyAction="urn:QuanevoDataService/getDematpluspledgeholdingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDematpluspledgeholdingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDematpluspledgeholding(int tnAngleselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcStartclientnamefilter, string tcEndclientnamefilter, string tcStartclientcode, string tcEndclientcode, int tnPickupLtp, System.DateTime tdMarketdate, int tnProductbreakup);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getShareIODematDosFile", ReplyAction="urn:QuanevoDataService/getShareIODematDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getShareIODematDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getShareIODematDosFile(string Clientcodes, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getPoolDetails", ReplyAction="urn:QuanevoDataService/getPoolDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getPoolDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPoolDetails(Model.PoolDetailsparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/DOSPoolDetails", ReplyAction="urn:QuanevoDataService/DOSPoolDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/DOSPoolDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DOSPoolDetails(Model.PoolDetailsparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCashBankRefresh", ReplyAction="urn:QuanevoDataService/getCashBankRefreshResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCashBankRefreshStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankRefresh(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCBankSummaryDos", ReplyAction="urn:QuanevoDataService/getCBankSummaryDosResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCBankSummaryDosStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCBankSummaryDos(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, string tcBranchcode, int tnProductcode, string p_OutputType, string p_XmlFileName, string lcDosFileName, int tnCopies, string tcCashbankName, int tncopgReportoutput, int tnEntireexchange, int tnEntirebranch, string TelnoFen, int tnEntFirm, string Firmname, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcproductDisp, string tcPrOption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCashBankSummarySC", ReplyAction="urn:QuanevoDataService/getCashBankSummarySCResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCashBankSummarySCStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankSummarySC(out string p_OutputType, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcOption, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntireexchange, string TelnoFen, string tcCashbankName, int tnEntFirm, string Firmname, string p_XmlFileName, int tnCopies, string tcproductDisp, int tncopgReportoutput, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getNotionalTransfer", ReplyAction="urn:QuanevoDataService/getNotionalTransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getNotionalTransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNotionalTransfer(out string tcFiletoimport, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcRcbdlfile, System.DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, System.DateTime tdExecutiondate, string tcFiletype);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getNotionalTransferDosFile", ReplyAction="urn:QuanevoDataService/getNotionalTransferDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getNotionalTransferDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNotionalTransferDosFile(string tcDepository, string tcAddress, string tcDpId, string tcFileName, string tcExchange, string tcBookType, int tnSettlement, string tcCMBPID, System.DateTime tdExecutionDate, string tcOutputFileName, int tnNoOfCopies, int tnExtraBlankLine, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/ExportNotionalTransfer", ReplyAction="urn:QuanevoDataService/ExportNotionalTransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/ExportNotionalTransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportNotionalTransfer(out Model.clsZipFile vFileDetail, string tcXmlfile, System.DateTime tdExecutiondate, int tnDirectexport, int tnTransnet, int tnSettlementPocket, string tcDepository, string tcOperation, string tcExchangecode, int tnSettlement, string tcGroupCode, string tcDpCode, string tcFiletoimport);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getPOAtoNBFCExport", ReplyAction="urn:QuanevoDataService/getPOAtoNBFCExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getPOAtoNBFCExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPOAtoNBFCExport(string tcCertificatesubject, string tcDpcode, int tnDirectexport, string tcFilepath, string tcBentopoolXmlfile, System.DateTime tdExecutiondate, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tcTransferreason, int tnPhysicaltransfer, string tcDepository, string tcTransfercriteria, string tcInstructiontype, int tnFreezerecords);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/ExportDeliveryPosition", ReplyAction="urn:QuanevoDataService/ExportDeliveryPositionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/ExportDeliveryPositionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> ExportDeliveryPosition(string tcXmlfile, string tcDpCode, int tnSpeedeformat, int tnDirectexport, System.DateTime tdExecutiondate, int tnNsdledpm, string tcDepository, int tnTransnet, string tcFiletoimport, System.DateTime tdTransDate);

        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetDpName", ReplyAction="urn:QuanevoDataService/GetDpNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetDpNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDpName();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/RoleCheckforDelPos", ReplyAction="urn:QuanevoDataService/RoleCheckforDelPosResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/RoleCheckforDelPosStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string RoleCheckforDelPos(out System.Collections.Generic.List<string> RoleButton, string AddRole, string EditRole, string DeleteRole);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetPledgeDetails", ReplyAction="urn:QuanevoDataService/GetPledgeDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetPledgeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetPledgeDetails(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetPledgeDetailsDosFile", ReplyAction="urn:QuanevoDataService/GetPledgeDetailsDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetPledgeDetailsDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetPledgeDetailsDosFile(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcFileName, int tnCopies, string p_OutputType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/ExportEarlyPayin", ReplyAction="urn:QuanevoDataService/ExportEarlyPayinResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/ExportEarlyPayinStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> ExportEarlyPayin(string tcXmlfile, string tcDpCode, int tnSpeedeformat, int tnActualpayin, int tnDirectexport, System.DateTime tdExecutiondate, int tnNsdledpm, string tcDepository, int tnTransnet, string tcFiletoimport, System.DateTime tdPreviousexecutiondate, bool tlPrincipaltoearlypayin, string tcTransfercriteria, int tnPrefixformat, string tcTransferreasoncode, string tcTransferreason, int tnPhysicaltransfer, int tnEasiformat, int tnDailyscripmaster, System.DateTime tdTransactiondate);

        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetNotionalfile", ReplyAction="urn:QuanevoDataService/GetNotionalfileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetNotionalfileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetNotionalfile(string filename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCollateralStatement", ReplyAction="urn:QuanevoDataService/getCollateralStatementResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCollateralStatementStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCollateralStatement(int tnAngleselection, string tcClientfilter, string tcStartclientname, string tcEndclientname, System.DateTime tdStartTransactiondate, System.DateTime tdEndTransactiondate, string tcStatus, string tcExchangecode, string tcStartclientcode, string tcEndclientcode, string tcFileName, int tnNoOfCopies, int tnPageSkip, string tcReportselect);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDerBillBreakup", ReplyAction="urn:QuanevoDataService/getDerBillBreakupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDerBillBreakupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDerBillBreakup(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, string tcProductfilter, string tcScripfilter, int tnExcludeOptionsbf);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getJournalacctbifur", ReplyAction="urn:QuanevoDataService/getJournalacctbifurResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getJournalacctbifurStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getJournalacctbifur(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcMainstring, string tcFirmfilter, string tcGroupcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getAccountaddress", ReplyAction="urn:QuanevoDataService/getAccountaddressResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getAccountaddressStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getAccountaddress(string tcMainstring, string tcAccountFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/SebimtfSaudatransfer", ReplyAction="urn:QuanevoDataService/SebimtfSaudatransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/SebimtfSaudatransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SebimtfSaudatransfer(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, System.DateTime tdPreviousdate, System.DateTime tdBankpreviousdate, int tnClearBalance, System.DateTime tdFinancedate, int tnIncludefo, int tnApplyelmonNormalstk, System.DateTime tdVardate, int tnIncludenormalstk, int tnIncludemarginac, System.DateTime tdSqoffdate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, System.DateTime tdGlobalstartdate, System.DateTime tdFundedstockdate, System.DateTime tdSpandate, int tnIncludemarginbenstocks, System.DateTime tdPoadate, int tnIncludenoneligible, int tnFundedstockatcost, int tnMarksebimtffirst, int tnSebimtfinbothexchng, int tnIncluderepledge, int tnCtclDefaultSquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetClientEmailDetails", ReplyAction="urn:QuanevoDataService/GetClientEmailDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetClientEmailDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.EmailParameter GetClientEmailDetails(string cClientCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getbenaccount", ReplyAction="urn:QuanevoDataService/getbenaccountResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getbenaccountStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getbenaccount(System.DateTime tdStartdate, System.DateTime tdenddate, int tnPledgetminus1, string tcExchangeOperation, int tnIncludeOwnPoaccount, string lcFileName, int tnNewFormat, string tcExchangecode, System.DateTime tcEndDate, int tnIgnoreRemissier, int tnSingleproaccount);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getbenfilexport", ReplyAction="urn:QuanevoDataService/getbenfilexportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getbenfilexportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getbenfilexport(string tcFilepath, string tcxmlfilename, System.DateTime dtstartdate, out string tcexporfile, string tcOperation, string tcExchangecode, int tnOldformat, string lcFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getregofsec", ReplyAction="urn:QuanevoDataService/getregofsecResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getregofsecStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getregofsec(System.DateTime tdStartDate, System.DateTime tdEndDate, string tcStartclientcode, string tcEndclientcode, string tcClientfilter, int tnAngleselection, string tcFirmfilter, string tcoptname, int tnEntireProduct, string tcProductfilter, out string lcuccrecofile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetDashBoardSelectionCriteria", ReplyAction="urn:QuanevoDataService/GetDashBoardSelectionCriteriaResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetDashBoardSelectionCriteriaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDashBoardSelectionCriteria(Model.modDashBoard vDashBoardCriteria, System.DateTime dTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/DPClientWiseHolding", ReplyAction="urn:QuanevoDataService/DPClientWiseHoldingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/DPClientWiseHoldingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DPClientWiseHolding(System.DateTime p_HoldingDate, System.DateTime p_ClosingDate, string p_FromClientCode, string p_ToClientCode, string p_FinYear, bool p_Ledgerbal, bool p_NoHolding, bool IsNSDL, int vFirmNumber, string vDp_ID, string p_cBoidMultiple, out string vError);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetCDSLClosingDate22", ReplyAction="urn:QuanevoDataService/GetCDSLClosingDate22Response")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetCDSLClosingDate22StringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetCDSLClosingDate22(out System.DateTime vClosingDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/DPClientWiseTransaction", ReplyAction="urn:QuanevoDataService/DPClientWiseTransactionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/DPClientWiseTransactionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DPClientWiseTransaction(System.DateTime p_FromTransactionDate, System.DateTime p_ToTransactionDate, string p_FromClientCode, string p_ToClientCode, int p_SortOrder, string p_FinYear, bool p_HoldingLedgerbal, bool p_NoHolding, bool IsNSDL, int vFirmNumber, string vDp_ID, out string vError);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/DPClientWiseLedger", ReplyAction="urn:QuanevoDataService/DPClientWiseLedgerResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/DPClientWiseLedgerStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DPClientWiseLedger(System.DateTime p_FromTransactionDate, System.DateTime p_ToTransactionDate, string p_FromClientCode, string p_ToClientCode, long p_SortOrder, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, out string vError);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/DPClientInstructions", ReplyAction="urn:QuanevoDataService/DPClientInstructionsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/DPClientInstructionsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DPClientInstructions(string p_ClientCode, System.DateTime p_FromInstructionDate, System.DateTime p_ToInstructionDate, int p_FormSlipNo, int p_ToSlipNo, string p_SettlementNo, int p_InstructionsType, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, out string vError);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/DPClientInformation", ReplyAction="urn:QuanevoDataService/DPClientInformationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/DPClientInformationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DPClientInformation(string p_ClientCode, bool p_IsHolding, bool p_IsTransaction, bool p_IsLedgerBalance, bool p_IsInstruction, bool p_IsFees, bool p_IsSignature, bool p_IsDemat, bool p_IsRemat, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, bool vCDSLAllHolding, System.DateTime vCDSLFromDate, System.DateTime vCDSLToDate, out byte[] vSignature, out string vError);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetDPParam", ReplyAction="urn:QuanevoDataService/GetDPParamResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetDPParamStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDPParam(string Clientcode, bool vIsFinanciaYear, bool vIsDpDetails, bool vIsHoldingDates, bool IsNSDL, out string vError);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getMiscDetails", ReplyAction="urn:QuanevoDataService/getMiscDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getMiscDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMiscDetails(string tcClientCode, Model.MISCDetails MISCDataContext);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetCashDerFinPortfolio", ReplyAction="urn:QuanevoDataService/GetCashDerFinPortfolioResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetCashDerFinPortfolioStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetCashDerFinPortfolio(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdFinancialstartdate, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/Nbfcctrl", ReplyAction="urn:QuanevoDataService/NbfcctrlResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/NbfcctrlStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Nbfcctrl(int tnClearbalance, int tnClearstocks, string tcFirmFilter, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnTransfermodeclearance, string tcClientcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/IVRLogDetails", ReplyAction="urn:QuanevoDataService/IVRLogDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/IVRLogDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile IVRLogDetails(System.DateTime tdStartDate, System.DateTime tdEndDate, string LDClientCode, string CDSLCode, string NSDLCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetRolesDetails", ReplyAction="urn:QuanevoDataService/GetRolesDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetRolesDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<string> GetRolesDetails(string AddRole, string EditRole, string DeleteRole);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getProbableBreak", ReplyAction="urn:QuanevoDataService/getProbableBreakResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getProbableBreakStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getProbableBreak(Model.ShortageDeliveryEntity param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getExchProbableBreak", ReplyAction="urn:QuanevoDataService/getExchProbableBreakResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getExchProbableBreakStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchProbableBreak(Model.ShortageDeliveryEntity param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetClientlisttable", ReplyAction="urn:QuanevoDataService/GetClientlisttableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetClientlisttableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend, string tcFirmfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetDashBoradClientListTable", ReplyAction="urn:QuanevoDataService/GetDashBoradClientListTableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetDashBoradClientListTableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDashBoradClientListTable(int nAngleSelection, string cOrderCriteria, string cMainString, string cSubString);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetClientInformation", ReplyAction="urn:QuanevoDataService/GetClientInformationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetClientInformationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientInformation(string vClientCode, string Optype);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetClientImages", ReplyAction="urn:QuanevoDataService/GetClientImagesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetClientImagesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientImages(string vClientCode, int vFirmNo, string vDpBoid, string vSoftwareType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetClientNotes", ReplyAction="urn:QuanevoDataService/GetClientNotesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetClientNotesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientNotes(string vClientCode, string vSoftwareType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getGlobalposadd", ReplyAction="urn:QuanevoDataService/getGlobalposaddResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getGlobalposaddStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGlobalposadd(string tcXmlfile, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/SebimtfSaudaOthtransfer", ReplyAction="urn:QuanevoDataService/SebimtfSaudaOthtransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/SebimtfSaudaOthtransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SebimtfSaudaOthtransfer(int tnProductcode, string tcProducttype, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, int tnIgnoremargincheck, int tnSebimtfinboth, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/SaveSebimtfSaudaothertransfer", ReplyAction="urn:QuanevoDataService/SaveSebimtfSaudaothertransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/SaveSebimtfSaudaothertransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SaveSebimtfSaudaothertransfer(int tnProductcode, string tcSebimtfxmlfile, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, System.DateTime tdTransactiondate, int tnIgnoremargincheck, string tcProducttype, string tcCashsettlementfilter, bool tnSaveNormalTrade, System.DateTime tdPreviousdate, System.DateTime tdBankpreviousdate, int tnClearBalance, System.DateTime tdFinancedate, int tnIncludefo, int tnApplyelmonNormalstk, System.DateTime tdVardate, int tnIncludenormalstk, int tnIncludemarginac, System.DateTime tdSqoffdate, System.DateTime tdGlobalstartdate, System.DateTime tdFundedstockdate, System.DateTime tdSpandate, int tnIncludemarginbenstocks, System.DateTime tdPoadate, string tcSebimtfMainxmlfile, int tnStopfurthertransfer, int tnIncludenoneligible, string tcVoucherseries, System.DateTime tdVoucherdate, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, string tcSeriestag, string tcOffsettaccount, int tnSqoffsebimtffirst, int tnFundedstockatcost, int tnSebimtfinbothexchng, int tnIgnoreIntradayTrades, int tnMarksebimtffirst, int tnIncluderepledge, int tnCtclDefaultSquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/Sebimtfclientreport", ReplyAction="urn:QuanevoDataService/SebimtfclientreportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/SebimtfclientreportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Sebimtfclientreport(Model.ModTurnoverSC _Param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getSEBIMTFClientlist", ReplyAction="urn:QuanevoDataService/getSEBIMTFClientlistResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getSEBIMTFClientlistStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSEBIMTFClientlist(Model.ModClientlist _Client);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/Stockreco", ReplyAction="urn:QuanevoDataService/StockrecoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/StockrecoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Stockreco(System.DateTime tdPayindate, int tnAngleselection, System.DateTime tdAuctionPayindate, System.DateTime tdCloseoutdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/StockrecoBreakup", ReplyAction="urn:QuanevoDataService/StockrecoBreakupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/StockrecoBreakupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile StockrecoBreakup(System.DateTime tdPayindate, int tnAngleselection, string tcClientcode, string tcBranchcode, string tcScripcode, System.DateTime tdAuctionPayindate, System.DateTime tdCloseoutdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/RelRiskFact", ReplyAction="urn:QuanevoDataService/RelRiskFactResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/RelRiskFactStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile RelRiskFact(out string lcXmlFileName, string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, string p_Opt, int tnDelayedpaycharges, int tnDpCharges, System.DateTime tdDpStartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnExcludepoa, string tcFinancialYear, int tnLoginFirm, int tnSpanchargecode, int tnFuturereceipt, System.DateTime tdSpandate, int tnIgnorecusaaccount, int tnIgnorePoabenefitflag, int tnage, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/RelRiskFactBreakup", ReplyAction="urn:QuanevoDataService/RelRiskFactBreakupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/RelRiskFactBreakupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile RelRiskFactBreakup(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, string tcClientcode, string tcBranchcode, System.DateTime tdCommoditydate, string tcComFirmnumber, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdSpandate, int tnIgnorecusaaccount, int tnAboveage, int tnIgnorePoabenefitflag, System.DateTime tdPoadate, int tnIgnoreFundedstocks);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetExchangeDetails", ReplyAction="urn:QuanevoDataService/GetExchangeDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetExchangeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetExchangeDetails(System.DateTime tdTransactiondate, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getFormAssignSetting", ReplyAction="urn:QuanevoDataService/getFormAssignSettingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getFormAssignSettingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFormAssignSetting(System.DateTime tdTransactiondate, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetDates", ReplyAction="urn:QuanevoDataService/GetDatesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetDatesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDates(System.DateTime tdTransactiondate, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/SaveStockLimitFile", ReplyAction="urn:QuanevoDataService/SaveStockLimitFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/SaveStockLimitFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveStockLimitFile(string tcFirmnumber, string tcFilename, System.DateTime tdStartdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/MarginFundingriskfactor", ReplyAction="urn:QuanevoDataService/MarginFundingriskfactorResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/MarginFundingriskfactorStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile MarginFundingriskfactor(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string lcXmlFileName, string tcFinancialyear, string OptionType, int tnFuturereceipt, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, int tnTransfermodeclearance, int tnIgnoreAdhoc, ref string p_Error, out Model.clsZipFile ExpFileDet, bool tlCallingfromDashBoard, string tcClientcode, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, out string lcExpXmlFileName, int tnIgnoreCashVarmargin, int tnExcludeSebimtfledgerbalance);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/FillDelayedExchChg", ReplyAction="urn:QuanevoDataService/FillDelayedExchChgResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/FillDelayedExchChgStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FillDelayedExchChg();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/CreateCriteria", ReplyAction="urn:QuanevoDataService/CreateCriteriaResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/CreateCriteriaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CreateCriteria();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/DoWork", ReplyAction="urn:QuanevoDataService/DoWorkResponse")]
        void DoWork();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBrokergeDetails", ReplyAction="urn:QuanevoDataService/getBrokergeDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBrokergeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBrokergeDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBrokerage", ReplyAction="urn:QuanevoDataService/getBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBrokerage(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, int tnEntireproduct, string tcProductfilter, string lcReportOutput, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDosFile", ReplyAction="urn:QuanevoDataService/getDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosFile(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, string lcProductFilter, string ctxtFileName, int tnCopies, string gcTelnoFen, string lcReportOutput, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportSelect, int tnEntireproduct, string tcProductfilter, string OptionType, string tcStartclientname, string tcEndclientname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getNbfcExpo", ReplyAction="urn:QuanevoDataService/getNbfcExpoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getNbfcExpoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNbfcExpo(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getNbfcDetails", ReplyAction="urn:QuanevoDataService/getNbfcDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getNbfcDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNbfcDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDosNbfcFile", ReplyAction="urn:QuanevoDataService/getDosNbfcFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDosNbfcFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosNbfcFile(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring, string p_XmlFileName, string ctxtFileName, int tnCopies, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getClientlisttable", ReplyAction="urn:QuanevoDataService/getClientlisttableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getClientlisttableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientlisttable(int tnAngleselection, string lcFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBranchwiseExpense", ReplyAction="urn:QuanevoDataService/getBranchwiseExpenseResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBranchwiseExpenseStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchwiseExpense(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string tcoptnname, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getExpenDetails", ReplyAction="urn:QuanevoDataService/getExpenDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getExpenDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExpenDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDosBranchExpen", ReplyAction="urn:QuanevoDataService/getDosBranchExpenResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDosBranchExpenStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosBranchExpen(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string ctxtFileName, int tnCopies, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcReportType, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCashSegmentCumul", ReplyAction="urn:QuanevoDataService/getCashSegmentCumulResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCashSegmentCumulStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashSegmentCumul(string _OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCashSegmentDetails", ReplyAction="urn:QuanevoDataService/getCashSegmentDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCashSegmentDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashSegmentDetails(out string tcOutputfile, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireAccounts, string tnReportOutType, bool IncludeCharges, int tnExcludeOptionsbf);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCashPlustTransaction", ReplyAction="urn:QuanevoDataService/getCashPlustTransactionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCashPlustTransactionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashPlustTransaction(out string tcFullFilePath, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCashSegClientList", ReplyAction="urn:QuanevoDataService/getCashSegClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCashSegClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashSegClientList(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCashSegmentClientPDFList", ReplyAction="urn:QuanevoDataService/getCashSegmentClientPDFListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCashSegmentClientPDFListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashSegmentClientPDFList(out Model.clsZipFile _ClientDet, out string p_OutFile, int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCompanylisttable", ReplyAction="urn:QuanevoDataService/getCompanylisttableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCompanylisttableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCompanylisttable(int tnAngleselection, string lcFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getGlobalNetPostionDosReport", ReplyAction="urn:QuanevoDataService/getGlobalNetPostionDosReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getGlobalNetPostionDosReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGlobalNetPostionDosReport(string ClientCode, Model.CashSegmentClientEntitySC objCashPlusFilterCriteria, Model.CashSegListParam _listParam, string tnReportOutType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCashSegmentDosReport", ReplyAction="urn:QuanevoDataService/getCashSegmentDosReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCashSegmentDosReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashSegmentDosReport(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList, string vClientListFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCashSegCostBasisDosReport", ReplyAction="urn:QuanevoDataService/getCashSegCostBasisDosReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCashSegCostBasisDosReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashSegCostBasisDosReport(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCashSegmentCostBasisDetails", ReplyAction="urn:QuanevoDataService/getCashSegmentCostBasisDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCashSegmentCostBasisDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashSegmentCostBasisDetails(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcSubstring, string tchavingfilter, string tcFirmFilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcProductfilter, int tnShowpendingtrades);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getJobbingDelivery", ReplyAction="urn:QuanevoDataService/getJobbingDeliveryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getJobbingDeliveryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getJobbingDelivery(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmFilter, string OptType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/derpossummary", ReplyAction="urn:QuanevoDataService/derpossummaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/derpossummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile derpossummary(out string vXmlFileName, int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnVallan, System.DateTime tdTransactiondate, string tcDbfalias, int tnAngleselection, string tcBackend, int tnOnlyfofa, System.DateTime tdFinancedate, int tnExcludebillspan, bool tlFamily, int tnOnlyviolation, double tnViolationamount, string tcOrderdataby, int tnIgnoresubbroker, int tnClienttrades, int tnFoStocks, int tnMarginstock, string tcSettlementfilter, int tnIlliquidpickup, System.DateTime tdIlliquiddate, int tnAllSms, int tnCorporateCollateralfactor, int tnPickupltp, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/OmnenowRisklimitfile", ReplyAction="urn:QuanevoDataService/OmnenowRisklimitfileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/OmnenowRisklimitfileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile OmnenowRisklimitfile(out string tcRiskfile, string tcFilepath, string tcDeposxmlfile, string tcVersionnumber, bool tlOmnesysfile, string tcExchangeoperation, int tnIgnoreProvider);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/DosFONOPLFileCreation", ReplyAction="urn:QuanevoDataService/DosFONOPLFileCreationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/DosFONOPLFileCreationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DosFONOPLFileCreation(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate, string Exchange, string OutputFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/BillSummary", ReplyAction="urn:QuanevoDataService/BillSummaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/BillSummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile BillSummary(string tcBackend, int tnDatasessionid, string tcDbfalias, int tnIncludejv, int tnAngleselection, string tcBillsumfilter, string tcLedgersumfilter, System.DateTime tdLedgerdate, int tnClearbalance, System.DateTime tdTransactiondate, out int nCclposting);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/DosBillSumFileCreation", ReplyAction="urn:QuanevoDataService/DosBillSumFileCreationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/DosBillSumFileCreationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DosBillSumFileCreation(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getPortfolioposition", ReplyAction="urn:QuanevoDataService/getPortfoliopositionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getPortfoliopositionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPortfolioposition(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, string OptType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getPortfolioDosFile", ReplyAction="urn:QuanevoDataService/getPortfolioDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getPortfolioDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPortfolioDosFile(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getExchProductDetails", ReplyAction="urn:QuanevoDataService/getExchProductDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getExchProductDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchProductDetails(System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getIntialMarginGrid", ReplyAction="urn:QuanevoDataService/getIntialMarginGridResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getIntialMarginGridStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getIntialMarginGrid(Model.InitialMarginParam tcInitialMarginParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getIntialMarginClientlist", ReplyAction="urn:QuanevoDataService/getIntialMarginClientlistResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getIntialMarginClientlistStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getIntialMarginClientlist(int _Angleselection, string _Ordercriteria, string _Fostring, string _StartClientCode, string _EndClientCode, string _StartClientName, string _EndClientName, string _ClientFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDosInitialmargin", ReplyAction="urn:QuanevoDataService/getDosInitialmarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDosInitialmarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosInitialmargin(out string p_OutputType, Model.InitialMarginParam tcInitialMarginParam, string tcfilename, int tncopies, int tnFileType, string OptionTyp);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getStockLimitVioDosFile", ReplyAction="urn:QuanevoDataService/getStockLimitVioDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getStockLimitVioDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStockLimitVioDosFile(string tcfirmnumber, System.DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, string txtfilename, int tnCopies, string tcTelnofen, int tnAscenorder, string tcOrderwise, double tnTurnover, string tcOutputType, string tcPoadate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getStockLimitViolation", ReplyAction="urn:QuanevoDataService/getStockLimitViolationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getStockLimitViolationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStockLimitViolation(string tcfirmnumber, System.DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, int tnAscendingorder, string tcOrderwise);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getStocklimitMaster", ReplyAction="urn:QuanevoDataService/getStocklimitMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getStocklimitMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStocklimitMaster(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetExchanges", ReplyAction="urn:QuanevoDataService/GetExchangesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetExchangesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetExchanges();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetLastSlipNumber", ReplyAction="urn:QuanevoDataService/GetLastSlipNumberResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetLastSlipNumberStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetLastSlipNumber(string Depository, string SlipBookNumber, string Exchange);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getSavedSettlements", ReplyAction="urn:QuanevoDataService/getSavedSettlementsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getSavedSettlementsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSavedSettlements();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getSelectionDetails", ReplyAction="urn:QuanevoDataService/getSelectionDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getSelectionDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSelectionDetails(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getSettlementmaster", ReplyAction="urn:QuanevoDataService/getSettlementmasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getSettlementmasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettlementmaster(out int nCommodity, int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getJVDetails", ReplyAction="urn:QuanevoDataService/getJVDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getJVDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getJVDetails(string _FilterCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getClientInfo", ReplyAction="urn:QuanevoDataService/getClientInfoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getClientInfoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientInfo(string _Filter, int _AngleSelection);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBillPrefix", ReplyAction="urn:QuanevoDataService/getBillPrefixResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBillPrefixStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBillPrefix(string _MainFilter, string _SubFilter, int _AngleSelection);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/ExecuteProcedures", ReplyAction="urn:QuanevoDataService/ExecuteProceduresResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/ExecuteProceduresStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExecuteProcedures(Model.BillDataGenerationEntity objBillDataGenerationEntity);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/Execute_ContractNumber", ReplyAction="urn:QuanevoDataService/Execute_ContractNumberResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/Execute_ContractNumberStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        void Execute_ContractNumber(System.Collections.Generic.List<Model.BillDataGenerationEntity> objBillDataGenerationEntity);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/ValidateBillDataGeneration", ReplyAction="urn:QuanevoDataService/ValidateBillDataGenerationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/ValidateBillDataGenerationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ValidateBillDataGeneration(Model.BillDataGenerationEntity _objBillDataGenerationEntity);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GlobalBillDataGeneration", ReplyAction="urn:QuanevoDataService/GlobalBillDataGenerationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GlobalBillDataGenerationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GlobalBillDataGeneration(System.Collections.Generic.List<Model.BillDataGenerationEntity> _objBillDataGenerationEntity);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/CreateXMLfile", ReplyAction="urn:QuanevoDataService/CreateXMLfileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/CreateXMLfileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CreateXMLfile(byte[] objByte);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getSettlementDetails", ReplyAction="urn:QuanevoDataService/getSettlementDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getSettlementDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettlementDetails(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getProbableShortage", ReplyAction="urn:QuanevoDataService/getProbableShortageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getProbableShortageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getProbableShortage(Model.ShortageDeliveryEntity param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getShortageDelivery", ReplyAction="urn:QuanevoDataService/getShortageDeliveryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getShortageDeliveryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getShortageDelivery(int tnAngleselection, int tnDatasessionid, string tcBackEnd, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcExcelFileName, string tcFirmFilter, string tcProductfilter, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getShortDeliveryDosFile", ReplyAction="urn:QuanevoDataService/getShortDeliveryDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getShortDeliveryDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getShortDeliveryDosFile(Model.ShortageDeliveryEntity objShortageDeliveryEntity);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getProbableShortDosFile", ReplyAction="urn:QuanevoDataService/getProbableShortDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getProbableShortDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getProbableShortDosFile(Model.ShortageDeliveryEntity objShortageDeliveryEntity);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetShortageReportName", ReplyAction="urn:QuanevoDataService/GetShortageReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetShortageReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetShortageReportName(Model.ShortageDeliveryEntity objShortageDeliveryEntity);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getAllCompanies", ReplyAction="urn:QuanevoDataService/getAllCompaniesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getAllCompaniesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAllCompanies();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBenMaster", ReplyAction="urn:QuanevoDataService/getBenMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBenMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBenMaster();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getStockAcrossBeneficiary", ReplyAction="urn:QuanevoDataService/getStockAcrossBeneficiaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getStockAcrossBeneficiaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStockAcrossBeneficiary(string tcExchangecode, string tcBendpcode, string tcBendpid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcStartcode, string tcEndcode, string tcBackend, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, int tnEntiredp, int tnEntiredate, int tnEntireclients, int tnLasclients, int tnLastvaluation, int tnIlliquidpickup, System.DateTime tdIlliquiddate, string tcPerPoastring, string ExcelFileName, int tnEntirescrips, string tcStartscripcode, string tcEndscripcode, int tnEntireproduct, string tcProductcode, int tnSebimtfclients);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBeneficiaryPOADosFile", ReplyAction="urn:QuanevoDataService/getBeneficiaryPOADosFileResponse")]
        Model.clsZipFile getBeneficiaryPOADosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string tcExchangecode, string tcBendpcode, string tcBendpid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcStartcode, string tcEndcode, string tcBackend, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, int tnEntiredp, int tnEntiredate, int tnEntireclients, int tnLasclients, int tnLastvaluation, int tnIlliquidpickup, System.DateTime tdIlliquiddate, string tcPerPoastring, Model.BeneficiaryPOAStockEntity o, int tnEntirescrips, string tcStartscripcode, string tcEndscripcode, int tnEntireproduct, string tcProductcode, int tnSebimtfclients);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getClientAccFilter", ReplyAction="urn:QuanevoDataService/getClientAccFilterResponse")]
        Model.clsZipFile getClientAccFilter(int tnAngleselection, string lcFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/ClientControlDetails", ReplyAction="urn:QuanevoDataService/ClientControlDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/ClientControlDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ClientControlDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/ClientControlExchPref", ReplyAction="urn:QuanevoDataService/ClientControlExchPrefResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/ClientControlExchPrefStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ClientControlExchPref();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/Clientcontrolbreakup", ReplyAction="urn:QuanevoDataService/ClientcontrolbreakupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/ClientcontrolbreakupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Clientcontrolbreakup(int tnAngleselection, string tcMainstring, string tcSubstring, string tcFirmFilter, System.DateTime tdPoadate, int tnProductgroup, string tcClientcode, string tcBranchcode, int tnIgnorecusaaccount, double tnAboveage, System.DateTime tdMarketdate, System.DateTime tdSpandate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/ClientControl", ReplyAction="urn:QuanevoDataService/ClientControlResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/ClientControlStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ClientControl(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, System.DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, System.DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, System.DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, int tnApprovedscrips);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetDosClientControl", ReplyAction="urn:QuanevoDataService/GetDosClientControlResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetDosClientControlStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosClientControl(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, System.DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, System.DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirstExch, string tcSecondExch, string tcThirdExch, string tcFourthExch, string tnOrderBy, int tnAscending, string tcFilterBy, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, System.DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, int tnApprovedscrips);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getClientList", ReplyAction="urn:QuanevoDataService/getClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientList(out string tcFileName, int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnPrintbouncedContract, int tnOnlyFailure, int tnMergedContract, System.DateTime tdTransDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getContConfPDFClientList", ReplyAction="urn:QuanevoDataService/getContConfPDFClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getContConfPDFClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getContConfPDFClientList(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnPrintbouncedContract, int tnOnlyFailure, int tnMergedContract, System.DateTime tdTransDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getNotionalProfitLoss", ReplyAction="urn:QuanevoDataService/getNotionalProfitLossResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getNotionalProfitLossStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNotionalProfitLoss(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, bool tlIncludebf, bool tlOptionsatprevclose, bool IsSMS);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getNotionalProfitLossDosFile", ReplyAction="urn:QuanevoDataService/getNotionalProfitLossDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getNotionalProfitLossDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNotionalProfitLossDosFile(string Clientcodes, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/SendEmail", ReplyAction="urn:QuanevoDataService/SendEmailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/SendEmailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        void SendEmail(Model.EmailParameter _EmailParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetNotionalReportName", ReplyAction="urn:QuanevoDataService/GetNotionalReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetNotionalReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetNotionalReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getStockLimitDetails", ReplyAction="urn:QuanevoDataService/getStockLimitDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getStockLimitDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStockLimitDetails(out string tcXmlFileName, System.DateTime tdTransactionDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDepositoryList", ReplyAction="urn:QuanevoDataService/getDepositoryListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDepositoryListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDepositoryList();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetNormalClients", ReplyAction="urn:QuanevoDataService/GetNormalClientsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetNormalClientsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetNormalClients(string ClientCategory);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetBeneficiaryToClient", ReplyAction="urn:QuanevoDataService/GetBeneficiaryToClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetBeneficiaryToClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBeneficiaryToClient(out string tblInstruction, int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory, int tnIgnoreSpanclient, int tnOfferforbuy, string tcScripcode, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnIgnorePledgeqty, System.DateTime tdPledgedate, int tnCusaaccount, out string tcNseXmlfile, int tnUccInstruction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetBenToPoolExport", ReplyAction="urn:QuanevoDataService/GetBenToPoolExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetBenToPoolExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBenToPoolExport(out string WarningMsg, string ListFileName, string BentopoolFile, string serial, string tcCertificatesubject, string tcDpcode, int tnDirectexport, int tndatasessionid, System.DateTime tdExecutiondate, string tcOperation, string tcTransfercriteria, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tctransfer, int tnPhysicaltransfer, int tnOfferforbuy, int tnCusaaccount, string tcNseXmlfile, int tnEasiformat, int tnUccFormat, int tnBlockwithearlypayin);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/UpdateSlipBookNumberUsed", ReplyAction="urn:QuanevoDataService/UpdateSlipBookNumberUsedResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/UpdateSlipBookNumberUsedStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateSlipBookNumberUsed(int Used, string CBooktypeCode, int BookNumber, string slipBook, string ExchCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getTransactions", ReplyAction="urn:QuanevoDataService/getTransactionsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getTransactionsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getTransactions(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, int tnStockExchangeCode, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getTransactionDosFile", ReplyAction="urn:QuanevoDataService/getTransactionDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getTransactionDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getTransactionDosFile(string ClientCode, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetTxnReportName", ReplyAction="urn:QuanevoDataService/GetTxnReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetTxnReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetTxnReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getAutobooktypetransfer", ReplyAction="urn:QuanevoDataService/getAutobooktypetransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getAutobooktypetransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAutobooktypetransfer(out string tcFileName1, out string tcFileName2, int tnAngleSelection, string tcMainDematsettlementfilter, string tcCashsettlementfilter, string tcNodelsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcExCashSettlementfilter, System.DateTime tdTransactionDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/SaveAutobooktypetransfer", ReplyAction="urn:QuanevoDataService/SaveAutobooktypetransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/SaveAutobooktypetransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveAutobooktypetransfer(string tcDelFilename, string tcToBeDelFilename, System.DateTime tdExecutionDate, System.DateTime tdDoExecutionDate, System.DateTime tdTransactionDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getExchObligationData", ReplyAction="urn:QuanevoDataService/getExchObligationDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getExchObligationDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchObligationData(System.Collections.Generic.List<string> loExchange, System.Collections.Generic.List<string> loSegmentPermitted, System.Collections.Generic.List<string> loExchangeOperation, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIncludeCustodian, System.Collections.Generic.List<string> WapOperation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getExchObligationDetails", ReplyAction="urn:QuanevoDataService/getExchObligationDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getExchObligationDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchObligationDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBranchDetails", ReplyAction="urn:QuanevoDataService/getBranchDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBranchDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchDetails(int tnOptionType, out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBrokTally", ReplyAction="urn:QuanevoDataService/getBrokTallyResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBrokTallyStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBrokTally(System.DateTime tdTransactiondate, string tcBillfilter, string tcLedgerfilter, string tcBranchfilter, int tnAngleselection, string tcCashfilter, string tcFofilter, int tnIncludecustodian);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBrokTallyDosFile", ReplyAction="urn:QuanevoDataService/getBrokTallyDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBrokTallyDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBrokTallyDosFile(Model.BrokTallyCriteria objBrokTallyCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetBrokTallyReportName", ReplyAction="urn:QuanevoDataService/GetBrokTallyReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetBrokTallyReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetBrokTallyReportName(Model.BrokTallyCriteria objBrokTallyCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getGeneralUltimateStatusDetails", ReplyAction="urn:QuanevoDataService/getGeneralUltimateStatusDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getGeneralUltimateStatusDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGeneralUltimateStatusDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getNetFinalDelivery", ReplyAction="urn:QuanevoDataService/getNetFinalDeliveryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getNetFinalDeliveryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNetFinalDelivery(int tnAngleselection, string tcFirmFilter, System.DateTime tdStartdate, int tnProductgroup, string tcClientfilter, string tcScripfilter, int tnLoginfirm, string _ProductFilter, int tnOnlymismatch, bool IsDashBoad);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getNetFinalClientList", ReplyAction="urn:QuanevoDataService/getNetFinalClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getNetFinalClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNetFinalClientList(int _Angleselection, string _Ordercriteria, string _MainString, System.DateTime tdPoadate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getUltimateDosFile", ReplyAction="urn:QuanevoDataService/getUltimateDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getUltimateDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getUltimateDosFile(string ClientCode, Model.UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getClientSpanMargin", ReplyAction="urn:QuanevoDataService/getClientSpanMarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getClientSpanMarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientSpanMargin(System.DateTime Transactiondate, int Angleselection, string Clientfilter, string Scripfilter, string Mainstring, System.DateTime Previousdate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, bool tlBrowseData);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getClientSpanClientList", ReplyAction="urn:QuanevoDataService/getClientSpanClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getClientSpanClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientSpanClientList(int _Angleselection, string _MainString, string _ClientCode, string _ScripCode, string tcExchange, bool _CheckLedgerBalance);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getSpanMarginDosFile", ReplyAction="urn:QuanevoDataService/getSpanMarginDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getSpanMarginDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSpanMarginDosFile(string ClientCode, Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getSettleDtls", ReplyAction="urn:QuanevoDataService/getSettleDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getSettleDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettleDtls(string tcExchange, System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDateCriteria", ReplyAction="urn:QuanevoDataService/getDateCriteriaResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDateCriteriaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDateCriteria(System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getExchBookDetails", ReplyAction="urn:QuanevoDataService/getExchBookDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getExchBookDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchBookDetails(out System.Collections.Generic.List<string> RoleButton, System.DateTime tdStartDate, System.DateTime tdEndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getSubBrokerage", ReplyAction="urn:QuanevoDataService/getSubBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getSubBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSubBrokerage(string FileName, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker, int Position, ref string mResult);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/UpdateSubBrokPosting", ReplyAction="urn:QuanevoDataService/UpdateSubBrokPostingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/UpdateSubBrokPostingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile UpdateSubBrokPosting(string tcSubBrokFile, string tcBrokPostingFile, int tnEntirebranch, string tcBranchcode, int tnRegisteredsubroker, int Position, int tnUseselectedSeries, double tnTdspercentage, string tcTdsperaccount, System.DateTime tdStartdate, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getClientValidate", ReplyAction="urn:QuanevoDataService/getClientValidateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getClientValidateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientValidate(string tcSubstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getClientListDetails", ReplyAction="urn:QuanevoDataService/getClientListDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getClientListDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientListDetails(string tcMainString, string tcOrderCriteria, int tnAngleselection, int tnMarkettype);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getInterestCalculation", ReplyAction="urn:QuanevoDataService/getInterestCalculationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getInterestCalculationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInterestCalculation(Model.RunningBalanceCriteria objRunningBalanceCriteria, string tcClientFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getRunningBalanceDosFile", ReplyAction="urn:QuanevoDataService/getRunningBalanceDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getRunningBalanceDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getRunningBalanceDosFile(Model.RunningBalanceCriteria objRunningBalanceCriteria, string tcClientFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBenholdingsum", ReplyAction="urn:QuanevoDataService/getBenholdingsumResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBenholdingsumStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBenholdingsum(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, string tcopt);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBenholdingdosfile", ReplyAction="urn:QuanevoDataService/getBenholdingdosfileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBenholdingdosfileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBenholdingdosfile(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcode, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getMasterDet", ReplyAction="urn:QuanevoDataService/getMasterDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getMasterDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMasterDet(string tcSelection);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getCommonMasterDetails", ReplyAction="urn:QuanevoDataService/getCommonMasterDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getCommonMasterDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCommonMasterDetails(string tcSelection, string vOptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetStockAgeingRangeUDS", ReplyAction="urn:QuanevoDataService/GetStockAgeingRangeUDSResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetStockAgeingRangeUDSStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetStockAgeingRangeUDS(int tnAngleselection, string tcMainstring, string tcSubstring, string tcOrdercriteria, bool IsClientOrCompany, string tcOptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getExch", ReplyAction="urn:QuanevoDataService/getExchResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getExchStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExch();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/GetBenid", ReplyAction="urn:QuanevoDataService/GetBenidResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/GetBenidStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBenid(string tcOption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getScrip", ReplyAction="urn:QuanevoDataService/getScripResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getScripStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getScrip(string tcoption, string tcBranchfilter, System.DateTime tdPoadate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBeneficiarydetails", ReplyAction="urn:QuanevoDataService/getBeneficiarydetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBeneficiarydetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBeneficiarydetails(int tnEntireexchange, string tcExchange, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, System.DateTime tdMarketdate, int tnIncludenotionalentries);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getBeneficiaryDetDosprint", ReplyAction="urn:QuanevoDataService/getBeneficiaryDetDosprintResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getBeneficiaryDetDosprintStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBeneficiaryDetDosprint(int tnEntireexchange, string tcExchange, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcode, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, System.DateTime tdMarketdate, int tnIncludenotionalentries);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:QuanevoDataService/getDelSharesDemat", ReplyAction="urn:QuanevoDataService/getDelSharesDematResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:QuanevoDataService/getDelSharesDematStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDelSharesDemat(Model.DelSharesDematCriteria objDelSharesDematCriteria);
    }
}
