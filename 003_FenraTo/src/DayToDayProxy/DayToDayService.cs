namespace FenraTo.DayToDayProxy {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="DayToDayProxy.DayToDayService")]
    public interface DayToDayService {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/RefreshNBFCValSc", ReplyAction="urn:DayToDayService/RefreshNBFCValScResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/RefreshNBFCValScStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile RefreshNBFCValSc(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/NBFCDataSave", ReplyAction="urn:DayToDayService/NBFCDataSaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/NBFCDataSaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string NBFCDataSave(string XmlFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getStrikePriceDtls", ReplyAction="urn:DayToDayService/getStrikePriceDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getStrikePriceDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStrikePriceDtls(string tcExchangeCode, string tcBookType, int tnSettlement, string tcCompCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/RefreshStrikePrice", ReplyAction="urn:DayToDayService/RefreshStrikePriceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/RefreshStrikePriceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile RefreshStrikePrice(out System.Collections.Generic.List<string> RoleButton, int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, string tcNotionalfilter, bool tlIncludebf, bool tlOptionsatprevclose);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getClientAngle", ReplyAction="urn:DayToDayService/getClientAngleResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getClientAngleStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientAngle(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, string tcNotionalfilter, bool tlIncludebf, bool tlOptionsatprevclose);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveStrikePrice", ReplyAction="urn:DayToDayService/SaveStrikePriceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveStrikePriceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveStrikePrice(System.DateTime tdTransactiondate, string tXmlFilename, double tnBonusmultiplier, double tnReductionvalue, string tcExchangeOperation, double tnHavalarate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getScripDemerger", ReplyAction="urn:DayToDayService/getScripDemergerResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getScripDemergerStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getScripDemerger(System.Collections.Generic.List<Model.BonusallocationSC> mList, string tcScripcode, string tcExchange, string tcBooktypecode, int tnSettlement, System.DateTime tdUptodt, bool tlMaincompanyclosure, bool tlPoastock, bool tlOnlyPOA);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getScripDemergerSave", ReplyAction="urn:DayToDayService/getScripDemergerSaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getScripDemergerSaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getScripDemergerSave(System.DateTime tdUpdate, string tcExchcode, string tcBooktypecode, string tcTranBooktypecode, int tnSettlement, string tcScripcode, string tcXmlfile, int tnMaincompanyclose, string tcPOABooktypecode, bool tlPoastock, System.DateTime tdEntrydate, bool tlOnlyPoastock, int tnOpensettlement, System.DateTime tdPOADate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetChangeExecdateDet", ReplyAction="urn:DayToDayService/GetChangeExecdateDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetChangeExecdateDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetChangeExecdateDet(string tcDepository, string tcExchangecode, int tnEntireserialno, long tnStartserialno, long tnEndserialno, System.DateTime tdOldExecutiondate, int tnOnlybentoclient, int tnPledgeinstruction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveChangeExecDate", ReplyAction="urn:DayToDayService/SaveChangeExecDateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveChangeExecDateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        bool SaveChangeExecDate(System.DateTime tdNewExecutiondate, string FileName, int tnPledgeinstruction, string tcOptionType, string tcCurrentstatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDeleteStockTransfer", ReplyAction="urn:DayToDayService/getDeleteStockTransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDeleteStockTransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDeleteStockTransfer(int nAngleselection, string cDematsettlementfilter, System.DateTime dStartdate, System.DateTime dEnddate, string cScripfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/setDeleteStockTransfer", ReplyAction="urn:DayToDayService/setDeleteStockTransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/setDeleteStockTransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string setDeleteStockTransfer(string cTradexmlfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/saveSEBIMtfOTP", ReplyAction="urn:DayToDayService/saveSEBIMtfOTPResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/saveSEBIMtfOTPStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string saveSEBIMtfOTP(string cTradexmlfile, string tcMachineIP, string tcDoneAt);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SavePooltoPooltransfer", ReplyAction="urn:DayToDayService/SavePooltoPooltransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SavePooltoPooltransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SavePooltoPooltransfer(string tcXmlFilename, System.DateTime tdExecutiondate, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getPledgeChargesDetail", ReplyAction="urn:DayToDayService/getPledgeChargesDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getPledgeChargesDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPledgeChargesDetail(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ExProcPldgeeCharges", ReplyAction="urn:DayToDayService/ExProcPldgeeChargesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ExProcPldgeeChargesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExProcPldgeeCharges(Model.WriteOffExProcParam vGetWriteOffExProcExeParm);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDepository", ReplyAction="urn:DayToDayService/getDepositoryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDepositoryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getDepository(string Dpcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getSEBQtrlySummary", ReplyAction="urn:DayToDayService/getSEBQtrlySummaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getSEBQtrlySummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSEBQtrlySummary(int tnConsiderassettle, int tnIgnoreinstitution, int tnIgnoreSubbroker, int tnIgnoreclientwithzero);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getTurnoverChargesDetails", ReplyAction="urn:DayToDayService/getTurnoverChargesDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getTurnoverChargesDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getTurnoverChargesDetails(string tcOption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getTurnoChargesRefundDetails", ReplyAction="urn:DayToDayService/getTurnoChargesRefundDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getTurnoChargesRefundDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getTurnoChargesRefundDetails(out string tcOutputfile, out Model.clsZipFile SaveFile, out string jvSaveFileMsg, out string jvFileSave, out string dpFileSave, out string CsvFileName, Model.getTurnChargesRefund TurnChargesRefund);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getProductFOBrokerage", ReplyAction="urn:DayToDayService/getProductFOBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getProductFOBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getProductFOBrokerage(Model.getTurnChargesRefund TurnChargesRefund);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getBranchList", ReplyAction="urn:DayToDayService/getBranchListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getBranchListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchList();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getClientList", ReplyAction="urn:DayToDayService/getClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientList(string ClientName, string BranchCode);

        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getClient", ReplyAction="urn:DayToDayService/getClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClient(out string ClientExistMessage, out string TransDateCheck, string ClientCode, string BranchCode, string OptionCalled);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDPCodes", ReplyAction="urn:DayToDayService/getDPCodesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDPCodesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDPCodes(string ClientCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDeliveryRequest", ReplyAction="urn:DayToDayService/getDeliveryRequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDeliveryRequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDeliveryRequest(string ClientCode, System.DateTime transactiondate, string PanNumber, int tnEntirerefno, string tcReferencenumber);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/InsertUpdateDeliveryRequest", ReplyAction="urn:DayToDayService/InsertUpdateDeliveryRequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/InsertUpdateDeliveryRequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string InsertUpdateDeliveryRequest(byte[] deliveryParameter, Model.DeliveryRequestEntity deliveryRequest);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getSecuritytoNBFC", ReplyAction="urn:DayToDayService/getSecuritytoNBFCResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getSecuritytoNBFCStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSecuritytoNBFC(Model.ModNBFCtoSecurities nbfc);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getInterMktShort", ReplyAction="urn:DayToDayService/getInterMktShortResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getInterMktShortStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInterMktShort(out System.Collections.Generic.List<string> RoleButton, string SettlementFilter, string Exchange, string BookType, int Settlement);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ExportIntMktShort", ReplyAction="urn:DayToDayService/ExportIntMktShortResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ExportIntMktShortStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportIntMktShort(string FileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getipoallocation", ReplyAction="urn:DayToDayService/getipoallocationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getipoallocationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getipoallocation(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDp29file, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, bool IsNsdl, int IsDP28file);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/saveipoalloc", ReplyAction="urn:DayToDayService/saveipoallocResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/saveipoallocStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string saveipoalloc(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcScripcode, string tcXmlFile, System.DateTime tdTransactiondt, double tnMarketrate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/mtfstockmovement", ReplyAction="urn:DayToDayService/mtfstockmovementResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/mtfstockmovementStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile mtfstockmovement(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcClientfilter, string tcCalledFor);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getCompanyList", ReplyAction="urn:DayToDayService/getCompanyListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getCompanyListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCompanyList(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getCustodialTradesPOARequest", ReplyAction="urn:DayToDayService/getCustodialTradesPOARequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getCustodialTradesPOARequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCustodialTradesPOARequest(System.DateTime dPOADate, string cScripfilter, System.DateTime tdFinancedate, string cCutOffTime, string OptionName, System.Nullable<System.DateTime> dEndDate, string vExchangeCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/setCustodialTradesPOARequest", ReplyAction="urn:DayToDayService/setCustodialTradesPOARequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/setCustodialTradesPOARequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string setCustodialTradesPOARequest(string tcPoaxmlfile, System.DateTime tdPoadate, System.Nullable<System.DateTime> dEndDate, string cCutOffTime, bool IsNonPOA);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/setOfferForSaleRequest", ReplyAction="urn:DayToDayService/setOfferForSaleRequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/setOfferForSaleRequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile setOfferForSaleRequest(string tcPoaxmlfile, System.DateTime tdPoadate, string vExchangeCode, string vOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetExchangeList", ReplyAction="urn:DayToDayService/GetExchangeListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetExchangeListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetExchangeList(string mFilterString, string vOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetPOADivAllocation", ReplyAction="urn:DayToDayService/GetPOADivAllocationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetPOADivAllocationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetPOADivAllocation(System.Collections.Generic.List<Model.BeneficiaryDivAllocationSC> mList, string tcScripcode, System.DateTime tdRecorddate, double tnRatepershare, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/CheckSoftwareInstalled", ReplyAction="urn:DayToDayService/CheckSoftwareInstalledResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/CheckSoftwareInstalledStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.tblld> CheckSoftwareInstalled(out string IsSoftwareUsed);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SavePoaDivalloc", ReplyAction="urn:DayToDayService/SavePoaDivallocResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SavePoaDivallocStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SavePoaDivalloc(string tcXmlFile, System.DateTime tdRecorddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/OfferForSellExport", ReplyAction="urn:DayToDayService/OfferForSellExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/OfferForSellExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile OfferForSellExport(System.DateTime dPOADate, string cScripfilter, string vExchangeCode, string vExchangeOperation, out Model.clsZipFile ExportDataView);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/NonEligibleScrips", ReplyAction="urn:DayToDayService/NonEligibleScripsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/NonEligibleScripsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile NonEligibleScrips(out string tcOutputfile, out Model.clsZipFile vFileDetail, int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnOdinfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ExProcTurnbrokrestoremktproc", ReplyAction="urn:DayToDayService/ExProcTurnbrokrestoremktprocResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ExProcTurnbrokrestoremktprocStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExProcTurnbrokrestoremktproc(string tcOption, string tcxmlfile, System.DateTime tdTrandate, int tnOptionpremiumcheck, int tnIgnorecustodiantrad, int tnManualoverride, int tnOnlyInst, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/setLotbrok", ReplyAction="urn:DayToDayService/setLotbrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/setLotbrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string setLotbrok(string tcXmlfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getLotbrok", ReplyAction="urn:DayToDayService/getLotbrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getLotbrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getLotbrok(string tcXmlfile, double tnBrokerageamount);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getProduct", ReplyAction="urn:DayToDayService/getProductResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getProductStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getProduct();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getBulkbrokeragedet", ReplyAction="urn:DayToDayService/getBulkbrokeragedetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getBulkbrokeragedetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBulkbrokeragedet(string tcXmlfilename, double tnBrokerage, string tcBroktype, string tcOptionname, string tcBrokcode, System.DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/UpdateBulkbrokerage", ReplyAction="urn:DayToDayService/UpdateBulkbrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/UpdateBulkbrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateBulkbrokerage(string tcXmlfilename, System.DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getSebiMtfSqrOff", ReplyAction="urn:DayToDayService/getSebiMtfSqrOffResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getSebiMtfSqrOffStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSebiMtfSqrOff(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, System.DateTime tdLedgerdate, int tnOnlyproductcr, string OptionName, int tnMtfvalfactor, double tnManualvalfactor, System.DateTime tdPreviousDt);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getiopallocation", ReplyAction="urn:DayToDayService/getiopallocationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getiopallocationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getiopallocation(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDp29file, System.DateTime tdTransactiondate, string tcFilepath, string tcBooktype, string tcExchangeOperation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/saveiopalloc", ReplyAction="urn:DayToDayService/saveiopallocResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/saveiopallocStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string saveiopalloc(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcScripcode, string tcXmlFile, System.DateTime tdTransactiondt, double tnMarketrate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getNoDeliveryInformation", ReplyAction="urn:DayToDayService/getNoDeliveryInformationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getNoDeliveryInformationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNoDeliveryInformation(out System.Collections.Generic.List<string> RoleButton, string SettlementFilter, string OptionName, string FilterString);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/setSebiMtfSqrOff", ReplyAction="urn:DayToDayService/setSebiMtfSqrOffResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/setSebiMtfSqrOffStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile setSebiMtfSqrOff(string tcFileName, string tcExchangecode, string tcBooktypecode, string tcExchangeOperation, string tcBooktype, string tcProducttype, System.DateTime tdTransactiondate, int tnSettlement, int tnProductcode, string tcSqExchangecode, string tcSqExchangeOperation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetXMLFileName", ReplyAction="urn:DayToDayService/GetXMLFileNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetXMLFileNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetXMLFileName(string FileName, string RateOfAmount, string FilterCriteria);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getClientlisttable", ReplyAction="urn:DayToDayService/getClientlisttableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getClientlisttableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientlisttable(string tcCashstring, string tcFostring, int tnclientcodeAngle, int tnScripCodeAngle, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ShortageAllocation", ReplyAction="urn:DayToDayService/ShortageAllocationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ShortageAllocationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ShortageAllocation(out System.Collections.Generic.List<string> RoleButton, string SettlementFilter, string Exchange, string BookType, int Settlement, int AllowReduction, string InternalCode, string tcProductfilter, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetShortageXMLFile", ReplyAction="urn:DayToDayService/GetShortageXMLFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetShortageXMLFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetShortageXMLFile(string FileName, string FilePath, string FilterCriteria, string tcInternalcode, System.DateTime tdPayoutdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetInternalCode", ReplyAction="urn:DayToDayService/GetInternalCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetInternalCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetInternalCode(string InternalCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/YesBank", ReplyAction="urn:DayToDayService/YesBankResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/YesBankStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile YesBank(string FileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getAccountNumber", ReplyAction="urn:DayToDayService/getAccountNumberResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getAccountNumberStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAccountNumber(string ClientCode, string AccountNumber, string tcOptionType, out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetClientCode", ReplyAction="urn:DayToDayService/GetClientCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetClientCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientCode();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetNarrationCode", ReplyAction="urn:DayToDayService/GetNarrationCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetNarrationCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetNarrationCode();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/YesBankAdd", ReplyAction="urn:DayToDayService/YesBankAddResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/YesBankAddStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile YesBankAdd(out string tcVoucherfile, out Model.clsZipFile vFileDetail, string fileName, string tcYesbankXmlfile, System.DateTime tdVoucherdate, string tcSeriescode, string tcSeriestag, string Narration1, string Narration2, string Narration3, string Narration4, string tcCashbankcode, string tcExchangecode, string tcFilepath, string tcYesbankcode, System.DateTime tdShortDate, string OptionName, int tnPurpose);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/AtomYesBankAdd", ReplyAction="urn:DayToDayService/AtomYesBankAddResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/AtomYesBankAddStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile AtomYesBankAdd(out string tcVoucherfile, out Model.clsZipFile vFileDetail, string fileName, string tcYesbankXmlfile, string tdVoucherdate, string tcSeriescode, string tcSeriestag, string Narration1, string Narration2, string Narration3, string Narration4, string tcCashbankcode, string tcExchangecode, string tcFilepath, string tcYesbankcode, System.DateTime tdShortDate, string OptionName, int tnPurpose);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetYesBankImage", ReplyAction="urn:DayToDayService/GetYesBankImageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetYesBankImageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetYesBankImage(string ImageName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/AtomBankAdd", ReplyAction="urn:DayToDayService/AtomBankAddResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/AtomBankAddStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile AtomBankAdd(string tcAtombankXmlfile, string BranchCode, int tnThirdpartycollection, string tcThirdPartyaccount);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/PaymentImportData", ReplyAction="urn:DayToDayService/PaymentImportDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/PaymentImportDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile PaymentImportData(string tcAtombankXmlfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/PaymentCheckerMaker", ReplyAction="urn:DayToDayService/PaymentCheckerMakerResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/PaymentCheckerMakerStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile PaymentCheckerMaker(System.DateTime tdEffectiveDate, System.DateTime tdLastDate, int IncludeFO, int ThisrPartyCheque, string OptioName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/PaymentCheckerMakerSave", ReplyAction="urn:DayToDayService/PaymentCheckerMakerSaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/PaymentCheckerMakerSaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string PaymentCheckerMakerSave(string FileName, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/PaymentCheckerMakerDelete", ReplyAction="urn:DayToDayService/PaymentCheckerMakerDeleteResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/PaymentCheckerMakerDeleteStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string PaymentCheckerMakerDelete(System.Collections.Generic.List<string> VouchrNumber);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getAccruedrealized", ReplyAction="urn:DayToDayService/getAccruedrealizedResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getAccruedrealizedStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAccruedrealized(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcDatacriteria, string tcExchangeoperation, int tnDifference, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/UpdateOmgeoBl", ReplyAction="urn:DayToDayService/UpdateOmgeoBlResponse")]
        string UpdateOmgeoBl(System.Collections.Generic.List<Model.Institutionalsumm> mList, System.DateTime tdTransactionDate, int tnMenuUniqueID);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetsearchClient", ReplyAction="urn:DayToDayService/GetsearchClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetsearchClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetsearchClient(string tcFirmnumber, string tcFiltercond, string tcBranchFilter, string tcSubstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Getmaster", ReplyAction="urn:DayToDayService/GetmasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetmasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Getmaster(string tcMainstring, string tcstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetDivallocationDet", ReplyAction="urn:DayToDayService/GetDivallocationDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetDivallocationDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDivallocationDet(System.Collections.Generic.List<Model.BeneficiaryDivAllocationSC> mList, string tcScripcode, System.DateTime tdTransactiondt, double tnRatepershare, int tnDebitqtyforDiv, bool tlAllocatebyqty, string tcScripxmlfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ExportJVfordivallocation", ReplyAction="urn:DayToDayService/ExportJVfordivallocationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ExportJVfordivallocationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportJVfordivallocation(string tcXmlfilename, string tcScripcode, string tcScripname, string tcJvnumber, int tnUseseries, string tcDebitaccode, string tcExchCode, string tcNarraion1, string tcNarraion2, string tcNarraion3, string tcNarraion4, string tcSeriscode, string tcSeriestag, System.DateTime tdUpdatedt, System.DateTime tdJvDate, int tnMarkDebitqty, double tnRatepershare, bool tbBeneficiarydiv, bool lbScripimport, string tcTdsaccount, double tnTdsrate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetLastseriesno", ReplyAction="urn:DayToDayService/GetLastseriesnoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetLastseriesnoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetLastseriesno(string tcSeriescode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDivPoolAlloc", ReplyAction="urn:DayToDayService/getDivPoolAllocResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDivPoolAllocStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDivPoolAlloc(string tcScripcode, System.DateTime tdTransactiondt, double tnRatepershare, System.DateTime tdEnddate, string tcScripxmlfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getLockstate", ReplyAction="urn:DayToDayService/getLockstateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getLockstateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        int getLockstate(System.DateTime tdJvdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/POAPayinDetails", ReplyAction="urn:DayToDayService/POAPayinDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/POAPayinDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile POAPayinDetails(System.DateTime TranDate, string tcOption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getcompaylist", ReplyAction="urn:DayToDayService/getcompaylistResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getcompaylistStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getcompaylist(int tnAngleselection, System.DateTime tdTransaction, string tcMainstring, string tcSubstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/poatomarketinstruction", ReplyAction="urn:DayToDayService/poatomarketinstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/poatomarketinstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile poatomarketinstruction(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdPoadate, string tcDpid, int tnProductpickup, string tcDepository, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorenbfcfirm, string tcNbfcFirmnumber, int tnOnlylasclient, int tnSpicepoa, int tnCheckholding, int multiDP, string tcResponseFile, int tnPoainNbfc, string tcSecuritiesFirmnumber, string OptionName, int tnOfferforbuy, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcOperation, int tnIgnoreSpanclient, System.DateTime tdTransactiondate, string tcScripfilter, string tcPoadpid, string tcPoadpcode, int tnOnlyFinance, System.DateTime tdFinancedate, int tnUseallPoaid, string tcEarlyPayinsettlement, int tnNonpoastocks, int tnUsedeemedpayin, int tnUseonlyunpledge, int tnChecksegment, int tnMarketHoursPayin, int tnOtprejectedrecords, System.DateTime tdOtpdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/poaExport", ReplyAction="urn:DayToDayService/poaExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/poaExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile poaExport(out string WarningMsg, int tnDatasessionid, string tcCertificateSubject, string tcDpid, long tnChequeno, int tnLasclients, string tcBackend, int tnHoldingbalance, string tcPoaFile, System.DateTime tdExecutiondate, int tnSpicePoa, string tcFilepath, int tnMultidp, int tnDirectexport, int tnNsdledpm, int tnSettlementPocket, string tcTransferto, string tcDepository, int tnPrefixformat, int tnReasoncode, string tcReasondesc, int tnPhysicaltransfer, string tcPoadpid, string tcPoadpcode, string tcPrefix, int tnBatchnumber, int tnOfferforbuy, int tnDireExpLDDp, System.DateTime tdPoadate, string tcOption, int tnEasiformat, int tnNonpoastocks, int tnTransnetformat, int tnEdisnsdlearlypayin, int tnDirectAPI, int tnMarketHoursPayin, out Model.clsZipFile loGrid, string tcExchangeOperation, string tcDdpiPoaid, string tcDdpiPoacode, int tnUccCompulsory);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/setPoastkupdate", ReplyAction="urn:DayToDayService/setPoastkupdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/setPoastkupdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string setPoastkupdate(string tcPoaxmlfile, System.DateTime tdPoadate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getMasterDtls", ReplyAction="urn:DayToDayService/getMasterDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getMasterDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMasterDtls();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/CompanyForExchange_Booktype", ReplyAction="urn:DayToDayService/CompanyForExchange_BooktypeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/CompanyForExchange_BooktypeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CompanyForExchange_Booktype(string tcExchangecode, string tcBooktypecode, int tnFullstkcode, string tcDbfalias, int tnIndexorder, int tnDatasessionid, string tcMainstring, int tnAngleselection);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ClientNetRateDtls", ReplyAction="urn:DayToDayService/ClientNetRateDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ClientNetRateDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ClientNetRateDtls(string tcExchcode, string tcExchangeoperation, string tcBooktypecode, int tnProductcode, string tcClientcode, string tcInternalclientcode, string tcScripcode, System.DateTime tdTransactiondate, string tcBuyselltype, double tnMarketrate, double tnStrikeprice, string tcInstrumenttype, double tnQuantity);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveManualTransEntry", ReplyAction="urn:DayToDayService/SaveManualTransEntryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveManualTransEntryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveManualTransEntry(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcManualEntryFile, string tcOperation, System.DateTime tdTransactiondate, string tcFilepath, string tcBooktype, int tnConvertqtystring, string tcMembercode, bool tlClienttoclient);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getMTCClientList", ReplyAction="urn:DayToDayService/getMTCClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getMTCClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMTCClientList(string tcMainstring, string tcOption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getCheckLockStatus", ReplyAction="urn:DayToDayService/getCheckLockStatusResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getCheckLockStatusStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        int getCheckLockStatus(string tcFieldname, string tcExchange, string tcBooktypecode, int tnVallan, string tcDbfalias, System.DateTime tdFinancedate, bool tlFinance);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/AutoPayVoucherDetails", ReplyAction="urn:DayToDayService/AutoPayVoucherDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/AutoPayVoucherDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile AutoPayVoucherDetails(out string FinUptoDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/payauto", ReplyAction="urn:DayToDayService/payautoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/payautoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile payauto(out string lcFirstex, out string lcSecondex, System.DateTime tdVoucherdate, System.DateTime tdEffectivedate, System.DateTime tdLastdate, int tnDatasessionid, int tnIgnoreamount, string tcSeriescode, string tcBackend, int tnSeriescorrelate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, int tnSettleselect, int tnVoucherno, string tcCqddno, string tcClientcategory, string tcBankcode, int tnIncludefobal, string tcBranchFile, int tnClearbalance, int tnIncludemargin, int tnEntirebank, string tcClientbankcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashsettlementfilter, int tnEntireOperation, string tcOperationcode, int tnIgnoreAdhoc, int tnProducbreakup, int tnIgnoreNriclient, int tnNRILogic);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/payautoSave", ReplyAction="urn:DayToDayService/payautoSaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/payautoSaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile payautoSave(System.DateTime tdVoucherdate, System.DateTime tdStartdate, string tcXmlFile, string tcSeriescode, string tcSeriestag, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashbankcode, string tcExchangecode, int tnCqddno, bool tlAutoBankpickup, int tnRtgsgeneratechequeno, string tcCliTransferfile, int tnProducbreakup, int tnPaymentpurpose);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getExportBonusalloc", ReplyAction="urn:DayToDayService/getExportBonusallocResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getExportBonusallocStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getExportBonusalloc(string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode, System.DateTime tdTransactiondate, System.DateTime tdDematdate, string tcNewScripcode, string tcNewScripname, string tcNewIsincode, string strOption, double tnBonusRate, bool tblAllocatebyqty, bool tlPOAstock, bool tlOnlyPOA, string tcPOABooktypecode, System.DateTime tdEntrydate, int tnStartratio, int tnEndratio, int tnAvoidfraction, int tnOpenSettlement, System.DateTime tdPOADate, int tnFundedstock, string tcFundedstockExch, string tcFundedstockBooktype, int tnFundedstockVallan);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getdetforBonusalloc", ReplyAction="urn:DayToDayService/getdetforBonusallocResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getdetforBonusallocStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getdetforBonusalloc(System.Collections.Generic.List<Model.BonusallocationSC> mList, string tcExchange, string tcBooktypecode, int tnSettlement, string tcscripcode, int tnStartratio, int tnEndration, System.DateTime tdUptodt, int tnAvoidfraction, string strOption, bool tlAllocatebyqty, bool tlPoastock, int tnPoolaccount, System.DateTime tdStartdate, System.DateTime tdEnddate, System.Collections.Generic.List<Model.ScripDataSC> mScriplist, bool tbOnlyPOA, int tnAngleselection, bool tlOnlyPool);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getLiquidbees", ReplyAction="urn:DayToDayService/getLiquidbeesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getLiquidbeesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getLiquidbees(string tcXmlfilename, string tcExchange, string tcBooktypecode, int tnSettlement, string tcScripcode, System.DateTime tdUptodt);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/saveliquidbeesalloc", ReplyAction="urn:DayToDayService/saveliquidbeesallocResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/saveliquidbeesallocStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string saveliquidbeesalloc(string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/checkisin", ReplyAction="urn:DayToDayService/checkisinResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/checkisinStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string checkisin(string tcisincode, string tcClientcode, string tcScripcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getMasterdetforBonusalloc", ReplyAction="urn:DayToDayService/getMasterdetforBonusallocResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getMasterdetforBonusallocStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMasterdetforBonusalloc();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetBankAccount", ReplyAction="urn:DayToDayService/GetBankAccountResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetBankAccountStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBankAccount(out string ClientName, out string PanNo, out string Branchcode, string ClientCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetReceiptRequest", ReplyAction="urn:DayToDayService/GetReceiptRequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetReceiptRequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetReceiptRequest(System.DateTime fromdate, System.DateTime todate, string tcReceiptstatus, string OptionType, string NoofRec, string tcMainString, string ExcelFileName, int tnEntirerefno, string tcReferencenumber, int nUniqAspID);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetClientReceiptRequestDetails", ReplyAction="urn:DayToDayService/GetClientReceiptRequestDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetClientReceiptRequestDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientReceiptRequestDetails(string ClientCode, int token);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetReceiptRequestInitialData", ReplyAction="urn:DayToDayService/GetReceiptRequestInitialDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetReceiptRequestInitialDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetReceiptRequestInitialData(System.DateTime From, System.DateTime To, string tcReceiptstatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SetReceiptRequest", ReplyAction="urn:DayToDayService/SetReceiptRequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SetReceiptRequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        int SetReceiptRequest(string FileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/BulkUpdate", ReplyAction="urn:DayToDayService/BulkUpdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/BulkUpdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        void BulkUpdate(string StatusCond, string StatusUpdate, System.DateTime FrmDate, System.DateTime ToDate, int nUniqAspID, System.Collections.Generic.List<Model.ReceiptRequestEntity> _RecReq);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/OTPNonConfSqOffsave", ReplyAction="urn:DayToDayService/OTPNonConfSqOffsaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/OTPNonConfSqOffsaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string OTPNonConfSqOffsave(string tcSebimtfxmlfile, string tcProducttype, System.DateTime tdTransactiondate, int tnProductcode, string tcSqExchangecode, string tcSqBooktype, string tcSqBooktypecode, int tnSqSettlement, string tcSqExchangeOperation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/BulkEditSave", ReplyAction="urn:DayToDayService/BulkEditSaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/BulkEditSaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        void BulkEditSave(string tcXmlFile, System.DateTime FrmDate, System.DateTime ToDate, int nUniqAspID);

        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getImage", ReplyAction="urn:DayToDayService/getImageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getImageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getImage(string ClientCode, int token);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ImportUpdate", ReplyAction="urn:DayToDayService/ImportUpdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ImportUpdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ImportUpdate(string FileName);

        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getColCashEquilanDetails", ReplyAction="urn:DayToDayService/getColCashEquilanDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getColCashEquilanDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getColCashEquilanDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ColCashEquilanGridDetails", ReplyAction="urn:DayToDayService/ColCashEquilanGridDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ColCashEquilanGridDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ColCashEquilanGridDetails(string lcClienCode, string lcExchCode, string lcGroupCode, int lnProductCode, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/UpdCashEquApprl", ReplyAction="urn:DayToDayService/UpdCashEquApprlResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/UpdCashEquApprlStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdCashEquApprl(string CashEqulFile, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getCompanyDetails", ReplyAction="urn:DayToDayService/getCompanyDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getCompanyDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCompanyDetails(string tcMainstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/InstXLSGetClient", ReplyAction="urn:DayToDayService/InstXLSGetClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/InstXLSGetClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile InstXLSGetClient(string tcClientFilter, System.DateTime tdTransactiondate, int tnAnglselection, string tcContractselfilter, string tcCashclientfilter, string tcfoclientfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Instexcelreport", ReplyAction="urn:DayToDayService/InstexcelreportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/InstexcelreportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> Instexcelreport(System.Collections.Generic.List<Model.getFIIXLSClientDetail> vFIISelected, System.DateTime tdTransactiondate, int tnAnglselection, string tcContractselfilter, string tcFamilyfilter, string tcCashclientfilter, string tcfoclientfilter, string tcFromEmailId, string tcSubject, string tcEmailBody, bool tlSendMail, bool ClubExcel, string tcToEmailId);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getFIIXLSFamilyMaster", ReplyAction="urn:DayToDayService/getFIIXLSFamilyMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getFIIXLSFamilyMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFIIXLSFamilyMaster(string lcSearchstring, string lcSubString);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getSmsMasterDtls", ReplyAction="urn:DayToDayService/getSmsMasterDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getSmsMasterDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSmsMasterDtls();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getSmsClientDtls", ReplyAction="urn:DayToDayService/getSmsClientDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getSmsClientDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSmsClientDtls(string tcMainString);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GenerateSmsCharges", ReplyAction="urn:DayToDayService/GenerateSmsChargesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GenerateSmsChargesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GenerateSmsCharges(System.DateTime tdJournaldate, string tcSpecialjv, string tcSeriescode, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcCreditAccount, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, int tnFilegeneration);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetFirmNUmber", ReplyAction="urn:DayToDayService/GetFirmNUmberResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetFirmNUmberStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFirmNUmber();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getNBFCtoSecuritiesDetails", ReplyAction="urn:DayToDayService/getNBFCtoSecuritiesDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getNBFCtoSecuritiesDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNBFCtoSecuritiesDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getNBFCtoSecuritiesDetailsFilter", ReplyAction="urn:DayToDayService/getNBFCtoSecuritiesDetailsFilterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getNBFCtoSecuritiesDetailsFilterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNBFCtoSecuritiesDetailsFilter(string firm);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetNBFCtoSecurity", ReplyAction="urn:DayToDayService/GetNBFCtoSecurityResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetNBFCtoSecurityStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetNBFCtoSecurity(Model.ModNBFCtoSecurities nbfc);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/insertNBFCtoSecurity", ReplyAction="urn:DayToDayService/insertNBFCtoSecurityResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/insertNBFCtoSecurityStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string insertNBFCtoSecurity(string icimportfile, string icnbfcfile, string icsecuritiesfile, string icfiledirectory, string icnbfcvoucherseries, string icnbfcexchange, double innbfcvoucherno, System.DateTime idnbfcvoucherdate, string icnbfccashbank, string icnbfcchequenumber, string icnbfcnarrationline1, string icnbfcnarrationline2, string icnbfcnarrationline3, string icnbfcnarrationline4, string icsecuritiesfirmnumber, string icsecuritiesvoucherseries, string icsecuritiesexchange, double insecuritiesvoucherno, System.DateTime idsecuritiesvoucherdate, string icsecuritiescashbank, string icsecuritiesnarrationline1, string icsecuritiesnarrationline2, string icsecuritiesnarrationline3, string icsecuritiesnarrationline4, string icexportbankformat, string icnbfcshortcode, string icnbfcbankaccountnumber, string icnbfcbankbranch, string icsecuritiesbankaccountnumber, string icnbfctransfer, long NNbfcBreakupValue, long NNbfcMinimumBalance, string tcOption, int tnPurpose, int tnautomarkbankreco);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetChequeDD", ReplyAction="urn:DayToDayService/GetChequeDDResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetChequeDDStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetChequeDD(out string chequeno, out double cashamount, string tcAccounttype, string tcCashbankcode, string tcSeriescode, int tnVoucherno);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/AuditReceiptRequest", ReplyAction="urn:DayToDayService/AuditReceiptRequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/AuditReceiptRequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile AuditReceiptRequest(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, int tnEntireOperator);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ChangeDeliveryStatus", ReplyAction="urn:DayToDayService/ChangeDeliveryStatusResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ChangeDeliveryStatusStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ChangeDeliveryStatus(string FileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getClientdefaulter", ReplyAction="urn:DayToDayService/getClientdefaulterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getClientdefaulterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientdefaulter(System.DateTime dtTrDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/updateDefTag", ReplyAction="urn:DayToDayService/updateDefTagResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/updateDefTagStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string updateDefTag(System.Collections.Generic.List<string> lstDefaulter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getShortMarginCli", ReplyAction="urn:DayToDayService/getShortMarginCliResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getShortMarginCliStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getShortMarginCli(System.DateTime ldStartDate, System.DateTime ldEndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getExchangeOfDate", ReplyAction="urn:DayToDayService/getExchangeOfDateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getExchangeOfDateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchangeOfDate(System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDPDetAndFirmNum", ReplyAction="urn:DayToDayService/getDPDetAndFirmNumResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDPDetAndFirmNumStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDPDetAndFirmNum(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/poatonbfcinstruction", ReplyAction="urn:DayToDayService/poatonbfcinstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/poatonbfcinstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile poatonbfcinstruction(System.DateTime tdPoadate, string tcTransfercritieria, System.DateTime tdExecutiondate, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnBenapprovedscrips, string tcBendpid, string tcBendpcode, string tcSecuritiesFirmnumber, double tnMarketcap);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/poatonbfcUpdation", ReplyAction="urn:DayToDayService/poatonbfcUpdationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/poatonbfcUpdationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string poatonbfcUpdation(string tcFilePOAtoNBFC, string tcIsNegligible, System.DateTime tdPoadate, string tcExchCode, string tcBookType, int tnVallan, System.DateTime tdTranDate, string tcBendpid, string tcBendpcode, double tnToBeHold, string tcSecuritiesFirm, string tcTransferType, string tcReasonForTransfer);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/poaofftobeninstruction", ReplyAction="urn:DayToDayService/poaofftobeninstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/poaofftobeninstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile poaofftobeninstruction(System.DateTime tdPoadate, string tcDpid, string tcDepository, string tcBackend, System.DateTime tdExecutiondate, string tcBendpid, string tcBendpcode, string tcSecuritiesfirmno);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/poaofftonbfcUpdation", ReplyAction="urn:DayToDayService/poaofftonbfcUpdationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/poaofftonbfcUpdationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string poaofftonbfcUpdation(string tcFilePOAOffToNBFC, string tcExchCode, string tcBookType, int tnVallan, string tcTransferType, System.DateTime tdTranDate, string tcBendpid, string tcBendpcode, double tnToBeHold, string tcSecuritiesFirm);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getQuasalixDetails", ReplyAction="urn:DayToDayService/getQuasalixDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getQuasalixDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getQuasalixDetails(int tnAngleSelection, string Filename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getSetupParameter", ReplyAction="urn:DayToDayService/getSetupParameterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getSetupParameterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSetupParameter(string Option);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/RefreshOfflineData", ReplyAction="urn:DayToDayService/RefreshOfflineDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/RefreshOfflineDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile RefreshOfflineData(System.DateTime previuosDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveOfflineEntry", ReplyAction="urn:DayToDayService/SaveOfflineEntryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveOfflineEntryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveOfflineEntry(Model.ModOfflineOrderEntry formParam, System.Collections.Generic.List<Model.ModOfflineOrderEntryGrid> gridParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getExchnageAndClosingMarket", ReplyAction="urn:DayToDayService/getExchnageAndClosingMarketResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getExchnageAndClosingMarketStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getExchnageAndClosingMarket(out string Marketrate, string exchange, string booktype, int settlement, string tcScripCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getBenHolding", ReplyAction="urn:DayToDayService/getBenHoldingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getBenHoldingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBenHolding(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/poatobendetails", ReplyAction="urn:DayToDayService/poatobendetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/poatobendetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile poatobendetails(out string NextTrdDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/poatobeninstruction", ReplyAction="urn:DayToDayService/poatobeninstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/poatobeninstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile poatobeninstruction(out string XmlFileName, int tnDatasessionid, System.DateTime tdPoadate, string tcDpid, int tnProductpickup, string tcDepository, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, int tnBenapprovedscrips, int tnIlliquidscrips, string tcBendpid, string tcBendpcode, System.DateTime tdMarketdate, System.DateTime tdIlldate, string tcExchangecode, string tcBooktypecode, int tnSebimtfapprovedscrips, int tnOnlySebimtfclients, int tnOnlyApprovedScrips, int tnAngleselection, string ImportfileName, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, int tnPeakshortage);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/poatobenmarginshortfall", ReplyAction="urn:DayToDayService/poatobenmarginshortfallResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/poatobenmarginshortfallStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile poatobenmarginshortfall(string tcPoaxmlfile, System.DateTime tdPoadate, int tnSpanshortfall, int tnpeakshortage);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Poatobenexport", ReplyAction="urn:DayToDayService/PoatobenexportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/PoatobenexportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Poatobenexport(out string WarningMsg, string tcCertificateSubject, string tcDpid, string tcDepository, string tcPoadepository, string tcPoaXmlfile, System.DateTime tdExecutiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnSpicePoa, long tnChequeno, string tcPoadpid, int tnDirectexport, int tnNsdledpm, string tcDpcode, int tnSettlementPocket, string tcLastExportedFile, string tcReasoncode, string tcReasondesc, int tnPhysicaltransfer, int tnPrefixformat, string tcPrefix, string tcPoadpcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/poatobenSms", ReplyAction="urn:DayToDayService/poatobenSmsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/poatobenSmsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile poatobenSms(string tcPoabenXmlfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Poabenformula", ReplyAction="urn:DayToDayService/PoabenformulaResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/PoabenformulaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Poabenformula(int tnDatasessionid, int tnAngleselection, System.DateTime tdTransactiondate, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, double tnHaircut, double tnIgnorevalfactor, string tcXmlFile, System.DateTime tdPoadate, int tnTransfermodeclearance, System.DateTime tdSpandate, int tnIgnoreSebimtf);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/PoatoBenSave", ReplyAction="urn:DayToDayService/PoatoBenSaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/PoatoBenSaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        void PoatoBenSave(string tcPoaxmlfile, System.DateTime tdPoadate, string tcPledgeeDpcode, string tcPledgeeDpid, string tcMarginreqfile, string tcMachineIP, string tcEntryDoneAt, System.DateTime tdExecutiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDospoatomarketinstruction", ReplyAction="urn:DayToDayService/getDospoatomarketinstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDospoatomarketinstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDospoatomarketinstruction(out string p_OutputType, string tcFilename, System.DateTime tdPoadate, string tcDpid, string tcTransfercritieria, System.DateTime tdExecutiondate, string CheqSeries, int tnFileType, int tncopies, [System.ServiceModel.MessageParameterAttribute(Name="tcfilename")] string tcfilename1);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDospoatobeninstruction", ReplyAction="urn:DayToDayService/getDospoatobeninstructionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDospoatobeninstructionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDospoatobeninstruction(out string p_OutputType, string tcdwFilename, System.DateTime tdPoadate, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcBendpcode, int tnFileType, int tncopies, string tcfilename, int tnExtraLine);

        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getScripwisedetails", ReplyAction="urn:DayToDayService/getScripwisedetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getScripwisedetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getScripwisedetails(string ScripCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveInsertPhysical", ReplyAction="urn:DayToDayService/SaveInsertPhysicalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveInsertPhysicalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveInsertPhysical(System.Collections.Generic.List<Model.DistinctiveNumbrs> listDistinctiveDet, Model.modInsertShareIOdetailsparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getSharesDematDetails", ReplyAction="urn:DayToDayService/getSharesDematDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getSharesDematDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSharesDematDetails(Model.ScripWiseDematDetailsparam param, int tnAngleSelction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/InsertScripData", ReplyAction="urn:DayToDayService/InsertScripDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/InsertScripDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string InsertScripData(string fileName, string tcExchange, string tcSettlement, System.DateTime tdTransactionDate, int tnUniqueMenuID);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/CheckRole", ReplyAction="urn:DayToDayService/CheckRoleResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/CheckRoleStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CheckRole(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/CheckSettlement", ReplyAction="urn:DayToDayService/CheckSettlementResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/CheckSettlementStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CheckSettlement(Model.getSettlementMaster SelectedBseEXchItem);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/CheckRoleOpeningBooks", ReplyAction="urn:DayToDayService/CheckRoleOpeningBooksResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/CheckRoleOpeningBooksStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CheckRoleOpeningBooks(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getOpeningStockdetails", ReplyAction="urn:DayToDayService/getOpeningStockdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getOpeningStockdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getOpeningStockdetails(Model.modOpeningStockparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/savePortfolio", ReplyAction="urn:DayToDayService/savePortfolioResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/savePortfolioStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string savePortfolio(System.Collections.Generic.List<Model.modOpeningStock> listdeleteditems, System.Collections.Generic.List<Model.modOpeningStock> listscrip, Model.modOpeningStockparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SearchCashCompanyMaster", ReplyAction="urn:DayToDayService/SearchCashCompanyMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SearchCashCompanyMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SearchCashCompanyMaster(string lcSubString);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getInternalCloseOutDetails", ReplyAction="urn:DayToDayService/getInternalCloseOutDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getInternalCloseOutDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInternalCloseOutDetails(Model.modInternalCloseOutparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveinternalCloseOut", ReplyAction="urn:DayToDayService/SaveinternalCloseOutResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveinternalCloseOutStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveinternalCloseOut(System.Collections.Generic.List<Model.InternalCloseOutDetails> listinternalCloseOut, Model.modInternalCloseOutparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getNBFCtoPOAdetails", ReplyAction="urn:DayToDayService/getNBFCtoPOAdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getNBFCtoPOAdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNBFCtoPOAdetails(Model.modNBFCtoPOAparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveNBFCtoPOA", ReplyAction="urn:DayToDayService/SaveNBFCtoPOAResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveNBFCtoPOAStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveNBFCtoPOA(string fileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getBuyInBookType", ReplyAction="urn:DayToDayService/getBuyInBookTypeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getBuyInBookTypeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBuyInBookType(Model.BuyInReversalparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveBuyinReversal", ReplyAction="urn:DayToDayService/SaveBuyinReversalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveBuyinReversalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveBuyinReversal(System.Collections.Generic.List<Model.BuyInReversal> listBuyinRev, Model.BuyInReversalparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getBentoBendetails", ReplyAction="urn:DayToDayService/getBentoBendetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getBentoBendetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBentoBendetails(System.Collections.Generic.List<Model.BranchHoldDetails> filterBranchcode, Model.modNBFCtoPOAparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveBentoBen", ReplyAction="urn:DayToDayService/SaveBentoBenResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveBentoBenStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveBentoBen(string fileName, bool tlProductwiseentry);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getCustodialMarkupdetails", ReplyAction="urn:DayToDayService/getCustodialMarkupdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getCustodialMarkupdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCustodialMarkupdetails(out System.Collections.Generic.List<string> RoleButton, Model.modCustodialMarkUnmarkparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveCustodialMark", ReplyAction="urn:DayToDayService/SaveCustodialMarkResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveCustodialMarkStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveCustodialMark(System.Collections.Generic.List<Model.MarkUnmarkDetails> listMarkUnmark, Model.modCustodialMarkUnmarkparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getJVCheckerMakerData", ReplyAction="urn:DayToDayService/getJVCheckerMakerDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getJVCheckerMakerDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getJVCheckerMakerData(Model.modMakerCheckerClearanceparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/InsertMakerChecker", ReplyAction="urn:DayToDayService/InsertMakerCheckerResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/InsertMakerCheckerStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string InsertMakerChecker(int indeleteanswer, string icjvdetail);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getpledgeSummaryDetails", ReplyAction="urn:DayToDayService/getpledgeSummaryDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getpledgeSummaryDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getpledgeSummaryDetails(Model.modPledgeRequestparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SavepledgeSummaryDetails", ReplyAction="urn:DayToDayService/SavepledgeSummaryDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SavepledgeSummaryDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SavepledgeSummaryDetails(string fileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SavePledgeResponce", ReplyAction="urn:DayToDayService/SavePledgeResponceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SavePledgeResponceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SavePledgeResponce(string fileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetPledgeDetails", ReplyAction="urn:DayToDayService/GetPledgeDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetPledgeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetPledgeDetails(string tcoption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getUnpledgeReqDetails", ReplyAction="urn:DayToDayService/getUnpledgeReqDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getUnpledgeReqDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getUnpledgeReqDetails(Model.modPledgeRequestparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/UpdateUnpledgerequest", ReplyAction="urn:DayToDayService/UpdateUnpledgerequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/UpdateUnpledgerequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateUnpledgerequest(string fileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getInsertStockDetails", ReplyAction="urn:DayToDayService/getInsertStockDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getInsertStockDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInsertStockDetails(Model.InsertStockTransferparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveInsertStockDetails", ReplyAction="urn:DayToDayService/SaveInsertStockDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveInsertStockDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveInsertStockDetails(System.Collections.Generic.List<Model.InsertStockDetails> lstInsertStockDetails, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listallocategrid, Model.InsertStockTransferparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ChequeBounceChargesDetails", ReplyAction="urn:DayToDayService/ChequeBounceChargesDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ChequeBounceChargesDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ChequeBounceChargesDetails(out string tcOutputfile, out Model.clsZipFile lozip, out Model.clsZipFile JvOutFile, Model.getTurnChargesRefund param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveChequeBounceChargesDetails", ReplyAction="urn:DayToDayService/SaveChequeBounceChargesDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveChequeBounceChargesDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SaveChequeBounceChargesDetails(out Model.clsZipFile JvOutFile, Model.getTurnChargesRefund param, string tcChequexmlfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/MenuLevel", ReplyAction="urn:DayToDayService/MenuLevelResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/MenuLevelStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile MenuLevel(out int SessionLimit);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetFirmMaster", ReplyAction="urn:DayToDayService/GetFirmMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetFirmMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFirmMaster();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/bentoclientDetails", ReplyAction="urn:DayToDayService/bentoclientDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/bentoclientDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile bentoclientDetails(out string POADate, out string FinDrCr, System.DateTime TranDate, string Option);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/beneficiarytoclient", ReplyAction="urn:DayToDayService/beneficiarytoclientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/beneficiarytoclientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile beneficiarytoclient(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnAngleselection, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, int tnHaircut, System.DateTime tdTransferdate, System.DateTime tdPayoutdate, System.DateTime tdTodaydate, System.DateTime tdHoldingupto, System.DateTime tdExecutiondate, string tcBendetails, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, short tnIncludefobal, string tcBranchFilter, string tcStatus, short tnProcessrequest, string tcDematdetails, string tcDpid, string tcBencolldetails, string tcGrossdetails, int tnIncludemargin, string tcFirmfilter, int tnMarformula, string ExcelFileName, int tnIsincheck, System.DateTime tdPledgedate, int tnTransfermodeclearance, string tcOption, string tcBenidxmlfile, int tnDonotSquareoff, int tnShortageAcoss);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/BentoClExpExcl", ReplyAction="urn:DayToDayService/BentoClExpExclResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/BentoClExpExclStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile BentoClExpExcl(string tcXmlFile, string lcFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getCustodialTradesNonPOARequest", ReplyAction="urn:DayToDayService/getCustodialTradesNonPOARequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getCustodialTradesNonPOARequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCustodialTradesNonPOARequest(System.DateTime dPOADate, string cClientFilter, string cScripFilter, System.DateTime tdFinanceDate, string OptionName, string vExchangeCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/CheckLedgerBalance", ReplyAction="urn:DayToDayService/CheckLedgerBalanceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/CheckLedgerBalanceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CheckLedgerBalance(string cClientCode, bool IsCheckLedgerBalance, string cOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetNonPOABlockFunds", ReplyAction="urn:DayToDayService/GetNonPOABlockFundsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetNonPOABlockFundsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetNonPOABlockFunds();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/bentoclimarginformula", ReplyAction="urn:DayToDayService/bentoclimarginformulaResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/bentoclimarginformulaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile bentoclimarginformula(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginfirm, string tcSeries, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, int tnDelayedpaycharges, int tnDpcharges, System.DateTime tdDpstartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnIgnoremaxlogic, int tnExcludepoa, string tcXmlFile, string tcReqXmlfile, bool tlRequested, string ExcelFileName, int tnSpanchargecode, int tnFuturereceipt, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnTransfermodeclearance, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/bentocliformula", ReplyAction="urn:DayToDayService/bentocliformulaResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/bentocliformulaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile bentocliformula(System.DateTime tdFinupto, short tnIncludefobal, System.DateTime tdEffectivedate, int tnIgnorefirmnumber, int tnProductselection, int tnProductcode, int tnClearbalance, System.DateTime tdHoldingupto, double tnHaircut, System.DateTime tdPoadate, System.DateTime tdPayoutdate, string tcXmlFile, string tcReqXmlfile, string tcDematdetails, int tnIgnorevalfactor, double tnIgnoreamount, double tnStockholddr, string tcFirmFilter, bool tlRequested, string ExcelFileName, int tnExcludeMutualfund, int tnPoaEffectivedate, System.DateTime tdPoaEffectivedate, int tnIncludemargin, int tnIncludecollateral, int tnAddPurchasehaircut, int tnExcludespanfortimes, int tnOnlyFinance, int tnIgnorepursales, int tnValfactorfirst, int tnTransfermodeclearance, System.DateTime tdSpandate, bool tnCusaccount, string lcOptionName, int tnAscendingorder, int tnchkExcludeSEBIMTFLedger, int tnIncludecashmargin);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/bentocliinsert", ReplyAction="urn:DayToDayService/bentocliinsertResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/bentocliinsertStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string bentocliinsert(string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdExecutiondate, string tcReasonfortransfer, System.DateTime tdTransferdate, string tcXmlFile, int tnMarformula, string tcOption, System.DateTime tdTodaydate, bool tlGeneratepledgerequest, bool tlGenerateonlyotp);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Autobentransfer", ReplyAction="urn:DayToDayService/AutobentransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/AutobentransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Autobentransfer(out string vXmlFileName, int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnAngleselection, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, string ExcelFileName, int tnPoaAccounttransfer, int tnSipformula, string tcBranchxmlfile, int tnHoldLasclient, System.Collections.Generic.List<Model.getSettlementMaster> _SelSettle, int tnTransfermodeclearance, int tnPledgetransfer, bool tlIgnoreOtpMtfstatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Autobenformula", ReplyAction="urn:DayToDayService/AutobenformulaResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/AutobenformulaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Autobenformula(int tnDatasessionid, int tnAngleselection, System.DateTime tdTransactiondate, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, string ExcelFileName, string tcXmlFile, int tnIgnorePartialdelivery, int tnPoaEffectivedate, System.DateTime tdPoaEffectivedate, double tnHaircut, int tnIgnorevalfactor, int StockValue, System.DateTime tdPoadate, int tnAddPurchasehaircut, int tnIgnoreOspurchases, double tnOssalesper, double tnIgnorePoaamount, System.DateTime tdSpandate, int tnTransfermodeclearance, double tnAdditionalfinper, double tnAdditionalspanper, int tnIgnoreSebiMTF, int tnPoaaccounttransfer, int tnIncludecashmargin);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveAutobentransfer", ReplyAction="urn:DayToDayService/SaveAutobentransferResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveAutobentransferStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveAutobentransfer(string tcXmlFilename, System.DateTime tdTransactiondate, string ExchBooktypeFilter, int tnPledgetransfer, string tcPledgeedpcode, string tcPledgeedpid, string tcEntrydoneat, int tnPoaaccounttransfer);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getSettlementClose", ReplyAction="urn:DayToDayService/getSettlementCloseResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getSettlementCloseStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettlementClose();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getSettlementDetails", ReplyAction="urn:DayToDayService/getSettlementDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getSettlementDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettlementDetails(Model.SettlementClose o, out string tcExportfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getLastChqNoWithDRCR", ReplyAction="urn:DayToDayService/getLastChqNoWithDRCRResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getLastChqNoWithDRCRStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getLastChqNoWithDRCR(out int LastChqNo, string AccountCode, string SeriesCode);

        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/CashBankPayDetails", ReplyAction="urn:DayToDayService/CashBankPayDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/CashBankPayDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CashBankPayDetails(out string vCBDetail, out bool AllowSplJv, out string BankBalance, out string DefBranch, string vOpt, string Mode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/CashBankPaySearch", ReplyAction="urn:DayToDayService/CashBankPaySearchResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/CashBankPaySearchStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CashBankPaySearch(string vFilter, string vBranchCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getCashBankEdit", ReplyAction="urn:DayToDayService/getCashBankEditResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getCashBankEditStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCashBankEdit(out string vCBDetail, out string ContraDetail, out string CheckerMaker, string vVoucherNO, string Mode, string tcFinyear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Personalbalance", ReplyAction="urn:DayToDayService/PersonalbalanceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/PersonalbalanceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Personalbalance(string vClientCode, ref int vPos);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/CashBankProcedure", ReplyAction="urn:DayToDayService/CashBankProcedureResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/CashBankProcedureStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CashBankProcedure(Model.CashBankParam vCashBankParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/JournalProcedure", ReplyAction="urn:DayToDayService/JournalProcedureResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/JournalProcedureStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string JournalProcedure(Model.JournalParam vJournalParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getJournalEdit", ReplyAction="urn:DayToDayService/getJournalEditResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getJournalEditStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getJournalEdit(out string vJVDetail, string vVoucherNO, string Mode, string InvoiceNo, string tcFinyear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/fnVoucherClientValidate", ReplyAction="urn:DayToDayService/fnVoucherClientValidateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/fnVoucherClientValidateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string fnVoucherClientValidate(string p_str, ref string p_msg, out string lcCode, out string AccBankDet, out string GSTDet, bool VouIncFirst, string Mode, int ApplyGST, string ServiceSate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/showcash", ReplyAction="urn:DayToDayService/showcashResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/showcashStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        double showcash(string tcCashbankcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetFooterDetail", ReplyAction="urn:DayToDayService/GetFooterDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetFooterDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFooterDetail(string lcLayoutCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveFooterDetail", ReplyAction="urn:DayToDayService/SaveFooterDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveFooterDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveFooterDetail(Model.Liquidation LiquidationSC);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/UpdateFooterDetail", ReplyAction="urn:DayToDayService/UpdateFooterDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/UpdateFooterDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateFooterDetail(Model.Liquidation LiquidationSC);

        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetLayoutName", ReplyAction="urn:DayToDayService/GetLayoutNameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetLayoutNameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetLayoutName();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/DeleteFooterDetail", ReplyAction="urn:DayToDayService/DeleteFooterDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/DeleteFooterDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string DeleteFooterDetail(string lcLayoutCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/FillBeneficaryCharges", ReplyAction="urn:DayToDayService/FillBeneficaryChargesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/FillBeneficaryChargesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FillBeneficaryCharges(string pOptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/BookTypeCode", ReplyAction="urn:DayToDayService/BookTypeCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/BookTypeCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile BookTypeCode(string ExchCode, string FirmNumber);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/NoDeliveryInfo", ReplyAction="urn:DayToDayService/NoDeliveryInfoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/NoDeliveryInfoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile NoDeliveryInfo(string ExchBookTypeSettle, int tnAngleSelection, string tcOptionName, System.DateTime vTransactionDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/UpdateDelMarking", ReplyAction="urn:DayToDayService/UpdateDelMarkingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/UpdateDelMarkingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateDelMarking(string NoDelivery, string tcOptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetCllistTable", ReplyAction="urn:DayToDayService/GetCllistTableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetCllistTableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetCllistTable(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetTranasactionData", ReplyAction="urn:DayToDayService/GetTranasactionDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetTranasactionDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetTranasactionData(string Cashsettlementfilter, string Fosettlementfilter, System.DateTime tdStartdate, string Clientfilter, string Scripfilter, int tnInstitutionalmarker, string Transactiontype, string Excashsettlementfilter, string ExFosettlementfilter, string tchecklockstatus, string tcTradesource);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SetDeleteTransaction", ReplyAction="urn:DayToDayService/SetDeleteTransactionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SetDeleteTransactionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SetDeleteTransaction(string lcFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getBrTrnClientlisttable", ReplyAction="urn:DayToDayService/getBrTrnClientlisttableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getBrTrnClientlisttableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBrTrnClientlisttable(string tcCashstring, string tcFostring, string CalledFrom, string tcOption, System.DateTime tdTransactiondate, string lcFilter, int tnRecalculatebrokerage, Model.ModAutoBrTransTransfer loRow);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/CheckActiveInactiveClients", ReplyAction="urn:DayToDayService/CheckActiveInactiveClientsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/CheckActiveInactiveClientsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CheckActiveInactiveClients(string Clientcode, string Calledfrom);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetBrTrans", ReplyAction="urn:DayToDayService/GetBrTransResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetBrTransStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBrTrans(string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcTerminalfilter, int tnInstitutionalmarker, string tcProductfilter, string tcTransactiontype, string tcTerminalcodefilter, string tchecklockstatus, string tcTradenumber, string tcTradesource, string tcCpCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getclientnetrate", ReplyAction="urn:DayToDayService/getclientnetrateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getclientnetrateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getclientnetrate(string lcFileName, string ReplaceCode, int ReplaceProdcutCode, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Clientradesforbrtrf", ReplyAction="urn:DayToDayService/ClientradesforbrtrfResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ClientradesforbrtrfStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string Clientradesforbrtrf(string lcFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/UpdateClDailytranedit", ReplyAction="urn:DayToDayService/UpdateClDailytraneditResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/UpdateClDailytraneditStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateClDailytranedit(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcXmlfile, string tcTrantype, string tcClearexchcode, string tcClearbooktypecode, int tnClearsettlement);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getOFSTrntrfdet", ReplyAction="urn:DayToDayService/getOFSTrntrfdetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getOFSTrntrfdetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getOFSTrntrfdet(System.Collections.Generic.List<Model.getSettlementMaster> mList, System.DateTime tdTransactiondate, string tcClientcode, string tcScripcode, string tcBuysell, string tcAllocationmethod);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/UpdateOfsTrftran", ReplyAction="urn:DayToDayService/UpdateOfsTrftranResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/UpdateOfsTrftranStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateOfsTrftran(System.Collections.Generic.List<Model.getSettlementMaster> mList, string tcXmlfile, string tcClientcode, string tcScripcode, System.DateTime tdTrandate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetDematShareClientList", ReplyAction="urn:DayToDayService/GetDematShareClientListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetDematShareClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDematShareClientList(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetDematTransactionforDelete", ReplyAction="urn:DayToDayService/GetDematTransactionforDeleteResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetDematTransactionforDeleteStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDematTransactionforDelete(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus, string Option);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/DeleteDematShareDeltionFile", ReplyAction="urn:DayToDayService/DeleteDematShareDeltionFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/DeleteDematShareDeltionFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string DeleteDematShareDeltionFile(string lcFileName, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getPhysicalSharesForDelete", ReplyAction="urn:DayToDayService/getPhysicalSharesForDeleteResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getPhysicalSharesForDeleteStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPhysicalSharesForDelete(string tcPhysicalsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/setPhysicaltradesfordelete", ReplyAction="urn:DayToDayService/setPhysicaltradesfordeleteResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/setPhysicaltradesfordeleteStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string setPhysicaltradesfordelete(string tcXmlFilename, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/CheckSettleLock", ReplyAction="urn:DayToDayService/CheckSettleLockResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/CheckSettleLockStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CheckSettleLock(System.Collections.Generic.List<Model.getSettlementMaster> tcSettlementfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDematShareEditionDet", ReplyAction="urn:DayToDayService/getDematShareEditionDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDematShareEditionDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDematShareEditionDet(Model.modDematshareInOutEdit param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDematShareEditionDetZoom", ReplyAction="urn:DayToDayService/getDematShareEditionDetZoomResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDematShareEditionDetZoomStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDematShareEditionDetZoom(Model.DematshareInOutEditDet listDematEditition);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveDematShareEditionDet", ReplyAction="urn:DayToDayService/SaveDematShareEditionDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveDematShareEditionDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveDematShareEditionDet(Model.DematshareInOutEditDet listDematEdititionparam, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listDematEditition, Model.modDematshareInOutEdit param, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listdeleteditems);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetDematshareCllstEdit", ReplyAction="urn:DayToDayService/GetDematshareCllstEditResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetDematshareCllstEditStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDematshareCllstEdit(string tcCashstring, string tcFostring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetDematTransactionforedit", ReplyAction="urn:DayToDayService/GetDematTransactionforeditResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetDematTransactionforeditStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetDematTransactionforedit(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/AutoDematCllist", ReplyAction="urn:DayToDayService/AutoDematCllistResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/AutoDematCllistStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile AutoDematCllist(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetAutoDematTransModification", ReplyAction="urn:DayToDayService/GetAutoDematTransModificationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetAutoDematTransModificationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetAutoDematTransModification(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/setClientradesforModi", ReplyAction="urn:DayToDayService/setClientradesforModiResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/setClientradesforModiStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string setClientradesforModi(string lcFileName, string lcDematOptionType, string lcDematTransactionType, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDpCodeIDDep", ReplyAction="urn:DayToDayService/getDpCodeIDDepResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDpCodeIDDepStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDpCodeIDDep(string tcClientCode, string tcDpCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDirectClient", ReplyAction="urn:DayToDayService/getDirectClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDirectClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDirectClient(string tcClientCode, string tcDircCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getParticularClientDetails", ReplyAction="urn:DayToDayService/getParticularClientDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getParticularClientDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getParticularClientDetails(int vAngle, string vClientCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getPaymentRequest", ReplyAction="urn:DayToDayService/getPaymentRequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getPaymentRequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPaymentRequest(string tcClientcode, string tcPannumber, string tcFormStatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SetPaymentRequest_Save", ReplyAction="urn:DayToDayService/SetPaymentRequest_SaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SetPaymentRequest_SaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SetPaymentRequest_Save(string _XmlDocument, string tcEntryDoneAt, string tcRequestedBy, string UserAction, string OptionCalled);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/LDClientDebarred", ReplyAction="urn:DayToDayService/LDClientDebarredResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/LDClientDebarredStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile LDClientDebarred(out bool ReplyMessage, string tcClientcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/LDGridData", ReplyAction="urn:DayToDayService/LDGridDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/LDGridDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile LDGridData(System.DateTime FrmDate, System.DateTime ToDate, string PendingStatus, string tcMainString, string ExcelName, int tnEntirerefno, string tcReferencenumber, string tcClientcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/LDUpdateQuery", ReplyAction="urn:DayToDayService/LDUpdateQueryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/LDUpdateQueryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile LDUpdateQuery(string tcClientCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/LDSave_PaymentPenToInProc", ReplyAction="urn:DayToDayService/LDSave_PaymentPenToInProcResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/LDSave_PaymentPenToInProcStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string LDSave_PaymentPenToInProc();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/LDImport_PaymentRequest", ReplyAction="urn:DayToDayService/LDImport_PaymentRequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/LDImport_PaymentRequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile LDImport_PaymentRequest(string cFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getIntraDayPayout", ReplyAction="urn:DayToDayService/getIntraDayPayoutResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getIntraDayPayoutStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getIntraDayPayout(string tcClientcode, string tcFormStatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getIntraDayVerification", ReplyAction="urn:DayToDayService/getIntraDayVerificationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getIntraDayVerificationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getIntraDayVerification();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getIntraDaySave", ReplyAction="urn:DayToDayService/getIntraDaySaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getIntraDaySaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getIntraDaySave(out int tnBatchNo, string _XmlDocument);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetCalloutDetails", ReplyAction="urn:DayToDayService/GetCalloutDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetCalloutDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetCalloutDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getIntraDayFilePayOut", ReplyAction="urn:DayToDayService/getIntraDayFilePayOutResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getIntraDayFilePayOutStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getIntraDayFilePayOut(out string Directrypath, string FileName, System.DateTime tdVoucherDate, string tcExchangeCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetCustmrkupsum", ReplyAction="urn:DayToDayService/GetCustmrkupsumResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetCustmrkupsumStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetCustmrkupsum(string tcClientfilter, System.DateTime tdTransactiondate, string tcCashclientfilter, string tcTrantype);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/UpdateCustmrkup", ReplyAction="urn:DayToDayService/UpdateCustmrkupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/UpdateCustmrkupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateCustmrkup(string tcFilename, string tcSaudaType, System.DateTime TdTrandate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetContractCancelled", ReplyAction="urn:DayToDayService/GetContractCancelledResponse")]
        int GetContractCancelled(System.Collections.Generic.List<Model.Institutionalsumm> mcontractCancelled, int tnZoomMenuUniqueID);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Getfilepathname", ReplyAction="urn:DayToDayService/GetfilepathnameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetfilepathnameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Getfilepathname(string tcfinancialyear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetfirmBehaviour", ReplyAction="urn:DayToDayService/GetfirmBehaviourResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetfirmBehaviourStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetfirmBehaviour();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetBatchno", ReplyAction="urn:DayToDayService/GetBatchnoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetBatchnoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBatchno();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetnetRate", ReplyAction="urn:DayToDayService/GetnetRateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetnetRateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetnetRate(string tcExchangecode, string tcBooktypecode, string tcNewClientCode, string tcScripCode, string tcBuySell, double tnMarket, int tnQuantity, System.DateTime tdtrandate, int tnProduct);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getClientlist", ReplyAction="urn:DayToDayService/getClientlistResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getClientlistStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        FenraTo.DayToDayProxy.getClientlistResponse getClientlist1(FenraTo.DayToDayProxy.getClientlistRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getcheckedclient", ReplyAction="urn:DayToDayService/getcheckedclientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getcheckedclientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getcheckedclient(string tcclientcode, string tcExch, string tcFamilyfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetInstitutionalsummary", ReplyAction="urn:DayToDayService/GetInstitutionalsummaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetInstitutionalsummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetInstitutionalsummary(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getfamily", ReplyAction="urn:DayToDayService/getfamilyResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getfamilyStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getfamily(string tcExchgroupvallan, System.DateTime tdTransactiondate, string tcFamily, string lcOption, string lcClientlistoption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ExecuteInstupdate", ReplyAction="urn:DayToDayService/ExecuteInstupdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ExecuteInstupdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExecuteInstupdate(string tcfilename, string tcExchcode, string tcgroupcode, int tnvallan, System.DateTime tdSaudadate, string tcScripcode, string tcScripname, string tcBuysell, string tcSaudatype, string tcOperation, int tnProduct, int tnSubProduct, string tcOldClientid, int tnBlockdeal, int tnAllturnbrokY, System.Collections.Generic.List<Model.OrderTradeDet> mCashrestlist, bool tbCashsegment, int tnOldinstmrk, bool tbRunTurnoverBrokerage, bool tbTurnAutoreinitialize, string tcClearexchcode, string tcClearbooktypecode, string tcClearbooktype, int tnClearvallan);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ExecuteProcCashTurnbrok", ReplyAction="urn:DayToDayService/ExecuteProcCashTurnbrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ExecuteProcCashTurnbrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExecuteProcCashTurnbrok(string tcExchcode, string tcBooktype, string tcBooktypecode, int tnVallan, System.DateTime tdTrandate, int tnOptionpremiumcheck, int tnIgnorecustodiantrad, int tnManualoverride, int tnOnlyInst, int tnOnlyFamily, string tcStartfamily, int tnOnlyClient, string tcStartClient, int tnOnlyScrip, string tcStartscrip, int tnInstitutionalmarket, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ExecuteProcinstunmark", ReplyAction="urn:DayToDayService/ExecuteProcinstunmarkResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ExecuteProcinstunmarkStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExecuteProcinstunmark(System.Collections.Generic.List<Model.Institutionalsumm> mTradeList);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ExecuteProcCashRestoremarket", ReplyAction="urn:DayToDayService/ExecuteProcCashRestoremarketResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ExecuteProcCashRestoremarketStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExecuteProcCashRestoremarket(string tcExchcode, string tcBooktype, string tcBooktypecode, int tnVallan, string tcClientcode, string tcScripcode, string tcBuySell, int tninstitutionlot, int tninstitutionmarker, int tnBlockdeal, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ExecuteProcFoRestoremarket", ReplyAction="urn:DayToDayService/ExecuteProcFoRestoremarketResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ExecuteProcFoRestoremarketStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExecuteProcFoRestoremarket(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, string tcBuySell, int tninstitutionmarker, double tnStrikePrice, string tcOptiontype);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetBSE6a7afile", ReplyAction="urn:DayToDayService/GetBSE6a7afileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetBSE6a7afileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBSE6a7afile(out string tcBSE6a7afile, out Model.clsZipFile vFileDetail, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdtrandate, string tcExchangeOperation, string tcOddlotbooktypecode, int tnOddlotsettlement, string tcResponsefile, bool IsZoomCall, string[] tcZoomMenuDetails, string tcT1booktypecode, int tnT1Settlement, string tcOddlotT1booktypecode, int tnT1OddlotSettlement);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetOrddetwithTrade", ReplyAction="urn:DayToDayService/GetOrddetwithTradeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetOrddetwithTradeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetOrddetwithTrade(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstMark, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetOrderwisedetails", ReplyAction="urn:DayToDayService/GetOrderwisedetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetOrderwisedetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetOrderwisedetails(out string tcXMLFileName, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstitutionallot, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetClientCumulativeorddet", ReplyAction="urn:DayToDayService/GetClientCumulativeorddetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetClientCumulativeorddetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientCumulativeorddet(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstmark, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetExContractprint", ReplyAction="urn:DayToDayService/GetExContractprintResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetExContractprintStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetExContractprint(out string lcXmlFile, System.Collections.Generic.List<Model.Institutionalsumm> _ListContract, System.DateTime tdTrandate, int tnInstrateupdate, string tcOutput, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcScripfilter, int tnPrintbouncedcontract, string tcClientfilter, int tnOnlyfailures, int tnSortorder, int tnNewFormat, int tnUseStrikeprice, string tcOptionname, bool tblasttradedt, int tnNoofCopies, int tnGSTContract, string tcBuysellindicator, int tnEnableclearcorp, int tnentireproduct, int tnproductcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetSTPClientDet", ReplyAction="urn:DayToDayService/GetSTPClientDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetSTPClientDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetSTPClientDet(out int tnFTcount, out int tnNSDLcount, out int tnNSEITcount, out Model.clsZipFile tcFTfilename, out Model.clsZipFile tcNSDLfilename, out Model.clsZipFile tcNSEITfilename, string tcCashsettlementfilter, string tcExCashsettlementfilter, string tcClientfilter, System.DateTime tdTransactiondate, string tcFileformat, int tnBatchno, string tcExportforprovider, string tcfilepathforFT, string tcfilepathforNSDL, string tcfilepathforNSEIT, bool tbCashsegment, System.Collections.Generic.List<Model.Institutionalsumm> mlist, int tnSinglestp, int tnNewformat);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetBlockOmgeo", ReplyAction="urn:DayToDayService/GetBlockOmgeoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetBlockOmgeoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBlockOmgeo(out string tcBlockOmgeo, out Model.clsZipFile vFileDetail, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdtrandate, string tcExchangeOperation, int tnBlockfile, int tnMenuUniqueID, string tcCashsettlementfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetOmgeoBreakup", ReplyAction="urn:DayToDayService/GetOmgeoBreakupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetOmgeoBreakupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetOmgeoBreakup(string tcExchangecode, string tcBookType, string tcBooktypecode, int tnSettlement, System.DateTime TdTrandate, string tcFilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetOmgeoLevelrecdet", ReplyAction="urn:DayToDayService/GetOmgeoLevelrecdetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetOmgeoLevelrecdetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetOmgeoLevelrecdet(string tcMainstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getdefaultdownload", ReplyAction="urn:DayToDayService/getdefaultdownloadResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getdefaultdownloadStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getdefaultdownload();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/RoleCheck", ReplyAction="urn:DayToDayService/RoleCheckResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/RoleCheckStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<string> RoleCheck(string tcInstrole, string tcContractrole);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getGstvalues", ReplyAction="urn:DayToDayService/getGstvaluesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getGstvaluesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getGstvalues(string tcClientcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/FillSubscriptionCharges", ReplyAction="urn:DayToDayService/FillSubscriptionChargesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/FillSubscriptionChargesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FillSubscriptionCharges();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getlookup", ReplyAction="urn:DayToDayService/getlookupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getlookupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getlookup();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetSubScrpCharge", ReplyAction="urn:DayToDayService/GetSubScrpChargeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetSubScrpChargeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetSubScrpCharge(out string tcOutputfile, System.DateTime tdTransactiondate, int tnDatasessionid, string tcFilepath, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcSpecialjv, string tcOffsetaccount, System.DateTime tdJournaldate, string tcSpecialbooktypecode, int tnSpecialvallan, string tcChargesfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetLiqLayoutDetail", ReplyAction="urn:DayToDayService/GetLiqLayoutDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetLiqLayoutDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetLiqLayoutDetail();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/PaymentDeterminationDetails", ReplyAction="urn:DayToDayService/PaymentDeterminationDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/PaymentDeterminationDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile PaymentDeterminationDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getLastChqNo", ReplyAction="urn:DayToDayService/getLastChqNoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getLastChqNoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.DefaultBankDetails> getLastChqNo(System.Collections.Generic.List<Model.DefaultBankDetails> lotrfBank);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getRTGSLastCheqNo", ReplyAction="urn:DayToDayService/getRTGSLastCheqNoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getRTGSLastCheqNoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getRTGSLastCheqNo();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Paytoreleasenormal", ReplyAction="urn:DayToDayService/PaytoreleasenormalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/PaytoreleasenormalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Paytoreleasenormal(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginfirm, string tcSeries, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, int tnDelayedpaycharges, int tnDpcharges, System.DateTime tdDpstartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnIgnoremaxlogic, int tnRtgsgeneratechequeno, string tcRtgsseries, int tnExcludepoa, System.Collections.Generic.List<Model.DefaultBankDetails> loDefBank, System.Collections.Generic.List<Model.DefaultBankDetails> loTrsBank, string CsvFileName, int tnOnlyIntraday, int tnSpanchargecode, int tnFuturereceipt, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnTransfermodeclearance, int tnIgnoreAdhoc, int tnIgnorecusaaccount, int tnage, int tnIgnoreNriclient, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreCashVarmargin, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Paytoreleasesave", ReplyAction="urn:DayToDayService/PaytoreleasesaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/PaytoreleasesaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Paytoreleasesave(string tcPayxmlfile, string tcExchangecode, System.DateTime tdVoucherdate, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, int tnRtgsgeneratechequeno, int tnUseCommonsequence, int tnPurpose, bool lbFiltered);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getPayDetLastChqNo", ReplyAction="urn:DayToDayService/getPayDetLastChqNoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getPayDetLastChqNoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPayDetLastChqNo(System.Collections.Generic.List<Model.DefaultBankDetails> listBank);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getSettelmentMasterDetails", ReplyAction="urn:DayToDayService/getSettelmentMasterDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getSettelmentMasterDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettelmentMasterDetails(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/ExProcSettleMast", ReplyAction="urn:DayToDayService/ExProcSettleMastResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ExProcSettleMastStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExProcSettleMast(Model.SettelmentParam vGetProcSettleParam, string UserAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getDosReportSettelmentMaster", ReplyAction="urn:DayToDayService/getDosReportSettelmentMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getDosReportSettelmentMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosReportSettelmentMaster(out string p_OutputType, string tcExchange, string tcBooktype, int tnFileType, int tncopies, string tcfilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getClearingExchdet", ReplyAction="urn:DayToDayService/getClearingExchdetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getClearingExchdetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClearingExchdet(string tcExchange, string tcBooktypecode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getBankCodeDetails", ReplyAction="urn:DayToDayService/getBankCodeDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getBankCodeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBankCodeDetails(string bankRecoType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetBankRecoDetails", ReplyAction="urn:DayToDayService/GetBankRecoDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetBankRecoDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBankRecoDetails(Model.AutoBankRecoParam autoBankParam, string bankRecoType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getPayoutDateLimit", ReplyAction="urn:DayToDayService/getPayoutDateLimitResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getPayoutDateLimitStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<System.DateTime> getPayoutDateLimit(string exchangeCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/InsertReconcileRecords", ReplyAction="urn:DayToDayService/InsertReconcileRecordsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/InsertReconcileRecordsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string InsertReconcileRecords(string fileName, string bankCode, string bankRecoType, int tnIgnorecheck, int naspuniqueid);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/createReceiptImportFile", ReplyAction="urn:DayToDayService/createReceiptImportFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/createReceiptImportFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile createReceiptImportFile(string fileName, string bankCode, string bankRecoType, System.DateTime shortDate, System.DateTime workingDate, int tnPurpose);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getJvDetails", ReplyAction="urn:DayToDayService/getJvDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getJvDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getJvDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/JvSaveDetails", ReplyAction="urn:DayToDayService/JvSaveDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/JvSaveDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile JvSaveDetails(string FileName, string JvSeries, System.DateTime JvDate, string JvNumber, string JvExchange);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getBankDetails", ReplyAction="urn:DayToDayService/getBankDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getBankDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBankDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetMannualRecoDetails", ReplyAction="urn:DayToDayService/GetMannualRecoDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetMannualRecoDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMannualRecoDetails(Model.MannualBankRecoParam MannualBankParam, string tcBankcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SaveMannualRecoDetails", ReplyAction="urn:DayToDayService/SaveMannualRecoDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SaveMannualRecoDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveMannualRecoDetails(string tcBankrecoxmlfile, string vBankCode, System.DateTime vClearenceDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getMonthYearDetails", ReplyAction="urn:DayToDayService/getMonthYearDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getMonthYearDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMonthYearDetails(int tnStartYear, int tnEndYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getClientSecurity", ReplyAction="urn:DayToDayService/getClientSecurityResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getClientSecurityStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientSecurity(string tcBankCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetIBTLookup", ReplyAction="urn:DayToDayService/GetIBTLookupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetIBTLookupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetIBTLookup();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/UpdateIBT", ReplyAction="urn:DayToDayService/UpdateIBTResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/UpdateIBTStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateIBT(Model.ScIBTLookup vIBT);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getCustodialClientlisttable", ReplyAction="urn:DayToDayService/getCustodialClientlisttableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getCustodialClientlisttableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCustodialClientlisttable(string tcCashstring, string tcFostring, int tnclientcodeAngle, int tnScripCodeAngle);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SetCustodialDVPBreakup", ReplyAction="urn:DayToDayService/SetCustodialDVPBreakupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SetCustodialDVPBreakupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SetCustodialDVPBreakup(string Exchcode, string Groupcode, int Vallan, string ClientCode, string ScripCode, string Operation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getPoatoMarginPledge", ReplyAction="urn:DayToDayService/getPoatoMarginPledgeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getPoatoMarginPledgeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPoatoMarginPledge(System.DateTime tdPoadate, string tcScripfilter, string tcClientfilter, System.DateTime tdMarketdate, string tcPledgeedpcode, string tcPledgeedpid, int tnAngleselection, string tcOptiontype, string tcXmlfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getPledgeExecutiondt", ReplyAction="urn:DayToDayService/getPledgeExecutiondtResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getPledgeExecutiondtStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getPledgeExecutiondt();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/getproductdetails", ReplyAction="urn:DayToDayService/getproductdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/getproductdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getproductdetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/Exchangerecpayconversion", ReplyAction="urn:DayToDayService/ExchangerecpayconversionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/ExchangerecpayconversionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Exchangerecpayconversion(string tcRecpayfile, string tcExchangeOperation, string tcBankcode, string tcBankname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/UpdatePoatoMarginPledge", ReplyAction="urn:DayToDayService/UpdatePoatoMarginPledgeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/UpdatePoatoMarginPledgeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdatePoatoMarginPledge(string tcPledgeeDpcode, string tcPledgeeDpid, string tcMarginreqfile, string tcMachinIP, string tcEntryDoneAt, System.DateTime tdExecutiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetJvForReversalFinance", ReplyAction="urn:DayToDayService/GetJvForReversalFinanceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetJvForReversalFinanceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetJvForReversalFinance(string tcStartJvnumber, string tcEndJvnumber, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, out Model.clsZipFile vFileDetail);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetIpvDetails", ReplyAction="urn:DayToDayService/GetIpvDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetIpvDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetIpvDetails(System.DateTime dStartDate, System.DateTime dEndDate, string cClientCode, string cStatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/SetIpvDetails", ReplyAction="urn:DayToDayService/SetIpvDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/SetIpvDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SetIpvDetails(System.DateTime dStartDate, System.DateTime dEndDate, string cClientCode, string cFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetIpvDocumentDetails", ReplyAction="urn:DayToDayService/GetIpvDocumentDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetIpvDocumentDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetIpvDocumentDetails(System.DateTime dReceiptDate, string cClientCode, string cMobileNo, string cDocumentType, string cStatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:DayToDayService/GetsearchtdsClient", ReplyAction="urn:DayToDayService/GetsearchtdsClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:DayToDayService/GetsearchtdsClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetsearchtdsClient(string tcFirmnumber, string tcFiltercond, string tcBranchFilter, string tcSubstring);
    }
}
