namespace FenraTo.UtilityServiceProxy {
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="UtilityServiceProxy.UtilityService")]
    public interface UtilityService {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SEBIMTFposition", ReplyAction="urn:UtilityService/SEBIMTFpositionResponse")]
        Model.clsZipFile SEBIMTFposition(out Model.clsZipFile vSingleFile, Model.FTPositionExportParam vParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Ftderivativesposition", ReplyAction="urn:UtilityService/FtderivativespositionResponse")]
        Model.clsZipFile Ftderivativesposition(out Model.clsZipFile vSingleFile, Model.FTPositionExportParam vParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getExchangeDetails", ReplyAction="urn:UtilityService/getExchangeDetailsResponse")]
        Model.clsZipFile getExchangeDetails(string tcOptionType);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getClientMasterExportGridData", ReplyAction="urn:UtilityService/getClientMasterExportGridDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getClientMasterExportGridDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientMasterExportGridData(string fileName);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Clientexport", ReplyAction="urn:UtilityService/ClientexportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ClientexportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Clientexport(out string zipFileName, Model.ClientExportParam vParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getFirmMaster", ReplyAction="urn:UtilityService/getFirmMasterResponse")]
        Model.clsZipFile getFirmMaster();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/LienPayinPayoutDetails", ReplyAction="urn:UtilityService/LienPayinPayoutDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/LienPayinPayoutDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile LienPayinPayoutDetails(out string NextTrdDate);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SaveLienGridValue", ReplyAction="urn:UtilityService/SaveLienGridValueResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/SaveLienGridValueStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        void SaveLienGridValue(System.Collections.Generic.List<Model.LienPayinPayoutSC> loParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Asianlien", ReplyAction="urn:UtilityService/AsianlienResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/AsianlienStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Asianlien(out System.Collections.Generic.List<Model.ListContainer> mRecPayContainer, out string tcDebitfile, out string tcCreditfile, string tcClientcode, System.DateTime tdFinancestartdate, System.DateTime tdFinanceenddate, System.DateTime tdProjstartdate, System.DateTime tdProjenddate, System.DateTime tdProj1startdate, System.DateTime tdProj1enddate, int tnEntirecompanies, int tnIgnorecredit, string tcBankcode, string tcFilepath, string tcBankformat, System.DateTime tdTodaydate, string tcPayseries, string tcExchangecode, string tcPaymentline1, string tcPaymentline2, string tcPaymentline3, string tcPaymentline4, System.DateTime tdVoucherdate, string tcCashbankcode, string tcTransferbankacctno, string tcReceiptline1, string tcReceiptline2, string tcReceiptline3, string tcReceiptline4, string tcCompanybankacctno, string tcLoginname, string tcLoginpassword, string tcServername, string tcDatabasename, string tcRecseries, string tcLienfile, string tcBankBranchcode, int tnIgnoremarginac, string tcFirmFilter, string tcIpaddress, string tcPortnumber, int tnLientodebit, bool tlISO8583, string tcMarkLienFile, bool lbBob, bool lbCanara, int tnPurpose, int tnPickupentirelien);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Hrrtlien", ReplyAction="urn:UtilityService/HrrtlienResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/HrrtlienStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Hrrtlien(string tcSegmenttype, System.DateTime tdFinancedate, System.DateTime tdTodaydate, string tcExchangecode, System.DateTime tdVoucherdate, string tcCashbankcode, string tcReceiptline1, string tcReceiptline2, string tcReceiptline3, string tcReceiptline4, string tcRecseries, int tnLientodebit, System.DateTime tdFinanceplusonedate, int tnPurpose);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getDeletDayData", ReplyAction="urn:UtilityService/getDeletDayDataResponse")]
        Model.clsZipFile getDeletDayData(string Firmnumber, string tcFormoption, System.DateTime tdStartdate, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/ExProcDelDayData", ReplyAction="urn:UtilityService/ExProcDelDayDataResponse")]
        System.Collections.Generic.List<Model.tblDeleteDay> ExProcDelDayData(System.Collections.Generic.List<Model.tblDeleteDay> vDelDemaEntyExParm, System.DateTime tdStartDate, string TerminalNo, string TranType);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getDelDematDetail", ReplyAction="urn:UtilityService/getDelDematDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getDelDematDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDelDematDetail(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/OpPayDate", ReplyAction="urn:UtilityService/OpPayDateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/OpPayDateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile OpPayDate(string Firmnumber, string exchangecode, string Gcode, string Spinedit, string finansYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/ExProcDelDemEntry", ReplyAction="urn:UtilityService/ExProcDelDemEntryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ExProcDelDemEntryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExProcDelDemEntry(System.Collections.Generic.List<Model.getSettlementMaster> _listselected, string tctransaction, System.DateTime tdTransactionDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getFtOdinMarginDetails", ReplyAction="urn:UtilityService/getFtOdinMarginDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getFtOdinMarginDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFtOdinMarginDetails(int ctclSoftware);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getOdinMarginUploadExport", ReplyAction="urn:UtilityService/getOdinMarginUploadExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getOdinMarginUploadExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getOdinMarginUploadExport(out System.Collections.Generic.List<System.Collections.Generic.List<string>> zipFileNames, string fileName, string loadedForm);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getOdinGridData", ReplyAction="urn:UtilityService/getOdinGridDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getOdinGridDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> getOdinGridData(System.Collections.Generic.List<string> fileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getExchDPC9", ReplyAction="urn:UtilityService/getExchDPC9Response")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getExchDPC9StringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchDPC9(System.DateTime tdTransactiondate);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetDPc9convert", ReplyAction="urn:UtilityService/GetDPc9convertResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetDPc9convertStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDPc9convert(string tcExhange, string tcBooktypecode, int tnSettlement, string tcDp9file, System.DateTime tdStarddt, System.DateTime tdEnddate, string tcBooktype, string tcCDSLBooktype);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Getdpc9file", ReplyAction="urn:UtilityService/Getdpc9fileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/Getdpc9fileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Getdpc9file(out string tcdpc9file, out Model.clsZipFile vFileDetail, System.Collections.Generic.List<Model.Dpc9fileconvert> mlistdpc9);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetExchBooktype", ReplyAction="urn:UtilityService/GetExchBooktypeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetExchBooktypeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetExchBooktype();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Getsetupparam", ReplyAction="urn:UtilityService/GetsetupparamResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetsetupparamStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Getsetupparam();

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetMasterDetails", ReplyAction="urn:UtilityService/GetMasterDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetMasterDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMasterDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getFTDelMastExport", ReplyAction="urn:UtilityService/getFTDelMastExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getFTDelMastExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFTDelMastExport(int tnEntireclients, string tcClientcode, int tnIgnoreInternetclients, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFilepath, string tcFilename, System.DateTime tdTodaydate, int tnExportactiveclients, int tnMapclientacrossdealers, string tcExportdatafor, string tcFirmfilter, int tnCntDealermapping, int tnIgnoreprovider, int tnDealerHomapping, string OptionTyp, int tnOnlyFileexport, string tcVersionnumber, int tnOnlymodified, int tncodefilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Export", ReplyAction="urn:UtilityService/ExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Export(out string tcExportPaths, int tnEntireclients, string tcClientcode, int tnIgnoreInternetclients, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFilepath, string tcFilename, System.DateTime tdTodaydate, int tnExportactiveclients, int tnMapclientacrossdealers, string tcExportdatafor, string tcFirmfilter, int tnCntDealermapping, int tnIgnoreprovider, int tnDealerHomapping, string OptionTyp, int tnOnlyFileexport, string tcVersionnumber, int tnOnlymodified, int tncodefilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Exportsierra", ReplyAction="urn:UtilityService/ExportsierraResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ExportsierraStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        object Exportsierra(System.DateTime tdStartdate, System.DateTime tdEndDate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcOffsetaccount, int tnProductcode, string tcProducttype, string tcBackend, string tcXmlFilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getRelFTDelMastExport", ReplyAction="urn:UtilityService/getRelFTDelMastExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getRelFTDelMastExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getRelFTDelMastExport(System.DateTime tdTransactiondate, string tcFilepath, string tcFilename, string tcFirmfilter, int tnSurvFlag, int tnSurvOnoff, string Optiontyp);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SelectInvestorSegment", ReplyAction="urn:UtilityService/SelectInvestorSegmentResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/SelectInvestorSegmentStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SelectInvestorSegment();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/UpExportToDORLELIO", ReplyAction="urn:UtilityService/UpExportToDORLELIOResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/UpExportToDORLELIOStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile UpExportToDORLELIO(out string ocResult, out string ocFilename, string InvestorGroup, string Exchange, string Segment, string FromDate, string ToDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/UpExportFinacle", ReplyAction="urn:UtilityService/UpExportFinacleResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/UpExportFinacleStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile UpExportFinacle(out string ocResult, out string ocFilename1, out string ocFilename2, string Exchange, string TranDate, string ExpTranDate, string tcIgnoreOwnClient, string tcIgnoreExpiry);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/ImportFinacleresponce", ReplyAction="urn:UtilityService/ImportFinacleresponceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ImportFinacleresponceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ImportFinacleresponce(out Model.clsZipFile tcFailurefilename, string tcDebitfile, string tcCreditfile, string tcRecSeriescode, string tcPayseriescode, string tcExchange);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/InsertFinacleresimprecord", ReplyAction="urn:UtilityService/InsertFinacleresimprecordResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/InsertFinacleresimprecordStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string InsertFinacleresimprecord(string tcFilename, bool tlInsert);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/UpdateBorrowedFund", ReplyAction="urn:UtilityService/UpdateBorrowedFundResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/UpdateBorrowedFundStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateBorrowedFund(double tnBorrowFund, System.DateTime tdTranDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetBorrowedFund", ReplyAction="urn:UtilityService/UpGetBorrowedFundResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/UpGetBorrowedFundStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBorrowedFund(System.DateTime tdTranDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/UpGetFinacle", ReplyAction="urn:UtilityService/UpGetFinacleResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/UpGetFinacleStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile UpGetFinacle(out string ocResult, string Exchange, string TranDate, string ExpTranDate, string tcIgnoreOwnClient, string tcIgnoreExpiry);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getBankmaster", ReplyAction="urn:UtilityService/getBankmasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getBankmasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBankmaster(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/DeleteBankReco", ReplyAction="urn:UtilityService/DeleteBankRecoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/DeleteBankRecoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string DeleteBankReco(bool tlCMS, string FirmNumber, string Oowncode, string TransactionType, System.DateTime StartDate, System.DateTime EndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Productwiseledbal", ReplyAction="urn:UtilityService/ProductwiseledbalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ProductwiseledbalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Productwiseledbal(System.DateTime tdstartdate, System.DateTime tdEnddate, string tcClientcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getAgeViolation", ReplyAction="urn:UtilityService/getAgeViolationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getAgeViolationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAgeViolation(out string tcFileName, int tnAgeAbove);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getSaveAgeViolation", ReplyAction="urn:UtilityService/getSaveAgeViolationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getSaveAgeViolationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getSaveAgeViolation(string tcFileName);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Getcllist", ReplyAction="urn:UtilityService/GetcllistResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetcllistStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Getcllist();

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getSettle", ReplyAction="urn:UtilityService/getSettleResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getSettleStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettle();

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetClient", ReplyAction="urn:UtilityService/GetClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClient(System.DateTime startDate, System.DateTime endDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GenerateContract", ReplyAction="urn:UtilityService/GenerateContractResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GenerateContractStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GenerateContract(out System.Collections.Generic.List<string> VFilePaths, out string vXmlFilePath, out string datPath, out string VOpenPosFile, out string VFinanceBalFile, System.DateTime startDate, System.DateTime endDate, System.Collections.Generic.List<Model.getSettlementMaster> lstFinalSettle, System.Collections.Generic.List<Model.ContractFileGenerationSc> lstFinalClient, int tnIgnoreinstitution, int tnIgnoresubbroker, int tnPrintbouncedcontract, int tnOnlyfailures, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcDigitalprovider, string tcreportLoc, int tnOnlyEConfirm, string ReportLocation, int tnAnglselection, int tnGSTContract, int tnEnableclearcorp);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/derivativescontractPDF", ReplyAction="urn:UtilityService/derivativescontractPDFResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/derivativescontractPDFStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile derivativescontractPDF(out System.Collections.Generic.List<string> vXmlFileName, System.Collections.Generic.List<Model.getSettlementMaster> lstFinalClient, string tcClientfilter, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetCommodity", ReplyAction="urn:UtilityService/GetCommodityResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetCommodityStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        int GetCommodity(string tcFirmNumber);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getDerSett", ReplyAction="urn:UtilityService/getDerSettResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getDerSettStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDerSett(System.DateTime startDate, System.DateTime endDate, System.Collections.Generic.List<Model.getSettlementMaster> lstFinalSettle);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetDateRange", ReplyAction="urn:UtilityService/GetDateRangeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetDateRangeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDateRange(System.DateTime startDate, System.DateTime endDate);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getFirmNum", ReplyAction="urn:UtilityService/getFirmNumResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getFirmNumStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFirmNum();

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/delInactiveClient", ReplyAction="urn:UtilityService/delInactiveClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/delInactiveClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        int delInactiveClient(string FirmNum);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/delClientList", ReplyAction="urn:UtilityService/delClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/delClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string delClientList(string cClientCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getExchImpExchTurnover", ReplyAction="urn:UtilityService/getExchImpExchTurnoverResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getExchImpExchTurnoverStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchImpExchTurnover();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/ImportExchTurnover", ReplyAction="urn:UtilityService/ImportExchTurnoverResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ImportExchTurnoverStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ImportExchTurnover(string tcExchange, string tcFileName, System.DateTime tdDwnldDate, int tnFileType, string tcOperation, bool tcScriptFile);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getCBCodeForPrePrint", ReplyAction="urn:UtilityService/getCBCodeForPrePrintResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getCBCodeForPrePrintStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCBCodeForPrePrint();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SaveChequeSetup", ReplyAction="urn:UtilityService/SaveChequeSetupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/SaveChequeSetupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveChequeSetup(System.Collections.Generic.List<Model.PrePrintChequeSetupSC> lst, System.Collections.Generic.List<Model.PrePrintChequeSetupSC> lstBank, System.Collections.Generic.List<Model.PrePrintChequeSetupSC> lstBranch, bool isGlobalSetting);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getChequeSetup", ReplyAction="urn:UtilityService/getChequeSetupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getChequeSetupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getChequeSetup(out System.Collections.Generic.List<string> RoleButton, string tcBankCode, string tcBranchCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getCBCodeForPrePrintWin", ReplyAction="urn:UtilityService/getCBCodeForPrePrintWinResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getCBCodeForPrePrintWinStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCBCodeForPrePrintWin();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SaveChequeSetupWin", ReplyAction="urn:UtilityService/SaveChequeSetupWinResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/SaveChequeSetupWinStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveChequeSetupWin(PrePrintedChqWinSC lst, System.Collections.Generic.List<PrePrintedChqWinSC> lstBank, System.Collections.Generic.List<PrePrintedChqWinSC> lstBranch, bool ChkGlobalSetting);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getChequeSetupWin", ReplyAction="urn:UtilityService/getChequeSetupWinResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getChequeSetupWinStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getChequeSetupWin(out System.Collections.Generic.List<string> RoleButton, string tcBankCode, string tcBranchCode);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getExchangeBranchCode", ReplyAction="urn:UtilityService/getExchangeBranchCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getExchangeBranchCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchangeBranchCode();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getCommonContractSetup", ReplyAction="urn:UtilityService/getCommonContractSetupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getCommonContractSetupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCommonContractSetup(string tcExchCode, string tcBranchCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SaveCommonContractSetup", ReplyAction="urn:UtilityService/SaveCommonContractSetupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/SaveCommonContractSetupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveCommonContractSetup(System.Collections.Generic.List<Model.PrePrintedCommonContractSC> lst, System.Collections.Generic.List<Model.PrePrintedCommonContractSC> lstExch, System.Collections.Generic.List<Model.PrePrintedCommonContractSC> lstBranch, bool isMergeContractSetting);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SaveCommonContractNSDEXSetup", ReplyAction="urn:UtilityService/SaveCommonContractNSDEXSetupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/SaveCommonContractNSDEXSetupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveCommonContractNSDEXSetup(System.Collections.Generic.List<Model.PrePrintedCommonContractNCDEXSC> lst, System.Collections.Generic.List<Model.PrePrintedCommonContractNCDEXSC> lstExch, System.Collections.Generic.List<Model.PrePrintedCommonContractNCDEXSC> lstBranch, bool isMergeContractSetting);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SaveCommonContractCALTATRA", ReplyAction="urn:UtilityService/SaveCommonContractCALTATRAResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/SaveCommonContractCALTATRAStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveCommonContractCALTATRA(System.Collections.Generic.List<Model.PrePrintedCommonContractMCXSC> lst, System.Collections.Generic.List<Model.PrePrintedCommonContractMCXSC> lstExch, System.Collections.Generic.List<Model.PrePrintedCommonContractMCXSC> lstBranch, bool isMergeContractSetting);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getBranchCodeNSDX", ReplyAction="urn:UtilityService/getBranchCodeNSDXResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getBranchCodeNSDXStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchCodeNSDX();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getBranchCode", ReplyAction="urn:UtilityService/getBranchCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getBranchCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchCode();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getBranchCodeCash", ReplyAction="urn:UtilityService/getBranchCodeCashResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getBranchCodeCashStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchCodeCash();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getBillSetup", ReplyAction="urn:UtilityService/getBillSetupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getBillSetupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBillSetup(string tcExchCode, string tcBranchCode, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SaveBillSetup", ReplyAction="urn:UtilityService/SaveBillSetupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/SaveBillSetupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveBillSetup(System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lst, System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lstExch, System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lstBranch, bool isGlobalSetting);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SaveBillSetupCash", ReplyAction="urn:UtilityService/SaveBillSetupCashResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/SaveBillSetupCashStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveBillSetupCash(System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lst, System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lstExch, System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lstBranch, bool isGlobalSetting);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/TransferNseBooktype", ReplyAction="urn:UtilityService/TransferNseBooktypeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/TransferNseBooktypeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string TransferNseBooktype(out System.Collections.Generic.List<Model.BookTypeTransfer> lstBSEScripDet, string tcFilename, string tcExch, string tcExchOperation, int tnCorporateaction, string OptionName, string tcBooktype, System.DateTime dtTrans, string tcSegment);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/BSENseScripcreation", ReplyAction="urn:UtilityService/BSENseScripcreationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/BSENseScripcreationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile BSENseScripcreation(string tcBSEFilename, string tcNSEfilename, string OptionName, System.DateTime dtTransDate, string tcBseNsecombinefile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getLockDetail", ReplyAction="urn:UtilityService/getLockDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getLockDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getLockDetail(System.DateTime tdFrom, System.DateTime tdTo, string Optionname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/updateLockUnlock", ReplyAction="urn:UtilityService/updateLockUnlockResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/updateLockUnlockStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string updateLockUnlock(string tcLockUnlockfile, int chkDinCrit, System.DateTime dtCBRec, System.DateTime dtCBPay, System.DateTime DtJouEntry);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getMemberShipCode", ReplyAction="urn:UtilityService/getMemberShipCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getMemberShipCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMemberShipCode(string tcExchange,ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getPortfolioProduct", ReplyAction="urn:UtilityService/getPortfolioProductResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getPortfolioProductStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPortfolioProduct();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getPortfolioexport", ReplyAction="urn:UtilityService/getPortfolioexportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getPortfolioexportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPortfolioexport(out Model.clsZipFile _FileExport, System.DateTime tdStartDate, System.DateTime tdEndDate, string tcClientFilter, string tcSegment, int tnAngleSelection, bool ShowDataGrid, int tnEntireProduct, string tcProduct, int tnTerminalExport, int tnOnlynbfc, int tnEntirebranch, string tcBranchfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getMilesClientListTable", ReplyAction="urn:UtilityService/getMilesClientListTableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getMilesClientListTableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMilesClientListTable(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter, int tnOnlynbfc);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/TransferMaxPosLmt", ReplyAction="urn:UtilityService/TransferMaxPosLmtResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/TransferMaxPosLmtStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string TransferMaxPosLmt(string tcFileName, string tcFirm);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetFirmListForMaxPos", ReplyAction="urn:UtilityService/GetFirmListForMaxPosResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetFirmListForMaxPosStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFirmListForMaxPos();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/InsertSebipayout", ReplyAction="urn:UtilityService/InsertSebipayoutResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/InsertSebipayoutStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string InsertSebipayout(Model.DelSebiPayout listSeb);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/UpdateInterestRate", ReplyAction="urn:UtilityService/UpdateInterestRateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/UpdateInterestRateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateInterestRate(string tcFilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/CompanyIssueDetails", ReplyAction="urn:UtilityService/CompanyIssueDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/CompanyIssueDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CompanyIssueDetails(System.Collections.Generic.List<Model.ScripIssueSizeSC> lstCompIssueDet, string tcExchangeCode, string tcMainfilename, long lnFilesize);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/companyIssueSizeforNSE", ReplyAction="urn:UtilityService/companyIssueSizeforNSEResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/companyIssueSizeforNSEStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile companyIssueSizeforNSE(string tcfilename, string tcExchangeCode, string tcMainfilename, long lnFilesize);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/FOGetExchList", ReplyAction="urn:UtilityService/FOGetExchListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/FOGetExchListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FOGetExchList();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetFOContractMultiplier", ReplyAction="urn:UtilityService/GetFOContractMultiplierResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetFOContractMultiplierStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetFOContractMultiplier(string tcfilename, string tcExchangecode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/UpdateFirmName", ReplyAction="urn:UtilityService/UpdateFirmNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/UpdateFirmNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateFirmName(string tcoldfirmname, string tcnewfirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/RoleCheckforChangeFirm", ReplyAction="urn:UtilityService/RoleCheckforChangeFirmResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/RoleCheckforChangeFirmStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<string> RoleCheckforChangeFirm(out System.Collections.Generic.List<string> RoleButton, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetClientAnnexure", ReplyAction="urn:UtilityService/GetClientAnnexureResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetClientAnnexureStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientAnnexure(string tcExchange);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getFirmDetails", ReplyAction="urn:UtilityService/getFirmDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getFirmDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFirmDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SaveRakshakDetails", ReplyAction="urn:UtilityService/SaveRakshakDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/SaveRakshakDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SaveRakshakDetails(System.Collections.Generic.List<Model.RakshakActSC> lstRakshak);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetObreTroLienDetails", ReplyAction="urn:UtilityService/GetObreTroLienDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetObreTroLienDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetObreTroLienDetails(string tcFilename, string OptionName, System.DateTime dtTrans, string tcpledgeedpid, string tcpledgeedpcode, int lnclearingtype);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetAutoStrikemodification", ReplyAction="urn:UtilityService/GetAutoStrikemodificationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetAutoStrikemodificationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetAutoStrikemodification(System.DateTime tdTransactiondate, string tcExistingpositionfile, string tcAdjustedpositionfile, string tcSymbol, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcParentbroker);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/NseAuctionFileTransfer", ReplyAction="urn:UtilityService/NseAuctionFileTransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/NseAuctionFileTransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile NseAuctionFileTransfer(out string tcFileName, out System.DateTime opdate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcAuctionfile, string tcReportfile, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, double tnPenaltyamount, int tnCsvfile, int tnFtpfileselection, double tnSttcharges, int tnAddDollar, string tcFobgfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/BseAuctionFileTransfer", ReplyAction="urn:UtilityService/BseAuctionFileTransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/BseAuctionFileTransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile BseAuctionFileTransfer(out System.DateTime opdate, out string tcFileName, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcAuctionfile, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, int tnSelfAuction, int tnAutobreakup, int tnChargeServicetax, int tnAspermarkup, int tnAddDollar);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getReversepaymentdet", ReplyAction="urn:UtilityService/getReversepaymentdetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getReversepaymentdetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getReversepaymentdet(string tcPaymentfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/ExportReversepayment", ReplyAction="urn:UtilityService/ExportReversepaymentResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ExportReversepaymentStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportReversepayment(string tcPaymentfile, string tcDebitAc, string tcJvseriescode, string tcReceiptseriescode, System.DateTime tdTransactiondate, System.DateTime tdJvdate, string tcJvnarrationcode, string tcJvnarration1, string tcJvnarration2, string tcJvnarration3, string tcJvnarration4, System.DateTime tdRecdate, string tcRecNarrationcode, string tcRecnarration1, string tcRecnarration2, string tcRecnarration3, string tcRecnarration4);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetMasterdet", ReplyAction="urn:UtilityService/GetMasterdetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetMasterdetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMasterdet();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Updatereversalpayreq", ReplyAction="urn:UtilityService/UpdatereversalpayreqResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/UpdatereversalpayreqStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string Updatereversalpayreq(string tcPaymentreversal);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetDealerclmapping", ReplyAction="urn:UtilityService/GetDealerclmappingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetDealerclmappingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDealerclmapping(Model.ClientDealerMappingParamSC mMappingParamSC);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/InvclientParticipantcode", ReplyAction="urn:UtilityService/InvclientParticipantcodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/InvclientParticipantcodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile InvclientParticipantcode(out string tcProductfile, string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreProvider);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/InvautoSqroffenabled", ReplyAction="urn:UtilityService/InvautoSqroffenabledResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/InvautoSqroffenabledStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile InvautoSqroffenabled(out string tcProductfile, string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreProvider);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Invclientsegmentenabled", ReplyAction="urn:UtilityService/InvclientsegmentenabledResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/InvclientsegmentenabledStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Invclientsegmentenabled(out string tcProductfile, string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlymodified, int tnIgnoreprovider, int tnIncludeIPO);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/btstinfo", ReplyAction="urn:UtilityService/btstinfoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/btstinfoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile btstinfo(out string tcbtstfile, string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirm, bool tlOmnesysfile, int tnIgnoreProvider);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Nowinactiveclient", ReplyAction="urn:UtilityService/NowinactiveclientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/NowinactiveclientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Nowinactiveclient(out string tcActivefile, out string tcInactiveclient, string tcFilepath, int tnIgnorefirm, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, bool tlOmnesysfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Nowclearassign", ReplyAction="urn:UtilityService/NowclearassignResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/NowclearassignStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Nowclearassign(out string tcNowclexchange, string tcFilepath, int tnIgnorefirm, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAcrossdealer, bool tlOmnesysfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getDelBill", ReplyAction="urn:UtilityService/getDelBillResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getDelBillStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDelBill(System.DateTime tdStartdate, System.DateTime tdEnddate, string Option);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/ExpDelDetails", ReplyAction="urn:UtilityService/ExpDelDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ExpDelDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExpDelDetails(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName, System.DateTime tdStartdate, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/ExportClientAsianFiles", ReplyAction="urn:UtilityService/ExportClientAsianFilesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ExportClientAsianFilesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportClientAsianFiles(Model.ClientDealerMappingParamSC mMappingParamSC);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getBTSTDetails", ReplyAction="urn:UtilityService/getBTSTDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getBTSTDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> getBTSTDetails(Model.ClientDealerMappingParamSC mMappingParamSC);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetFTDealerMasters", ReplyAction="urn:UtilityService/GetFTDealerMastersResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetFTDealerMastersStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFTDealerMasters();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetCreditDetailsMaster", ReplyAction="urn:UtilityService/GetCreditDetailsMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetCreditDetailsMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetCreditDetailsMaster();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/ExportCreditDetails", ReplyAction="urn:UtilityService/ExportCreditDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ExportCreditDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportCreditDetails(Model.CreditDetailsParam mMappingParamSC, string tcOption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getMarketRate", ReplyAction="urn:UtilityService/getMarketRateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getMarketRateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMarketRate(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcScripfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/UpdateCheckSQL", ReplyAction="urn:UtilityService/UpdateCheckSQLResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/UpdateCheckSQLStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateCheckSQL(int CheckAccountGroup, int CheckAccount);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getClientlisttable", ReplyAction="urn:UtilityService/getClientlisttableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getClientlisttableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getUnregisteredSubBrokDetails", ReplyAction="urn:UtilityService/getUnregisteredSubBrokDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getUnregisteredSubBrokDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getUnregisteredSubBrokDetails(string Clientcode, System.DateTime ldStartDate, System.DateTime ldEndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/SaveUnRegiSubBrok", ReplyAction="urn:UtilityService/SaveUnRegiSubBrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/SaveUnRegiSubBrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SaveUnRegiSubBrok(out string tcOutputfile, out Model.clsZipFile SaveFile, System.DateTime tdStartdate, System.DateTime tdEndDate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcOffsetaccount, int tnProductcode, string tcProducttype, string tcBackend, string tcXmlFilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetDetailsforBankRecFile", ReplyAction="urn:UtilityService/GetDetailsforBankRecFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetDetailsforBankRecFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDetailsforBankRecFile();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/AddLicenseAct", ReplyAction="urn:UtilityService/AddLicenseActResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/AddLicenseActStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string AddLicenseAct(string lcFileName, string tcOption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetManualSpanJVDet", ReplyAction="urn:UtilityService/GetManualSpanJVDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetManualSpanJVDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetManualSpanJVDet(System.Collections.Generic.List<Model.getExchangemaster> lstExchange, System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, string tcSeriescode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcSpecialjv, string tcOffsetaccount, int tnOnlyothershort);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetClientPldgeDetails", ReplyAction="urn:UtilityService/GetClientPldgeDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetClientPldgeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientPldgeDetails(out string lcXmlFileName, System.DateTime tdTransdate, System.DateTime tdMarketdate, int tnExchangepledge);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/ExportExcPledgeScrip", ReplyAction="urn:UtilityService/ExportExcPledgeScripResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ExportExcPledgeScripStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportExcPledgeScrip(System.DateTime tdTransactiondate, string tcXmlFile, string tcExchangecode, string tcOperation, out Model.clsZipFile vFileDetail);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getSeriesMaster", ReplyAction="urn:UtilityService/getSeriesMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getSeriesMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSeriesMaster();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetFundsTransferDet", ReplyAction="urn:UtilityService/GetFundsTransferDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetFundsTransferDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFundsTransferDet(string tcFiletouse, int tnchkClientbocode, string tcFilepath, string tcPySeriescode, string tcPySeriestag, string tcReSeriescode, string tcReSeriestag, string tcJvSeriescode, string tcJvSeriestag, System.DateTime dtTransactiondate, string tcExchange, int tnPurpose);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetGstDetails", ReplyAction="urn:UtilityService/GetGstDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetGstDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetGstDetails(string tcExchange, System.DateTime tdTransDate, System.DateTime tdStartDate, System.DateTime tdEndDate, string tcoptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Expscsigstdet", ReplyAction="urn:UtilityService/ExpscsigstdetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ExpscsigstdetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Expscsigstdet(System.DateTime tdStarddate, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getClientAdhocDtls", ReplyAction="urn:UtilityService/getClientAdhocDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getClientAdhocDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientAdhocDtls(System.DateTime tdStarddate, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/GetBankReceiptData", ReplyAction="urn:UtilityService/GetBankReceiptDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/GetBankReceiptDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBankReceiptData(out string tcFiletoimport, out Model.clsZipFile loReversalfile, string tcFileName, int tnAngleselection, Model.BankRecFileSC obj);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getReceiptEntryMovement", ReplyAction="urn:UtilityService/getReceiptEntryMovementResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getReceiptEntryMovementStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getReceiptEntryMovement(string vClientCode, out string vFileName);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/setReceiptEntryMovement", ReplyAction="urn:UtilityService/setReceiptEntryMovementResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/setReceiptEntryMovementStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        bool setReceiptEntryMovement(string vReceiptSpanXmlFile, string vClientCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/FTMobileTrading", ReplyAction="urn:UtilityService/FTMobileTradingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/FTMobileTradingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FTMobileTrading(out Model.clsZipFile lozip, Model.FTMobileTrading _Ftmobiletrading, string tcFirmfilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcVersioncontrol, int tnConverttoonline, int tnOnlymodified);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/ipofileexp", ReplyAction="urn:UtilityService/ipofileexpResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/ipofileexpStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ipofileexp(System.DateTime tdStartdate, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getpaymentrecpt", ReplyAction="urn:UtilityService/getpaymentrecptResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getpaymentrecptStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getpaymentrecpt(string tcClientcode, System.DateTime tdEnddate, out string vFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getDividendReco", ReplyAction="urn:UtilityService/getDividendRecoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getDividendRecoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDividendReco(string tcClientcode, System.DateTime tdUptoDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/physicalflag", ReplyAction="urn:UtilityService/physicalflagResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/physicalflagStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile physicalflag(string tcFilename, string tcMainFilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/dealer2fapsw", ReplyAction="urn:UtilityService/dealer2fapswResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/dealer2fapswStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile dealer2fapsw(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlyactiveclient, out Model.clsZipFile tcdealerfile, string tcVersionnumber, bool tlOmnesysfile, string tcfilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/updatepaymententries", ReplyAction="urn:UtilityService/updatepaymententriesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/updatepaymententriesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile updatepaymententries(string tcxmlfilename, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, string tcReceiptseriescode, string tcbankcode, string tcChequenumber, out string vFileName, out string tcRecfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/UpdateDormantAcc", ReplyAction="urn:UtilityService/UpdateDormantAccResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/UpdateDormantAccStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateDormantAcc(string tcDormantAccfile, bool tldormant, string tcRemark);

        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/Offlinenettoonline", ReplyAction="urn:ImportService/OfflinenettoonlineResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/OfflinenettoonlineStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> Offlinenettoonline(out Model.clsZipFile lozip, Model.FTMobileTrading _Ftmobiletrading, string tcFirmfilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcVersioncontrol, int tnConverttoonline, int tnOnlymodified, int tcTempid, string tcFilename, int tcTempid2, int tcTempid3);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/importSegregationalloresponse", ReplyAction="urn:UtilityService/importSegregationalloresponseResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/importSegregationalloresponseStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string importSegregationalloresponse(string tcCCcode, System.DateTime tdTransactiondate, string tcFilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:UtilityService/getCCLookup", ReplyAction="urn:UtilityService/getCCLookupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:UtilityService/getCCLookupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCCLookup();

    }
}
