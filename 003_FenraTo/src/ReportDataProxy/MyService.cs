namespace FenraTo.ReportDataProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="ReportDataProxy.MyService")]
    public interface MyService {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBillsummaryInformationMail", ReplyAction="urn:MyService/getBillsummaryInformationMailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBillsummaryInformationMailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getBillsummaryInformationMail(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetShareIOReportName", ReplyAction="urn:MyService/GetShareIOReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetShareIOReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetShareIOReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExportShareIOReportName", ReplyAction="urn:MyService/ExportShareIOReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExportShareIOReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportShareIOReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getRptStockValuation", ReplyAction="urn:MyService/getRptStockValuationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getRptStockValuationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getRptStockValuation(out string p_OutputType, int tnAngleselection, System.DateTime tdHoldingupto, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/DosBusinessVolume", ReplyAction="urn:MyService/DosBusinessVolumeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/DosBusinessVolumeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DosBusinessVolume(out string p_OutputType, int tnEntireexchange, int tnEntireProduct, string tcProductCode, string tcProdDesc, string tcExchangecode, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosInitialmargin", ReplyAction="urn:MyService/getDosInitialmarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosInitialmarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosInitialmargin(out string p_OutputType, Model.InitialMarginParam tcInitialMarginParam, string tcfilename, int tncopies, int tnFileType, string OptionTyp);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetMarginStatDatFiles", ReplyAction="urn:MyService/GetMarginStatDatFilesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetMarginStatDatFilesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMarginStatDatFiles(Model.InitialMarginParam tcInitialMarginParam, string tcFileLocation, System.DateTime trasdt);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosInternetTradingvolume", ReplyAction="urn:MyService/getDosInternetTradingvolumeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosInternetTradingvolumeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosInternetTradingvolume(out string p_OutputType, int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnFileType, int tncopies, string tcfilename, int tnStrikepriceplusprem);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getCashBankSummarySC", ReplyAction="urn:MyService/getCashBankSummarySCResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getCashBankSummarySCStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankSummarySC(out string p_OutputType, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcOption, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntireexchange, string TelnoFen, string tcCashbankName, int tnEntFirm, string Firmname, string p_XmlFileName, int tnCopies, string tcproductDisp, int tncopgReportoutpu, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetMonthlyTradingVolume", ReplyAction="urn:MyService/GetMonthlyTradingVolumeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetMonthlyTradingVolumeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMonthlyTradingVolume(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string tcExchangefilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetMonthVolDosFile", ReplyAction="urn:MyService/GetMonthVolDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetMonthVolDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMonthVolDosFile(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string tcExchangeFilter, string RunDateTime, int tnNoofCopies, string Telnofen, string FileName, string UserState);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPortfolioDosFile", ReplyAction="urn:MyService/getPortfolioDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPortfolioDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPortfolioDosFile(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcCriteria, bool Pdf);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getExportdemat", ReplyAction="urn:MyService/getExportdematResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getExportdematStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExportdemat(out System.Collections.Generic.List<string> p_OutputType, string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, int tnEconfirmFlag);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetEarlyDpDetails", ReplyAction="urn:MyService/GetEarlyDpDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetEarlyDpDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetEarlyDpDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetEarlypayIn", ReplyAction="urn:MyService/GetEarlypayInResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetEarlypayInStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetEarlypayIn(int tnLastserialno, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, int tnStartserial, int tnEndserial, string tcCashsettlementfilter, string tcExcashsettlementfilter, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, string tcDematsettlementfilter, bool tlPrincipaltoearlypayin, System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getEarlypayinDosFile", ReplyAction="urn:MyService/getEarlypayinDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getEarlypayinDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getEarlypayinDosFile(out System.Collections.Generic.List<Model.EarlyPayinSC> lstNotional, string DpName, string tcAction, string Address, string DpId, string MarketType, string Vallan, System.DateTime Executiondate, string SerialNo, int tnNoOfCopies, int lnExtraBlankLine, string tcFilenName, System.Collections.Generic.List<Model.EarlyPayinSC> lstEarlypayin, int tnActualDeliveries);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GenerateCliPwd", ReplyAction="urn:MyService/GenerateCliPwdResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GenerateCliPwdStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GenerateCliPwd(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetgeneratePwdDosFile", ReplyAction="urn:MyService/GetgeneratePwdDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetgeneratePwdDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetgeneratePwdDosFile(string FileName, string tcOutputFileName, int tnNoOfCopies, string tcOutput, string tcCompnayName, string RunDate, string RunTime, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/SendPDFforPWD", ReplyAction="urn:MyService/SendPDFforPWDResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/SendPDFforPWDStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SendPDFforPWD(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string txtmsg, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPasswordDetails", ReplyAction="urn:MyService/getPasswordDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPasswordDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getPasswordDetails(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetCollStatmentRpt", ReplyAction="urn:MyService/GetCollStatmentRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetCollStatmentRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetCollStatmentRpt(int tnAngleselection, string tcClientfilter, string tcStartclientname, string tcEndclientname, System.DateTime tdStartTransactiondate, System.DateTime tdEndTransactiondate, string tcStatus, string tcExchangecode, string tcStartclientcode, string tcEndclientcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getITTurnoverSumm", ReplyAction="urn:MyService/getITTurnoverSummResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getITTurnoverSummStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getITTurnoverSumm(out string tcOutput, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcReportOutput);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getInvoicenumber", ReplyAction="urn:MyService/getInvoicenumberResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getInvoicenumberStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInvoicenumber(out string tcXMLFileName, out string tcXMLClientFileName, out Model.clsZipFile tcDigFileName, int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, long tnStartinvoicenumber, long tnEndinvoicenumber, int tnParticularbranch, string tcBranchfilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcServicestate, string tcDigProvider, string tcFilePath, bool lDebitNote);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetExContractprint", ReplyAction="urn:MyService/GetExContractprintResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetExContractprintStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetExContractprint(out string lcXmlFile, System.Collections.Generic.List<Model.Institutionalsumm> _ListContract, System.DateTime tdTrandate, int tnInstrateupdate, string tcOutput, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcScripfilter, int tnPrintbouncedcontract, string tcClientfilter, int tnOnlyfailures, int tnSortorder, int tnNewFormat, int tnUseStrikeprice, string tcOptionname, bool tblasttradedt, string GetExContract, int tnNoofCopies, int tnGSTContract, string tcBuysellindicator, int tnEnableclearcorp, int tnentireproduct, int tnproductcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetCashEquivalents", ReplyAction="urn:MyService/GetCashEquivalentsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetCashEquivalentsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetCashEquivalents(int tdAngleSelection, string tcCollateralstatus, int EntireDates, System.DateTime StartDate, System.DateTime EndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getCollateralRegisterPrint", ReplyAction="urn:MyService/getCollateralRegisterPrintResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getCollateralRegisterPrintStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCollateralRegisterPrint(Model.ModBreakupParamSC _Param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosOpbalMaster", ReplyAction="urn:MyService/GetDosOpbalMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosOpbalMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosOpbalMaster(out string p_OutputType, string ccboExch, string ccboBranch, string tcfilename, int tncopies, int tnFileType, int nchkentExch, int nchkentBranch, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getcashbankdetails", ReplyAction="urn:MyService/getcashbankdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getcashbankdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getcashbankdetails(out string p_OutputType, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string p_XmlFileName, string lcDosFileName, int tnCopies, string ctxtFileName, int tncopgReportoutput, string tcPreFinYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosNarrMast", ReplyAction="urn:MyService/getDosNarrMastResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosNarrMastStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosNarrMast(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBrokerage", ReplyAction="urn:MyService/getBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBrokerage(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, int tnEntireproduct, string tcProductfilter, string lcReportOutput, string OptionType, string tcStartclientname, string tcEndclientname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getNbfcExpo", ReplyAction="urn:MyService/getNbfcExpoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getNbfcExpoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNbfcExpo(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetCashSegmentReport", ReplyAction="urn:MyService/GetCashSegmentReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetCashSegmentReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetCashSegmentReport(Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, string tnReportOutput);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getCashSegmentDetails", ReplyAction="urn:MyService/getCashSegmentDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getCashSegmentDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getCashSegmentDetails(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExportNetPositionRpt", ReplyAction="urn:MyService/ExportNetPositionRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExportNetPositionRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportNetPositionRpt(Model.CashSegmentClientEntitySC objGlobalReport, Model.CashSegListParam _listParam, string tnReportOutput, bool IncludeCharges, int tnExcludeOptionsbf);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/CostBaseEtrPdf", ReplyAction="urn:MyService/CostBaseEtrPdfResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/CostBaseEtrPdfStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CostBaseEtrPdf(string pcTelnoFen, string lcFinancialYear, string CompanyAdd1, string CompanyAdd2, byte[] CustomeParameter, string tcFileName, string tcReportType, string tcExchange, string tcBookType, string tdFromdate, string tdTodate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getCashSegmentCostBasisRpt", ReplyAction="urn:MyService/getCashSegmentCostBasisRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getCashSegmentCostBasisRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getCashSegmentCostBasisRpt(out string FileExt, int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireClients, int tnShowPendingTrades);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getClientBillRpt", ReplyAction="urn:MyService/getClientBillRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getClientBillRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getClientBillRpt(out System.Collections.Generic.List<Model.GetSebiRegJurisdiction> lstSebiRegNo, out System.Collections.Generic.List<Model.CashTransactionSegSC> listSummaryInfo, out bool CashBill, out bool DerivateBill, out Model.clsZipFile loXMLFile, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, string OptionType, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, int tnClearbalance, int tnProductcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExportClientBillRpt", ReplyAction="urn:MyService/ExportClientBillRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExportClientBillRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportClientBillRpt(out System.Collections.Generic.List<Model.GetSebiRegJurisdiction> lstSebiRegNo, out System.Collections.Generic.List<Model.CashTransactionSegSC> listSummaryInfo, out bool CashBill, out bool DerivateBill, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string BillFilterString, string SortingBy, int EntireClients, Model.NotionalPrfLossFilterCriteria objBillFilterCriteria, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, string OptionType, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, int tnProductcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetClientBillDatFiles", ReplyAction="urn:MyService/GetClientBillDatFilesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetClientBillDatFilesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientBillDatFiles(int tnAngleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string tcFileLocation, System.DateTime transdt);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetClientBillDatDownload", ReplyAction="urn:MyService/GetClientBillDatDownloadResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetClientBillDatDownloadStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientBillDatDownload(int tnAngleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string tcFileLocation, System.DateTime transdt);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getClientBillExportList", ReplyAction="urn:MyService/getClientBillExportListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getClientBillExportListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientBillExportList(out string tcXMLFileName, out string DownloadLoc, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnDatasessionid, string tcClientcode, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, string OptionType, int tnProductcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetClientBillEntireBillRpt", ReplyAction="urn:MyService/GetClientBillEntireBillRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetClientBillEntireBillRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetClientBillEntireBillRpt(out System.Collections.Generic.List<Model.GetSebiRegJurisdiction> listSebiRegno, out System.Collections.Generic.List<Model.CashTransactionSegSC> listSummaryInfo, out string XmlFilename, out bool CashBill, out bool DerivateBill, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIgnoreConfirm, string OptionType, int tnProductcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetClientBillDosReport", ReplyAction="urn:MyService/GetClientBillDosReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetClientBillDosReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientBillDosReport(out System.Collections.Generic.List<Model.GetSebiRegJurisdiction> lstSebiRegino, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, bool gcSetupDate, bool gcSetupTime, int tnProductcode, int tnPageSkipPerClient);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosCTCLTerminal", ReplyAction="urn:MyService/GetDosCTCLTerminalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosCTCLTerminalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosCTCLTerminal(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosInstMast", ReplyAction="urn:MyService/getDosInstMastResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosInstMastStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosInstMast(out string p_OutputType, string tcfilename, int tncopies, int tnFileType, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBranchwiseExpense", ReplyAction="urn:MyService/getBranchwiseExpenseResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBranchwiseExpenseStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchwiseExpense(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string tcoptnname, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosSlipMaster", ReplyAction="urn:MyService/GetDosSlipMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosSlipMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosSlipMaster(out string p_OutputType, string ccboDepository, string ccboDepositoryBooktype, string tcfilename, int tncopies, int tnFileType, int nchkentDepo, int nchkentSliptype, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getEmailFaxAutomateGrid", ReplyAction="urn:MyService/getEmailFaxAutomateGridResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getEmailFaxAutomateGridStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getEmailFaxAutomateGrid(out string p_OutputType, string tcMainstring, bool DosReport, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosBankreco", ReplyAction="urn:MyService/getDosBankrecoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosBankrecoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosBankreco(out string p_OutputType, string tcBankcode, string tcBankName, System.DateTime tdOpendate, int tnRecomade, string tcfilename, int tncopies, int tnFileType, string tcFirmname, bool gcSetupDate, bool gcSetupTime, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosBankrecoSummary", ReplyAction="urn:MyService/getDosBankrecoSummaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosBankrecoSummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosBankrecoSummary(out string p_OutputType, System.DateTime tdRecouptodate, int tnRecomade, int tnFileType, int tncopies, string tcFirmname, string tcfilename, int tnDaytodaypledge, string tcCommodityfirmnumber, string PreFinancialYear, int tnMg13varfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosCashbankcheckermaker", ReplyAction="urn:MyService/getDosCashbankcheckermakerResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosCashbankcheckermakerStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosCashbankcheckermaker(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnFileType, int tncopies, string tcfilename, string tcVoucherTyp, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getCashBankLOGReport", ReplyAction="urn:MyService/getCashBankLOGReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getCashBankLOGReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankLOGReport(out string p_OutputType, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosCBankStatement", ReplyAction="urn:MyService/getDosCBankStatementResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosCBankStatementStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosCBankStatement(out string p_OutputType, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOpeningbalance, string tcBankName, string OptionTyp, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosReportJournalvoucher", ReplyAction="urn:MyService/getDosReportJournalvoucherResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosReportJournalvoucherStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosReportJournalvoucher(out string p_OutputType, string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosISINMaster", ReplyAction="urn:MyService/GetDosISINMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosISINMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosISINMaster(out string p_OutputType, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDerivativeDosFile", ReplyAction="urn:MyService/getDerivativeDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDerivativeDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDerivativeDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string lcMainString, int tnFileType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDerivativeMarketLoad", ReplyAction="urn:MyService/GetDerivativeMarketLoadResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDerivativeMarketLoadStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDerivativeMarketLoad(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcBrowExcel);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetSpanMarginReportName", ReplyAction="urn:MyService/GetSpanMarginReportNameResponse")]
        string GetSpanMarginReportName(string ClientCode, Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExportSpanMarginRpt", ReplyAction="urn:MyService/ExportSpanMarginRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExportSpanMarginRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportSpanMarginRpt(Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosSaudaregister", ReplyAction="urn:MyService/getDosSaudaregisterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosSaudaregisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosSaudaregister(out string p_OutputType, int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnZeroBrokerage, int tnOnlyError);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosReportSettelmentMaster", ReplyAction="urn:MyService/getDosReportSettelmentMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosReportSettelmentMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosReportSettelmentMaster(out string p_OutputType, string tcExchange, string tcBooktype, int tnFileType, int tncopies, string tcfilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDuplicateID", ReplyAction="urn:MyService/getDuplicateIDResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDuplicateIDStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDuplicateID(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, string p_OutputType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getStockLimitViolation", ReplyAction="urn:MyService/getStockLimitViolationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getStockLimitViolationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStockLimitViolation(string tcfirmnumber, System.DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, int tnAscendingorder, string tcOrderwise);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/DownloadPDF", ReplyAction="urn:MyService/DownloadPDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/DownloadPDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        byte[] DownloadPDF(string DocUrl, long Offset, int BufferSize);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBulkdealdetails", ReplyAction="urn:MyService/getBulkdealdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBulkdealdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBulkdealdetails(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBulkdealdetailsDosFile", ReplyAction="urn:MyService/getBulkdealdetailsDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBulkdealdetailsDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBulkdealdetailsDosFile(string FileName, System.DateTime TransactionDate, string cOutputFileName, int tnNoOfCopies, string Settlement, string tcAction, string BulkTrades, bool RunDate, bool RunTime);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/MergedContract", ReplyAction="urn:MyService/MergedContractResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/MergedContractStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile MergedContract(out string vXmlFileName, out System.Collections.Generic.List<string> lstFilePaths, out string VOpenPosFile, out string VFinanceBalFile, string tcCashsettlementfilter, string tcFosettlementfilter, string tcSettlementfilter, string tcLedgerfilter, string tcDigitalfilter, string tcContractFilter, string tcBillChargesFilter, string tcClientfilter, string tcExchangefilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, int tnIgnoreinstitution, string tcStartClientCode, string tcEndClientCode, int ExchangeWiseCont, string tcDeliverystatus, int tnPrintatHo, bool tblasttradedt, string UserName, string Password, string DataString, string FinancialYear, string FirmNumber, string ReportType, string ReportLocation, string tcDigitalprovider, string OptType, int tnNoofCopies, int tnGSTContract, int tnSegment, int tnEnableclearcorp, int tnExcludeGstclients, int tnOnlyQrcodeclients);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GenerateEntirePdf", ReplyAction="urn:MyService/GenerateEntirePdfResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GenerateEntirePdfStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GenerateEntirePdf(string FileName, string Date, System.Collections.Generic.List<string> DataFile, bool PrintInlandLetter, string AlterNateColor, int pMCSFormat, System.Collections.Generic.List<string> Parameters, string FinanceBalFilePath, int tnGSTContract, string tcExchange, int tnOriginalCopy, int tnSingleHeader);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/MarginDeclEntirePDF", ReplyAction="urn:MyService/MarginDeclEntirePDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/MarginDeclEntirePDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string MarginDeclEntirePDF(System.Collections.Generic.List<string> tcFileName, string tcTelnoFen, System.DateTime tdTranDate, string lcOutputFormat, int tnPOAValue, int tnPPOAValue, int tnExposureMargin, int tnHairCutApply, int tnScripVarMargin, int tnCustomFormat, int tnMasterAsAddition, string tcBlackColour, string tcSpecialMessage, int tnLatestCircular);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getWeeklyLedgerEntirePDF", ReplyAction="urn:MyService/getWeeklyLedgerEntirePDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getWeeklyLedgerEntirePDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getWeeklyLedgerEntirePDF(string tcClientXMLFile, string tcClientCode, string tcClientcodefilter, System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/CreateZip", ReplyAction="urn:MyService/CreateZipResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/CreateZipStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CreateZip(System.Collections.Generic.List<string> arr);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/StockRegisterData", ReplyAction="urn:MyService/StockRegisterDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/StockRegisterDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile StockRegisterData(out System.Collections.Generic.List<string> DataFileName, int tnEntireClient, int tnEntireBranch, int tnEntireDP, string tcClientCode, string tcBranchFilter, string tcDpCode, string tcDPID, string tcPoolTransaction, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnCorporateAction, string CalledFrom, int tnEntirescrip, string tcScripfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/DosStockRegister", ReplyAction="urn:MyService/DosStockRegisterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/DosStockRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DosStockRegister(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GenerateClientStockRegister", ReplyAction="urn:MyService/GenerateClientStockRegisterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GenerateClientStockRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GenerateClientStockRegister(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, System.Collections.Generic.List<string> filename, int clientWise, string Address1, string address2, string FinYear, string icExchangeFormat);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosDirectClientMaster", ReplyAction="urn:MyService/GetDosDirectClientMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosDirectClientMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosDirectClientMaster(out string p_OutputType, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/WinReportUser", ReplyAction="urn:MyService/WinReportUserResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/WinReportUserStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile WinReportUser(out string p_OutputType, string ChkDate, System.DateTime DtFrom, System.DateTime DtTo);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/WinReportGroupAudit", ReplyAction="urn:MyService/WinReportGroupAuditResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/WinReportGroupAuditStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile WinReportGroupAudit(out string p_OutputType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/WinReportProfileAudit", ReplyAction="urn:MyService/WinReportProfileAuditResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/WinReportProfileAuditStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile WinReportProfileAudit(out string p_OutputType, string ChkDate, System.DateTime DtFrom, System.DateTime DtTo);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/WinRepoProfileDetails", ReplyAction="urn:MyService/WinRepoProfileDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/WinRepoProfileDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile WinRepoProfileDetails(out string p_OutputType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/WinUserAuditRepDeatails", ReplyAction="urn:MyService/WinUserAuditRepDeatailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/WinUserAuditRepDeatailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile WinUserAuditRepDeatails(out string p_OutputType, string ChkDate, System.DateTime DtFrom, System.DateTime DtTo);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GroupAuditWinReport", ReplyAction="urn:MyService/GroupAuditWinReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GroupAuditWinReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GroupAuditWinReport(out string p_OutputType, string ChkDate, System.DateTime DtFrom, System.DateTime DtTo);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/WinRepUserLogin", ReplyAction="urn:MyService/WinRepUserLoginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/WinRepUserLoginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile WinRepUserLogin(out string p_OutputType, string ChkDate, System.DateTime DtFrom, System.DateTime DtTo);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/billplusfinance", ReplyAction="urn:MyService/billplusfinanceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/billplusfinanceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile billplusfinance(System.DateTime dtStartDate, System.DateTime dtEndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBillFinancialFile", ReplyAction="urn:MyService/getBillFinancialFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBillFinancialFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBillFinancialFile(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, int SummaryReport, string FileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/StampCharges", ReplyAction="urn:MyService/StampChargesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/StampChargesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile StampCharges(out string tcRepFileName, int tnEntireExchange, string tcExchange, string tcStateselection, System.DateTime StartDate, System.DateTime EndDate, string OptionName, int tnBondstampcharges, int tnIncludeauction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/statestampchargesjv", ReplyAction="urn:MyService/statestampchargesjvResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/statestampchargesjvStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile statestampchargesjv(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, int tnEntireexchange, string tcExchcode, string tcExchangeoperation, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, System.DateTime tdJournaldate, out Model.clsZipFile loOutputfile, int tnAngleselection, int tnBondstampcharges, int tnIncludeauction, string OptionName, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion, int tnFinancePosting, out Model.clsZipFile loGCSTdet);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getCashSegmentFile", ReplyAction="urn:MyService/getCashSegmentFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getCashSegmentFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashSegmentFile(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, string FileName, System.DateTime StartDate, System.DateTime EndDate, string OptionName, string COState);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getExciseTaxPayable", ReplyAction="urn:MyService/getExciseTaxPayableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getExciseTaxPayableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExciseTaxPayable(int tnAngleSelection, System.DateTime ldStartDate, System.DateTime ldEndDate, int lnEntireExchange, string lcExchange, string lcMainstring, string lcSubstring, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getExciseFile", ReplyAction="urn:MyService/getExciseFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getExciseFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExciseFile(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, string FileName, System.DateTime StartDate, System.DateTime EndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getGSTTaxPayable", ReplyAction="urn:MyService/getGSTTaxPayableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getGSTTaxPayableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGSTTaxPayable(out string lcClientDtlXML, int tnAngleSelection, System.DateTime ldStartDate, System.DateTime ldEndDate, int lnEntireExchange, string lcExchange, string lcMainstring, string lcSubstring, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion, int tnFinancePosting, string CsvFileName, out string lcJvIncomeXML, out string lcB2cXml);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getGSTTaxExport", ReplyAction="urn:MyService/getGSTTaxExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getGSTTaxExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGSTTaxExport(out string lcOutFileName, int tnAngleSelection, string tcXMLFileName, string tcJvXmlfile, string tcB2cxmlfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPercOfExchTurn", ReplyAction="urn:MyService/getPercOfExchTurnResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPercOfExchTurnStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPercOfExchTurn(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDOSPercOfExch", ReplyAction="urn:MyService/getDOSPercOfExchResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDOSPercOfExchStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDOSPercOfExch(string tcOutputFileName, int noOfCopies, string tcAction, string lcFileName, System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDOSLienFund", ReplyAction="urn:MyService/getDOSLienFundResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDOSLienFundStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDOSLienFund(string tcOutputFileName, int noOfCopies, string tcAction, string FileName, int lnEntireDate, System.DateTime ldStartDate, System.DateTime ldEndDate, string tcOrderBy, string OptionName, int MissingPAN, int tnAcrosssegment);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getLienFundTr", ReplyAction="urn:MyService/getLienFundTrResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getLienFundTrStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getLienFundTr(int lnEntireDate, System.DateTime ldStartDate, System.DateTime ldEndDate, string tcOrderBy, string OptionName, int MissingPAN, int tnAcrosssegment);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBankDosFile", ReplyAction="urn:MyService/getBankDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBankDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBankDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string lcSubString);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBeneficiaryholding", ReplyAction="urn:MyService/getBeneficiaryholdingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBeneficiaryholdingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBeneficiaryholding(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPledgeHolding", ReplyAction="urn:MyService/getPledgeHoldingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPledgeHoldingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPledgeHolding(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBenTransactionstmt", ReplyAction="urn:MyService/getBenTransactionstmtResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBenTransactionstmtStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBenTransactionstmt(int tnEntireexchange, string tcExchange, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, System.DateTime tdMarketdate, int tnIncludenotionalentries);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosDematregister", ReplyAction="urn:MyService/getDosDematregisterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosDematregisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosDematregister(out string p_OutputType, string tcSettlementfilter, string tcTransactiontype, System.DateTime tdTransactiondate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcScripfilter, string tcClientfilter, bool IsZoom);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosPledgeRegister", ReplyAction="urn:MyService/getDosPledgeRegisterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosPledgeRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosPledgeRegister(out string p_OutputT, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, string tcOrderdataby, int tncopies, string tcfilename, string OptionType, int tnOnlyError);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosNBFCRegister", ReplyAction="urn:MyService/getDosNBFCRegisterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosNBFCRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosNBFCRegister(out string p_OutputType, System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosNotionalRegister", ReplyAction="urn:MyService/getDosNotionalRegisterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosNotionalRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosNotionalRegister(out string p_OutputType, System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetNbfcLetters", ReplyAction="urn:MyService/GetNbfcLettersResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetNbfcLettersStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetNbfcLetters(System.DateTime todayDate, string tcNbfcFirmnumber, int tnUserdefined);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExportNBFCPLedgeeRpt", ReplyAction="urn:MyService/ExportNBFCPLedgeeRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExportNBFCPLedgeeRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportNBFCPLedgeeRpt(string FName, string TelnoFen, string PANNumber, System.DateTime dtTodayDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPOAIdeDosFile", ReplyAction="urn:MyService/getPOAIdeDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPOAIdeDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPOAIdeDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPOAIdMaster", ReplyAction="urn:MyService/getPOAIdMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPOAIdMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPOAIdMaster(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosArbitrageSmry", ReplyAction="urn:MyService/getDosArbitrageSmryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosArbitrageSmryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosArbitrageSmry(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, int tnFileType, int tncopies, string tcfilename, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosActualProfitLoss", ReplyAction="urn:MyService/getDosActualProfitLossResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosActualProfitLossStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosActualProfitLoss(out string p_OutputType, int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getWindowRptdemattrans", ReplyAction="urn:MyService/getWindowRptdemattransResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getWindowRptdemattransStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getWindowRptdemattrans(out System.Collections.Generic.List<string> p_OutputType, string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, bool PdfTF);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosContractregister", ReplyAction="urn:MyService/getDosContractregisterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosContractregisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosContractregister(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, int OrderBy);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosBasket", ReplyAction="urn:MyService/getDosBasketResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosBasketStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosBasket(out string p_OutputType, string tcFilename, System.DateTime tdTransactiondate, int tnFileType, int tncopies, [System.ServiceModel.MessageParameterAttribute(Name="tcfilename")] string tcfilename1, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDailyTransactionDos", ReplyAction="urn:MyService/getDailyTransactionDosResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDailyTransactionDosStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDailyTransactionDos(out string p_OutputType, int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, System.DateTime DtStartDate, System.DateTime DtEndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosMargin", ReplyAction="urn:MyService/getDosMarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosMarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosMargin(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetChequeDishonourDet", ReplyAction="urn:MyService/GetChequeDishonourDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetChequeDishonourDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetChequeDishonourDet(System.DateTime ldStartDate, System.DateTime ldEndDate, string tcClientcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getClientPledgeReport", ReplyAction="urn:MyService/getClientPledgeReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getClientPledgeReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientPledgeReport(out string tcExportfile, out Model.clsZipFile tczipfile, System.DateTime tdTransactiondate, int tnIncludemarginaccount, int tnReconciledbalanceonly, int tnIncludebenmarginaccount, System.DateTime tdMarketdate, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcOutput, System.DateTime tdSpanDate, int tnRecomade, int tnEntireClientDetails, int tnSegmentactivation, string tcOperation, System.DateTime tdHoldingdate, int tnIncludebentopoolstk, System.DateTime tdBentopoolstartdate, System.DateTime tdBentopoolenddate, int tnFutureflag, System.DateTime tdFuturedate, int tnIgnoreeconfirm, int tnAngleselection, int tnExcludesebiexceptional, int tnDaytodaypledge);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getClientPledgeDosFile", ReplyAction="urn:MyService/getClientPledgeDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getClientPledgeDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientPledgeDosFile(out string tcExportfile, out Model.clsZipFile tczipfile, System.DateTime tdTransactiondate, int tnIncludemarginaccount, int tnReconciledbalanceonly, int tnIncludebenmarginaccount, System.DateTime tdMarketdate, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, int tnNoofCopies, string tcOutput, string tcOutputFile, System.DateTime tdSpanDate, int tnRecomade, int tnEntireClientDetails, int tnSegmentactivation, string tcOperation, System.DateTime tdHoldingdate, int tnIncludebentopoolstk, System.DateTime tdBentopoolstartdate, System.DateTime tdBentopoolenddate, int tnFutureflag, System.DateTime tdFuturedate, int tnIgnoreeconfirm, int tnAngleselection, int tnExcludesebiexceptional, int tnDaytodaypledge);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getChequeDishonourDosFile", ReplyAction="urn:MyService/getChequeDishonourDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getChequeDishonourDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getChequeDishonourDosFile(System.DateTime ldStartDate, System.DateTime ldEndDate, string RunDateTime, int tnNoofCopies, string Telnofen, string tcOutputFileName, string FileName, string UserState, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetVarMarginDetails", ReplyAction="urn:MyService/GetVarMarginDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetVarMarginDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetVarMarginDetails(System.DateTime ldStartDate, System.DateTime ldEndDate, string tcClientcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDospoatomarketinstruction", ReplyAction="urn:MyService/getDospoatomarketinstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDospoatomarketinstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDospoatomarketinstruction(out string p_OutputType, string tcFilename, System.DateTime tdPoadate, string tcDpid, string tcTransfercritieria, System.DateTime tdExecutiondate, string CheqSeries, int tnFileType, int tncopies, [System.ServiceModel.MessageParameterAttribute(Name="tcfilename")] string tcfilename1);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDospoatobeninstruction", ReplyAction="urn:MyService/getDospoatobeninstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDospoatobeninstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDospoatobeninstruction(out string p_OutputType, string tcdwFilename, System.DateTime tdPoadate, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcBendpcode, int tnFileType, int tncopies, string tcfilename, int tnExtraLine);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/SMSDetailsReport", ReplyAction="urn:MyService/SMSDetailsReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/SMSDetailsReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SMSDetailsReport(out string p_OutputType, Model.modSMSDetailReportparam vmodSMSDetailReportparam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getclientbrokslabdtl", ReplyAction="urn:MyService/getclientbrokslabdtlResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getclientbrokslabdtlStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getclientbrokslabdtl(Model.ClientBrokerageSlabDetailParamSC mClientBrokerageParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDelSharesDematName", ReplyAction="urn:MyService/GetDelSharesDematNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDelSharesDematNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetDelSharesDematName(Model.DelSharesDematCriteria objDelSharesDematCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExportDelSharesRpt", ReplyAction="urn:MyService/ExportDelSharesRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExportDelSharesRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportDelSharesRpt(Model.DelSharesDematCriteria objDelSharesDematCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosClientTurnplusbrok", ReplyAction="urn:MyService/getDosClientTurnplusbrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosClientTurnplusbrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> getDosClientTurnplusbrok(out string p_OutputType, Model.ModTurnoverSC _Turnover, string tcfilename, int tncopies, int tnFileType, string OptionTyp);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getdosbrokdatecompare", ReplyAction="urn:MyService/getdosbrokdatecompareResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getdosbrokdatecompareStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getdosbrokdatecompare(out string p_OutputType, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter, int tnFileType, int tncopies, string tcfilename, int OrderBy);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetRunningBalanceName", ReplyAction="urn:MyService/GetRunningBalanceNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetRunningBalanceNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetRunningBalanceName(Model.RunningBalanceCriteria objRunningBalanceCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExportRunningBalance", ReplyAction="urn:MyService/ExportRunningBalanceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExportRunningBalanceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportRunningBalance(Model.RunningBalanceCriteria objRunningBalanceCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/DownloadFile", ReplyAction="urn:MyService/DownloadFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/DownloadFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DownloadFile(string FileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/DownloadFileWeb", ReplyAction="urn:MyService/DownloadFileWebResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/DownloadFileWebStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DownloadFileWeb(string FileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GlobalArbitrage", ReplyAction="urn:MyService/GlobalArbitrageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GlobalArbitrageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GlobalArbitrage(System.DateTime dtUpdateDate, System.DateTime dtMarketDate, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GlobalArbitrageDos", ReplyAction="urn:MyService/GlobalArbitrageDosResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GlobalArbitrageDosStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GlobalArbitrageDos(string FileName, System.DateTime dtUpdateDate, System.DateTime dtMarketDate, string ctxtFileName, string tcAction, int tnNoOfCopies, string RunDate, string RunTime, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/DosNbfcctrl", ReplyAction="urn:MyService/DosNbfcctrlResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/DosNbfcctrlStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DosNbfcctrl(out string p_OutputType, int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnFileType, int tncopies, string tcfilename, int OrderBy, int tnTransfermodeclearance);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/StockstoUnpledge", ReplyAction="urn:MyService/StockstoUnpledgeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/StockstoUnpledgeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile StockstoUnpledge(string tcMainString, string tcSubstring, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcDpid, System.DateTime tdHoldingupto, string tcBentopoolFilter, int tnShortagebuffer);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/SecuritiesFirmDos", ReplyAction="urn:MyService/SecuritiesFirmDosResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/SecuritiesFirmDosStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SecuritiesFirmDos(string FileName, string TransactionText, string ExpectedText, string ctxtFileName, string tcAction, int tnNoOfCopies, string RunDate, string RunTime);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getWinActualprofitloss", ReplyAction="urn:MyService/getWinActualprofitlossResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getWinActualprofitlossStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getWinActualprofitloss(out string p_OutputType, Model.ModTurnoverSC _ActualprofitlossParam, string OptType, bool PDFTF);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getWinActualprofitloss4Preview", ReplyAction="urn:MyService/getWinActualprofitloss4PreviewResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getWinActualprofitloss4PreviewStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getWinActualprofitloss4Preview(out string p_OutputType, Model.ModTurnoverSC _ActualprofitlossParam, string OptType, bool PDFTF);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/DeliveryPosition", ReplyAction="urn:MyService/DeliveryPositionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/DeliveryPositionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DeliveryPosition(out string OrderBy, string tcDematsettlementfilter, string tcClientfilter, string tcScripfilter, string tcMainstring, string tcSubstring, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string OptionType, string tcStartclientname, string tcEndclientname, string tcStartclientcode, string tcEndclientcode, string tcStartscripcode, string tcEndscripcode, string tcStartscripname, string tcEndscripname, string DeliveryStatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDeliveryPositionDosFile", ReplyAction="urn:MyService/getDeliveryPositionDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDeliveryPositionDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDeliveryPositionDosFile(out string OrderBy, string tcDematsettlementfilter, string NoCopies, string SendOutputto, string tcMainstring, string tcSubstring, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string OptionType, string tcStartclientname, string tcEndclientname, string tcStartclientcode, string tcEndclientcode, string tcStartscripcode, string tcEndscripcode, string tcStartscripname, string tcEndscripname, System.DateTime DtTrans, bool IsPageSkip, string DeliveryStatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExportDeliveryPosition", ReplyAction="urn:MyService/ExportDeliveryPositionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExportDeliveryPositionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportDeliveryPosition(Model.DelSharesDematCriteria objDelSharesDematCriteria, string FileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getStockAgeing", ReplyAction="urn:MyService/getStockAgeingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getStockAgeingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStockAgeing(int tnEntireexchange, string tcExchange, System.DateTime tdHoldingdate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/PledgeInstruction", ReplyAction="urn:MyService/PledgeInstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/PledgeInstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile PledgeInstruction(int tnEntireserial, int tnStartserialno, int tnEndserialno, System.DateTime tdExecutiondate, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPledgeeInstructionDosFile", ReplyAction="urn:MyService/getPledgeeInstructionDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPledgeeInstructionDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPledgeeInstructionDosFile(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/UnPledgeInstruction", ReplyAction="urn:MyService/UnPledgeInstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/UnPledgeInstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile UnPledgeInstruction(int tnEntireserial, int tnStartserialno, int tnEndserialno, System.DateTime tdExecutiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getUnPledgeeInstructionDosFile", ReplyAction="urn:MyService/getUnPledgeeInstructionDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getUnPledgeeInstructionDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getUnPledgeeInstructionDosFile(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPoolDetailsRpt", ReplyAction="urn:MyService/getPoolDetailsRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPoolDetailsRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPoolDetailsRpt(Model.PoolDetailsparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDormantDosFile", ReplyAction="urn:MyService/getDormantDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDormantDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDormantDosFile(string TransactionDate, string NoOfDays, string FileName, string cOutputFileName, bool RunDate, bool RunTime, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDormantaccountdetails", ReplyAction="urn:MyService/getDormantaccountdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDormantaccountdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDormantaccountdetails(System.DateTime ldTranDate, int tnTotaldays, int tnIncludepreviousyear, string OptionType, out string tcDormantAccfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBillsummaryInformation", ReplyAction="urn:MyService/getBillsummaryInformationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBillsummaryInformationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBillsummaryInformation(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/SaveReportTemplate", ReplyAction="urn:MyService/SaveReportTemplateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/SaveReportTemplateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        void SaveReportTemplate(Model.Login.ReportSetting objReport, string Name);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/BillSummary", ReplyAction="urn:MyService/BillSummaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/BillSummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile BillSummary(string tcBackend, int tnDatasessionid, string tcDbfalias, int tnIncludejv, int tnAngleselection, string tcBillsumfilter, string tcLedgersumfilter, System.DateTime tdLedgerdate, int tnClearbalance, System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetConfirmReportName", ReplyAction="urn:MyService/GetConfirmReportNameResponse")]
        string GetConfirmReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetNotionalReportName", ReplyAction="urn:MyService/GetNotionalReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetNotionalReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetNotionalReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetNotionalEmailSend", ReplyAction="urn:MyService/GetNotionalEmailSendResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetNotionalEmailSendStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetNotionalEmailSend(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetTxnClientEmailSend", ReplyAction="urn:MyService/GetTxnClientEmailSendResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetTxnClientEmailSendStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetTxnClientEmailSend(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExportNotionalProfitLossRpt", ReplyAction="urn:MyService/ExportNotionalProfitLossRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExportNotionalProfitLossRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportNotionalProfitLossRpt(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetTxnReportName", ReplyAction="urn:MyService/GetTxnReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetTxnReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetTxnReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExporttransactionRpt", ReplyAction="urn:MyService/ExporttransactionRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExporttransactionRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExporttransactionRpt(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetBrokTallyReportName", ReplyAction="urn:MyService/GetBrokTallyReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetBrokTallyReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetBrokTallyReportName(Model.BrokTallyCriteria objBrokTallyCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getFinStatmntDatFiles", ReplyAction="urn:MyService/getFinStatmntDatFilesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getFinStatmntDatFilesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFinStatmntDatFiles(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, string tcFileLocation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetFinancialReportName", ReplyAction="urn:MyService/GetFinancialReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetFinancialReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<string> GetFinancialReportName(out Model.clsZipFile _ClientDet, Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria, bool IsLedgerTableUsed);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetFinancialReportNameOrg", ReplyAction="urn:MyService/GetFinancialReportNameOrgResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetFinancialReportNameOrgStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<string> GetFinancialReportNameOrg(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExportFinancialReport", ReplyAction="urn:MyService/ExportFinancialReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExportFinancialReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportFinancialReport(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getLedgerPdf", ReplyAction="urn:MyService/getLedgerPdfResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getLedgerPdfStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        void getLedgerPdf(System.Collections.Generic.List<string> _FileList, System.Collections.Generic.List<string> _Param, byte[] bytesFin, byte[] bytesFinCri);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBritevanFinancialstatementPDF", ReplyAction="urn:MyService/getBritevanFinancialstatementPDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBritevanFinancialstatementPDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        byte[] getBritevanFinancialstatementPDF(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBritevanGlobalCashfostatementPDF", ReplyAction="urn:MyService/getBritevanGlobalCashfostatementPDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBritevanGlobalCashfostatementPDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        byte[] getBritevanGlobalCashfostatementPDF(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBritevanContractFilePDF", ReplyAction="urn:MyService/getBritevanContractFilePDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBritevanContractFilePDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        byte[] getBritevanContractFilePDF(string tcClientcode, System.DateTime tdStartdate, System.DateTime tdEnddate, string p_UserName, string p_Password, string p_DataString, string p_FirmNumber, string p_FinancialYear, int tnCommodityMergedContract);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetProbableShortageReport", ReplyAction="urn:MyService/GetProbableShortageReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetProbableShortageReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetProbableShortageReport(Model.ShortageDeliveryEntity objShortageDeliveryEntity);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetShortageReportName", ReplyAction="urn:MyService/GetShortageReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetShortageReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetShortageReportName(Model.ShortageDeliveryEntity objShortageDeliveryEntity);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/RefreshBenChgParam", ReplyAction="urn:MyService/RefreshBenChgParamResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/RefreshBenChgParamStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile RefreshBenChgParam(out string tcOutputfile, out Model.clsZipFile SaveFile, out string jvSaveFileMsg, out string dpSaveFileMsg, out string CsvFileName, Model.BenCharParam vBenCharParam, string cOptionName, string LDDalvezoBranch);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/BenChgCSV", ReplyAction="urn:MyService/BenChgCSVResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/BenChgCSVStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile BenChgCSV(string CsvFileName, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetBenificiaryClientPDF", ReplyAction="urn:MyService/GetBenificiaryClientPDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetBenificiaryClientPDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBenificiaryClientPDF(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, string filename, int clientWise, string Address1, string address2, string cBothSide, bool bBenToPool, bool bOffMkt, bool bIntSettle, System.DateTime tdEntryDate, System.Collections.Generic.List<Model.dpChargesOffSet> ListCode, string RangeType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetSpaninterestcalculationPDF", ReplyAction="urn:MyService/GetSpaninterestcalculationPDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetSpaninterestcalculationPDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetSpaninterestcalculationPDF(string firm, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, double tnChargeabove, string telnoFen, string filename, int clientWise, string Address1, string address2);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetPayoutInstruction", ReplyAction="urn:MyService/GetPayoutInstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetPayoutInstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetPayoutInstruction(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPayoutInstructionDosFile", ReplyAction="urn:MyService/getPayoutInstructionDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPayoutInstructionDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> getPayoutInstructionDosFile(string _listFileName, string Depositor, string DPID, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcAction, string vUserState, bool ExtraBlankLine, bool DpName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetActualDematData", ReplyAction="urn:MyService/GetActualDematDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetActualDematDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetActualDematData(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getActualDematDataDosFile", ReplyAction="urn:MyService/getActualDematDataDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getActualDematDataDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getActualDematDataDosFile(string _listFileName, string Depositor, string DPID, string CMCLIENTID, string MarketType, System.DateTime ExecutionDate, string ForLast, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, bool ExtraBlankLine);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetInterSettlementTransfer", ReplyAction="urn:MyService/GetInterSettlementTransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetInterSettlementTransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetInterSettlementTransfer(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getInterSettlementDosFile", ReplyAction="urn:MyService/getInterSettlementDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getInterSettlementDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInterSettlementDosFile(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getAMLDosFile", ReplyAction="urn:MyService/getAMLDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getAMLDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAMLDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getChequeDosFile", ReplyAction="urn:MyService/getChequeDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getChequeDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getChequeDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getCTCLDosFile", ReplyAction="urn:MyService/getCTCLDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getCTCLDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCTCLDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getMVMDosFile", ReplyAction="urn:MyService/getMVMDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getMVMDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMVMDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getHolidayDosFile", ReplyAction="urn:MyService/getHolidayDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getHolidayDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getHolidayDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getInvestorDosFile", ReplyAction="urn:MyService/getInvestorDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getInvestorDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInvestorDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getNotesDosFile", ReplyAction="urn:MyService/getNotesDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getNotesDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNotesDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPledgeeDosFile", ReplyAction="urn:MyService/getPledgeeDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPledgeeDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPledgeeDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPledgeeMaster", ReplyAction="urn:MyService/getPledgeeMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPledgeeMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPledgeeMaster(out int count, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getRiskProfileDosFile", ReplyAction="urn:MyService/getRiskProfileDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getRiskProfileDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getRiskProfileDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/OpeningLetter", ReplyAction="urn:MyService/OpeningLetterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/OpeningLetterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile OpeningLetter(System.DateTime StartDate, System.DateTime EndDate, string JobExchange, string JobBookTypeCode, string DelExchange, string DelBookTypeCode, string FutJobExchange, string tcFutjobbooktypecode, string ClientFilter, string ClientNameStartFilter, string ClientNameEndFilter, string tcOptionSelected);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/OpeningLetterDosFile", ReplyAction="urn:MyService/OpeningLetterDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/OpeningLetterDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile OpeningLetterDosFile(string FileName, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string RunDate, string RunTime);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetSegmentClosureList", ReplyAction="urn:MyService/GetSegmentClosureListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetSegmentClosureListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetSegmentClosureList(int lnEntireclient, string tcClientFilter, string lcStartClient, string lcEndClient, int lnEntiredate, System.DateTime ldStartClosedt, System.DateTime ldEndClosedt, string lcExchfilter, string lcSegmentfilter, bool lbAcclosure, string OptionName, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/SegmentClosureDosFile", ReplyAction="urn:MyService/SegmentClosureDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/SegmentClosureDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SegmentClosureDosFile(string FileName, string tcOutputFileName, int tnNoOfCopies, string tcOutput, string tcCompnayName, string RunDate, string RunTime, string lcSpecialmsg);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getFinancialsummary", ReplyAction="urn:MyService/getFinancialsummaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getFinancialsummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFinancialsummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, int tnClubotheraccounts, int tnClubmarginaccounts, string PreFinancialYear, int tnIgnoreSubBroker);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getcurrentandfuturedrcr", ReplyAction="urn:MyService/getcurrentandfuturedrcrResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getcurrentandfuturedrcrStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getcurrentandfuturedrcr(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, System.DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string lcReportSelect, string lcBalCheck, int tnIncludeholidays, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getExchangewisedrcr", ReplyAction="urn:MyService/getExchangewisedrcrResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getExchangewisedrcrStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchangewisedrcr(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, int tnIgnoreSubBrok, string tnReportOutput, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getMultiFirmTrial", ReplyAction="urn:MyService/getMultiFirmTrialResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getMultiFirmTrialStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMultiFirmTrial(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string tnReportOutput, string lcBalCheck, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getFinforSummary", ReplyAction="urn:MyService/getFinforSummaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getFinforSummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFinforSummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, System.DateTime tdCashBillDate, System.DateTime tdFoBillDate, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/derpossummary", ReplyAction="urn:MyService/derpossummaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/derpossummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile derpossummary(out string vXmlFileName, int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnVallan, System.DateTime tdTransactiondate, string tcDbfalias, int tnAngleselection, string tcBackend, int tnOnlyfofa, System.DateTime tdFinancedate, int tnExcludebillspan, bool tlFamily, int tnOnlyviolation, double tnViolationamount, string tcOrderdataby, int tnIgnoresubbroker, int tnClienttrades, int tnFoStocks, int tnMarginstock, string tcSettlementfilter, int tnIlliquidpickup, System.DateTime tdIlliquiddate, int tnCorporateCollateralfactor, int tnPickupltp, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDpDetails", ReplyAction="urn:MyService/getDpDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDpDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDpDetails(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/Spaninterestcalculation", ReplyAction="urn:MyService/SpaninterestcalculationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/SpaninterestcalculationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Spaninterestcalculation(out string CsvFileName, string tcfirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, double tnChargeabove, int tnAngleSelection, Model.SpanInterest Options, string tcClientCode, string tcCgstoffsetaccount, string tcSgstoffsetaccount, string tcIgstoffsetaccount, string tcUgstoffsetaccount, int tnApplygst, string tcServicestate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/SpaninterestcalculationCSV", ReplyAction="urn:MyService/SpaninterestcalculationCSVResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/SpaninterestcalculationCSVStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SpaninterestcalculationCSV(string CsvFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetUltimateReportName", ReplyAction="urn:MyService/GetUltimateReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetUltimateReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetUltimateReportName(Model.UltimateStatusDeliveryCriteria objUltimateStatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/ExportUltimateRpt", ReplyAction="urn:MyService/ExportUltimateRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/ExportUltimateRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportUltimateRpt(Model.UltimateStatusDeliveryCriteria objUltimate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetGlobalDelSharesReportName", ReplyAction="urn:MyService/GetGlobalDelSharesReportNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetGlobalDelSharesReportNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetGlobalDelSharesReportName(Model.UltimateStatusDeliveryCriteria objUltimateStatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetGlobalDelSharesRpt", ReplyAction="urn:MyService/GetGlobalDelSharesRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetGlobalDelSharesRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetGlobalDelSharesRpt(Model.UltimateStatusDeliveryCriteria objGlobal);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetNormalDepository", ReplyAction="urn:MyService/GetNormalDepositoryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetNormalDepositoryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetNormalDepository(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetNormalDepositoryDosFile", ReplyAction="urn:MyService/GetNormalDepositoryDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetNormalDepositoryDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> GetNormalDepositoryDosFile(string listFileName, string DPName, string DpCode, System.DateTime ExecutionDate, string TextFileName, int NoCopies, string SelectedInput, string Address, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetPoolToPrincipal", ReplyAction="urn:MyService/GetPoolToPrincipalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetPoolToPrincipalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetPoolToPrincipal(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, int tnStartserial, int tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetPoolToPrincipalDosFile", ReplyAction="urn:MyService/GetPoolToPrincipalDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetPoolToPrincipalDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetPoolToPrincipalDosFile(string listFileName, string DPName, string DpCode, System.DateTime ExecutionDate, string TextFileName, int NoCopies, string SelectedInput, string Address, string tcExchange);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetActualTransfer", ReplyAction="urn:MyService/GetActualTransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetActualTransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetActualTransfer(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetActualTransferDosFile", ReplyAction="urn:MyService/GetActualTransferDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetActualTransferDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetActualTransferDosFile(string listFileName, string DPName, string DpCode, System.DateTime ExecutionDate, string TextFileName, int NoCopies, string SelectedInput, string Address);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetPoaToNbfcInstruction", ReplyAction="urn:MyService/GetPoaToNbfcInstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetPoaToNbfcInstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetPoaToNbfcInstruction(out string tcXMLFileName, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcTransfertype, string tcInstructiontype, string tcExchangecode, bool tlInterdepository, string tcOperation, string OptionType, int tnReinitialize);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/BentoclientInstructionadd", ReplyAction="urn:MyService/BentoclientInstructionaddResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/BentoclientInstructionaddStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> BentoclientInstructionadd(out string p_OutputType, string tcSlipbookxmlfile, string tcInstructionxmlfile, string tcDpid, string tcDepository, string tcExchangecode, System.DateTime tdExecutiondate, bool tlInterdepository, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, int tnEntireserial, long tnStartserialnumber, long tnEndserialnumber, int tnFileType, string OptionType, string tcClientName, int tnExtraLine, int tnDpname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosCommodityTurnOver", ReplyAction="urn:MyService/GetDosCommodityTurnOverResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosCommodityTurnOverStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosCommodityTurnOver(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosCommoditySpecific", ReplyAction="urn:MyService/GetDosCommoditySpecificResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosCommoditySpecificStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosCommoditySpecific(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getSchedule", ReplyAction="urn:MyService/getScheduleResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getScheduleStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSchedule(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBalanceSheet", ReplyAction="urn:MyService/getBalanceSheetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBalanceSheetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBalanceSheet(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getProfitloss", ReplyAction="urn:MyService/getProfitlossResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getProfitlossStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getProfitloss(out string tcXMLFileName, int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosProfitloss", ReplyAction="urn:MyService/getDosProfitlossResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosProfitlossStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosProfitloss(out string p_OutputType, int tnAngleselection, int tnDatasessionid, string tcOptionType, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string tcfilename, int tncopies, int tnFileType, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getUpFrontMargin", ReplyAction="urn:MyService/getUpFrontMarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getUpFrontMarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getUpFrontMargin(out string tcXMLFileName, out Model.clsZipFile _loclsZipFile, int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStockTimes, string tcExchangeFilter, string tcClientFilter, string tcStartClientCode, string tcEndClientCode, string tcStartClientName, string tcEndClientName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getCourierRegister", ReplyAction="urn:MyService/getCourierRegisterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getCourierRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCourierRegister(out string tcXMLFileName, int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntireClient, string tcClientFilter, int tnEntireBranch, string tcBranchFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireZone, string tcZoneFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosCourierRegister", ReplyAction="urn:MyService/getDosCourierRegisterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosCourierRegisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosCourierRegister(out string p_OutputType, int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntireClient, string tcClientFilter, int tnEntireBranch, string tcBranchFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireZone, string tcZoneFilter, string tcfilename, int tncopies, int tnFileType, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosUpFrontMargin", ReplyAction="urn:MyService/getDosUpFrontMarginResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosUpFrontMarginStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosUpFrontMargin(out string p_OutputType, int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStockTimes, string tcExchangeFilter, string tcClientFilter, string tcStartClientCode, string tcEndClientCode, string tcStartClientName, string tcEndClientName, string tcfilename, int tncopies, int tnFileType, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getHighLowChequeDtls", ReplyAction="urn:MyService/getHighLowChequeDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getHighLowChequeDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getHighLowChequeDtls(out string tcXMLFileName, string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcMainString, string tcSubString, int tnEntireVouchernos, string tcStartVouchernumber, string tcEndvouchernumber);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getVoucherdetails", ReplyAction="urn:MyService/getVoucherdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getVoucherdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getVoucherdetails(out string tcXMLFileName, int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntirevoucher, string tcStartvoucherno, string tcEndvoucherno, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndClientName, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosJournalVoucherDetails", ReplyAction="urn:MyService/getDosJournalVoucherDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosJournalVoucherDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosJournalVoucherDetails(out string p_OutputType, int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntirevoucher, string tcStartvoucherno, string tcEndvoucherno, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndClientName, string tcfilename, int tncopies, int tnFileType, bool tlPageSkip, int tnPageLenth, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getJournalVoucher", ReplyAction="urn:MyService/getJournalVoucherResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getJournalVoucherStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getJournalVoucher(out string tcXMLFileName, int tnAngleSelection, string tcMainString, string tcSubString, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFiltercriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDosJournalVoucher", ReplyAction="urn:MyService/getDosJournalVoucherResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDosJournalVoucherStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosJournalVoucher(out string p_OutputType, int tnAngleSelection, string tcMainString, string tcSubString, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcfilename, int tncopies, int tnFileType, string tcFiltercriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getForm10dbDatFiles", ReplyAction="urn:MyService/getForm10dbDatFilesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getForm10dbDatFilesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getForm10dbDatFiles(int angleselection, int sortorder, string ReportLocation, string digitalprovider, System.DateTime Enddate, string tcExchangeOperation, string DigitalFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getSTTClientList", ReplyAction="urn:MyService/getSTTClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getSTTClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSTTClientList(out string tcXMLFileName, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchangeOperation, int tnIgnoreconfirm, System.DateTime tdFoStartdate, System.DateTime tdFoenddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getSttcalculation", ReplyAction="urn:MyService/getSttcalculationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getSttcalculationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSttcalculation(out string tcFileName, out string tcMemberCode, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcUDSManualClFilter, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcExchangeOperation, int tnIgnoreconfirm, string tcCSVName, System.DateTime tdFoStartdate, System.DateTime tdFoenddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosSTTAnnexurePrintOut", ReplyAction="urn:MyService/GetDosSTTAnnexurePrintOutResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosSTTAnnexurePrintOutStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosSTTAnnexurePrintOut(out string p_OutputType, out string tcMemberCode, int tnAngleSelection, int tnClientAngleSelection, int tnSortingOrder, string tcUDSManualClFilter, string tcClientfilter, string tcSubstring, int tnEntireexchange, string tcExchcode, int tnEntireBooktype, string tcBooktypecode, int tnStartVallan, int tnEndVallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcfilename, int tncopies, int tnFileType, string tcSegment, string tcExchangeOperation, int tnIgnoreconfirm, System.DateTime tdFoStartdate, System.DateTime tdFoenddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetFinanceDematReport", ReplyAction="urn:MyService/GetFinanceDematReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetFinanceDematReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<string> GetFinanceDematReport(out System.Collections.Generic.List<string> p_OutputType, Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosExchangeObligation", ReplyAction="urn:MyService/GetDosExchangeObligationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosExchangeObligationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosExchangeObligation(out string p_OutputType, System.Collections.Generic.List<string> loExchange, System.Collections.Generic.List<string> loSegmentPermitted, System.Collections.Generic.List<string> loExchangeOperation, System.DateTime tdStartDate, System.DateTime tdEndDate, string tcfilename, int tncopies, int tnFileType, int tnIncludeCustodian, System.Collections.Generic.List<string> loWapOperation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosNormalBrokerage", ReplyAction="urn:MyService/GetDosNormalBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosNormalBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosNormalBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetMarginDosDeclaration", ReplyAction="urn:MyService/GetMarginDosDeclarationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetMarginDosDeclarationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMarginDosDeclaration(out string p_OutputType, string tcDatasetFilenm, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, System.DateTime tdTransactionDate, int tnCustomFormat, int tnHairCutApply, int tnPOA_Value, int tnPPOA_Value, int tnExposureMargin_Value, int tnMasterAsAddition, string tcOutputFormat, int tnSortingOrder, string tcSpecialMessage, int tnLatestCircular);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosFamilyMaster", ReplyAction="urn:MyService/GetDosFamilyMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosFamilyMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosFamilyMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosSubFamilyMaster", ReplyAction="urn:MyService/GetDosSubFamilyMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosSubFamilyMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosSubFamilyMaster(out string p_OutputType, string lcMainString, string lcSubString, string tcfilename, int tncopies, int tnFileType, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosSetupAccountsMaster", ReplyAction="urn:MyService/GetDosSetupAccountsMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosSetupAccountsMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosSetupAccountsMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosDeliveryBrokerage", ReplyAction="urn:MyService/GetDosDeliveryBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosDeliveryBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosDeliveryBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosBrokerageSharing", ReplyAction="urn:MyService/GetDosBrokerageSharingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosBrokerageSharingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosBrokerageSharing(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosDealerMaster", ReplyAction="urn:MyService/GetDosDealerMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosDealerMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosDealerMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosCashCompanyMaster", ReplyAction="urn:MyService/GetDosCashCompanyMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosCashCompanyMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosCashCompanyMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcOrderBy, string lcStartCode, string lcEndCode, string lcStartName, string lcEndName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosTerminalBrokerage", ReplyAction="urn:MyService/GetDosTerminalBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosTerminalBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosTerminalBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosCarryForwardBrokerage", ReplyAction="urn:MyService/GetDosCarryForwardBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosCarryForwardBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosCarryForwardBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosTurnOverBrokerage", ReplyAction="urn:MyService/GetDosTurnOverBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosTurnOverBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosTurnOverBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosClientScripBrokerage", ReplyAction="urn:MyService/GetDosClientScripBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosClientScripBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosClientScripBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosOptionWriterBrokerage", ReplyAction="urn:MyService/GetDosOptionWriterBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosOptionWriterBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosOptionWriterBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosConsolidatedScripBrokerage", ReplyAction="urn:MyService/GetDosConsolidatedScripBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosConsolidatedScripBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosConsolidatedScripBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDosClientControl", ReplyAction="urn:MyService/GetDosClientControlResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDosClientControlStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDosClientControl(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, System.DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, System.DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirstExch, string tcSecondExch, string tcThirdExch, string tcFourthExch, string tnOrderBy, int tnAscending, string tcFilterBy, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, System.DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, int tnApprovedscrips);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetTurnover", ReplyAction="urn:MyService/GetTurnoverResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetTurnoverStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetTurnover(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string tcDbfalias, string tcTransactiontype, string OptType, string tcSorting, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, string tcClientcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getCrossmonth", ReplyAction="urn:MyService/getCrossmonthResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getCrossmonthStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCrossmonth(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string tcSorting, string OptType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getExtraLevies", ReplyAction="urn:MyService/getExtraLeviesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getExtraLeviesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExtraLevies(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, int tnEntireproduct, string tnProductcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetBeneficiaryToClient", ReplyAction="urn:MyService/GetBeneficiaryToClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetBeneficiaryToClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBeneficiaryToClient(out string tblInstruction, int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory, int tnIgnoreSpanclient, int tnOfferforbuy, string tcScripcode, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnIgnorePledgeqty, System.DateTime tdPledgedate, int tnCusaaccount, out string tcNseXmlfile, int tnUccInstruction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getBenToPoolDosFile", ReplyAction="urn:MyService/getBenToPoolDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getBenToPoolDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> getBenToPoolDosFile(string cOutputFileName, string BenToPoolFile, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState, string ListFileName, int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetBenToPoolExport", ReplyAction="urn:MyService/GetBenToPoolExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetBenToPoolExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBenToPoolExport(out string WarningMsg, string ListFileName, string BentopoolFile, string SerialMaxEntries, string tcCertificatesubject, string tcDpcode, int tnDirectexport, int tndatasessionid, System.DateTime tdExecutiondate, string tcOperation, string tcTransfercriteria, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tctransfer, int tnPhysicaltransfer, int tnOfferforbuy, int tnCusaaccount, string tcNseXmlfile, int tnEasiformat, int tnUccFormat, int tnBlockwithearlypayin);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/bentopoolnotional", ReplyAction="urn:MyService/bentopoolnotionalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/bentopoolnotionalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string bentopoolnotional(string tcFilename, int tnNotionalentries, string tcBentopoolxmlfile, System.Collections.Generic.List<Model.GetBeneficiaryToPool> tcInstruction, System.DateTime tdTransactiondate, string tcBackend, System.DateTime tdExecutiondate, string tcDepository, string tcTransfercritieria, string tcBentopoolsettlementfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetDeliveryPositinDet", ReplyAction="urn:MyService/GetDeliveryPositinDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetDeliveryPositinDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDeliveryPositinDet(string tcSlipbookxmlfile, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcCashsettlementfilter, string tcExcashsettlementfilter, string tcOrderby, string tcInstructiontype, int tnProductBreakup, System.DateTime tdTransDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDelPosDosFile", ReplyAction="urn:MyService/getDelPosDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDelPosDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDelPosDosFile(string cOutputFileName, int tnNoOfCopies, string ListFileName, string tcAction, string vUserState, string DpName, System.DateTime tdExecutiondate, System.DateTime tdTransactiondate, string DpID, string Depository, string Address, int lnExtraBlankLine, string tcInstructionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/DosDelBrokChkFileCreation", ReplyAction="urn:MyService/DosDelBrokChkFileCreationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/DosDelBrokChkFileCreationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DosDelBrokChkFileCreation(string cZipFileName, string calledFor, int tnCopies, string CompName, string tcOutputFilename, System.DateTime tcTransactionDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getDeliverybrokeragecheck", ReplyAction="urn:MyService/getDeliverybrokeragecheckResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getDeliverybrokeragecheckStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDeliverybrokeragecheck(string tcSettlementfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/Liquidationletter_WPF", ReplyAction="urn:MyService/Liquidationletter_WPFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/Liquidationletter_WPFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Liquidationletter_WPF(out string tcXMLFileName, int tnAngleselection, int tnTampleteField, string tcMainstring, string tcSubstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/Liquidationletter", ReplyAction="urn:MyService/LiquidationletterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/LiquidationletterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Liquidationletter(int tnAngleselection, int tnTampleteField, string tcMainstring, string tcSubstring, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetLiqLayoutDetail", ReplyAction="urn:MyService/GetLiqLayoutDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetLiqLayoutDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetLiqLayoutDetail();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetLiqLayoutDetail_WPF", ReplyAction="urn:MyService/GetLiqLayoutDetail_WPFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetLiqLayoutDetail_WPFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetLiqLayoutDetail_WPF(out string tcFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/SendLiquidationLetterMail", ReplyAction="urn:MyService/SendLiquidationLetterMailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/SendLiquidationLetterMailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SendLiquidationLetterMail(string reportTypeName, ref string pResult);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/GetSpanLatepayPDF", ReplyAction="urn:MyService/GetSpanLatepayPDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/GetSpanLatepayPDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetSpanLatepayPDF(Model.ModBreakupParamSC _param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getPoaToNbfcBenDosFile", ReplyAction="urn:MyService/getPoaToNbfcBenDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getPoaToNbfcBenDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPoaToNbfcBenDosFile(string tcDpId, string tcDepository, string tcAction, System.DateTime tdExecutiondate, string tcSerialNo, int tnNoOfCopies, string tcFileName, System.Collections.Generic.List<Model.getPOAtoNBFCBeneficiary> lstPoaToNbfcBen);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/FiletoClszip", ReplyAction="urn:MyService/FiletoClszipResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/FiletoClszipStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FiletoClszip(string mZipFileLocation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getEmailReport", ReplyAction="urn:MyService/getEmailReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getEmailReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getEmailReport(out string p_opType, Model.modSMSDetailReportparam vmodSMSDetailReportparam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getNBFCLedgerStock", ReplyAction="urn:MyService/getNBFCLedgerStockResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getNBFCLedgerStockStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNBFCLedgerStock(out string tcXMLFileName, Model.ModBankSumParamSC _Param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getCashDerFinPortRpt", ReplyAction="urn:MyService/getCashDerFinPortRptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getCashDerFinPortRptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashDerFinPortRpt(out string tcXMLFileName, Model.CashDerFinPortfolioSC _Param, Model.FinanceFilterCriteria objmod, Model.FinancialGridFilter objFilterOfGrid);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/SebiMTFDatFiles", ReplyAction="urn:MyService/SebiMTFDatFilesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/SebiMTFDatFilesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SebiMTFDatFiles(Model.ModTurnoverSC _Param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getClientATGSEntirePDF", ReplyAction="urn:MyService/getClientATGSEntirePDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getClientATGSEntirePDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientATGSEntirePDF(out string filepath, string tcFileName, string ccboDrCrSelection, System.DateTime dtpFromDate, System.DateTime dtpToDate, string tcBasis);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getNSDLVoucherDetails", ReplyAction="urn:MyService/getNSDLVoucherDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getNSDLVoucherDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNSDLVoucherDetails(string tcNSDL_CDSL, string tcFinYear, string tcVoucherNo, string tcClientCode, int tnFees, System.DateTime tdStartDt, System.DateTime tdEndDt);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MyService/getClientAGTSReport", ReplyAction="urn:MyService/getClientAGTSReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MyService/getClientAGTSReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientAGTSReport(out string tcXMLFileName, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleSelection, string tcMainString, string tcSubString, int tnIgnoreexchange, string tcHavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcProductfilter, string tcScripfilter, int tnNonemailclientonly, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname);
    }
}
