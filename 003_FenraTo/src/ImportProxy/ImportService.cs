#pragma warning disable 1591

namespace FenraTo.ImportProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="ImportProxy.ImportService")]
    public interface ImportService {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/ImportHairCut", ReplyAction="urn:ImportService/ImportHairCutResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/ImportHairCutStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ImportHairCut(string tcFilename, string tcExchange, System.DateTime tdTransactionDate, int tnImpTZScrip, string lcmainfilename, int tnApprovedScrip, int tnmutualver, int inapplytopledgescrips);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getExchangeMaster", ReplyAction="urn:ImportService/getExchangeMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getExchangeMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchangeMaster();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/Ftodinvar", ReplyAction="urn:ImportService/FtodinvarResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/FtodinvarStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Ftodinvar(string tcFilename, string tcOperation, double tnAddpercentage, int tnAddVarToCurrent);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/PaymentImport", ReplyAction="urn:ImportService/PaymentImportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/PaymentImportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile PaymentImport(out int nBatchNo, string mResult, string tcOptionName, string PayDetFileName, string icmainfilename, string tcPayxmlFile, bool tlReversepayment, bool tbFileterd);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/ImportBankMICR", ReplyAction="urn:ImportService/ImportBankMICRResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/ImportBankMICRStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ImportBankMICR(string tcFilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/ImportPhysicalClient", ReplyAction="urn:ImportService/ImportPhysicalClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/ImportPhysicalClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ImportPhysicalClient(string tcFilename, string tcfirmname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/ODINWebMapping", ReplyAction="urn:ImportService/ODINWebMappingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/ODINWebMappingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ODINWebMapping(string tcfirmnumber, string tcContactfile, string tcBlankemailaddress, string tcBlankmobilenumber, System.DateTime tdDateofbirth, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getOdin2faexport", ReplyAction="urn:ImportService/getOdin2faexportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getOdin2faexportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getOdin2faexport(string tcFirmnumber, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnVendornumber, int tnLoginLevel);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/ODINfirmlist", ReplyAction="urn:ImportService/ODINfirmlistResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/ODINfirmlistStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ODINfirmlist();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/PaymentReqImport", ReplyAction="urn:ImportService/PaymentReqImportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/PaymentReqImportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile PaymentReqImport(string tcFilename, int tnIgnorepay, string lcmainfilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/Bankmapping", ReplyAction="urn:ImportService/BankmappingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/BankmappingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> Bankmapping(string tcFilename, string tcFirmnumber, string tcOdinResponsefile, int tnIncludedormant, string tcFormOption, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlymodified);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/UpdateClientMaster", ReplyAction="urn:ImportService/UpdateClientMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/UpdateClientMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile UpdateClientMaster(string tcFileName, string tcBulkUpdateOption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getImportSpiceReversal", ReplyAction="urn:ImportService/getImportSpiceReversalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getImportSpiceReversalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getImportSpiceReversal(string tcFilename, string tcOptionType, string tcExchange, string tcOperation, string tcSegmentPer, long tnSpanShot, System.DateTime tdTransDt);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getDpDetails", ReplyAction="urn:ImportService/getDpDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getDpDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDpDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getPOARegistration", ReplyAction="urn:ImportService/getPOARegistrationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getPOARegistrationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getPOARegistration(out Model.clsZipFile vFileDetail, string tcExchange, string tcDpId, string tcPOAId, string tcSpicePOAFile, string tcOptionType, string tcDDPIclient);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getRCBCLMaster", ReplyAction="urn:ImportService/getRCBCLMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getRCBCLMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getRCBCLMaster();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getRCBDLConversion", ReplyAction="urn:ImportService/getRCBDLConversionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getRCBDLConversionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getRCBDLConversion(out Model.clsZipFile vFileDetail, string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcFiletoimport, System.DateTime tdPayoutdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getNSEPrnFile", ReplyAction="urn:ImportService/getNSEPrnFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getNSEPrnFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNSEPrnFile(out Model.clsZipFile vFileDetail, string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, string tcFiletype, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcCdslFiletoimport, string tcNsdlFiletoImport, System.DateTime tdPayoutdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getARBDLConversion", ReplyAction="urn:ImportService/getARBDLConversionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getARBDLConversionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getARBDLConversion(out Model.clsZipFile vFileDetail, string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcFiletoimport, System.DateTime tdPayoutDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getNSESqOffConversion", ReplyAction="urn:ImportService/getNSESqOffConversionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getNSESqOffConversionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNSESqOffConversion(out string tcFileimport, out Model.clsZipFile vFileDetail, string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, int tnIgnoreStt);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/CheckTradeRole", ReplyAction="urn:ImportService/CheckTradeRoleResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/CheckTradeRoleStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CheckTradeRole(string strRoleName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getSeriesBankDetails", ReplyAction="urn:ImportService/getSeriesBankDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getSeriesBankDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSeriesBankDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getExtBankFileInterface", ReplyAction="urn:ImportService/getExtBankFileInterfaceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getExtBankFileInterfaceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExtBankFileInterface(out Model.clsZipFile vFileDetail, string tcFilename, string tcSeries, string tcBankcode, string tcExchange, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, int tnAngleselection, int tnIgnoreThirdpartychq, string tcFiletype, string tcBanktype, int tnProductcode, string tcFiletoimport, string tcMainFilename, int tnAccountnumberpluscode, int tnPurpose);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getBenInformation", ReplyAction="urn:ImportService/getBenInformationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getBenInformationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBenInformation(out Model.clsZipFile vFileDetail, System.DateTime tdBenStkDate, int tnAngleSelection, string tcFiletoimport, int tnBenexchange, string tcFirmfilter, string vOptionType, string tcExchange);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getFirmMaster", ReplyAction="urn:ImportService/getFirmMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getFirmMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFirmMaster();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getArbitrageClients", ReplyAction="urn:ImportService/getArbitrageClientsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getArbitrageClientsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> getArbitrageClients(int tnAngleSelection, System.DateTime tdCloseoutdate, string tcFohavingfilter, string tcExchangecode, string tcBooktypecode, int tnSettlement);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getClearingMembers", ReplyAction="urn:ImportService/getClearingMembersResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getClearingMembersStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> getClearingMembers(int tnSimplymergefile, System.DateTime tdCloseoutdate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcPs03file, string tcPs04file);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getFOBanScripExport", ReplyAction="urn:ImportService/getFOBanScripExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getFOBanScripExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFOBanScripExport(out Model.clsZipFile vFileDetail, string tcMarketfile, string tcBannedfile, string tcOperation, System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/Omnenowderivativesbanned", ReplyAction="urn:ImportService/OmnenowderivativesbannedResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/OmnenowderivativesbannedStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Omnenowderivativesbanned(out string tcBannedscrips, out string tcUnbannedscrips, out Model.clsZipFile vFileDetail, string tcMarketfile, string tcBannedfile, string tcOperation, System.DateTime tdTransactiondate, bool tlOmnesysfile, string tcExchangecode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/getImportEKYC", ReplyAction="urn:ImportService/getImportEKYCResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/getImportEKYCStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getImportEKYC(Model.getEKYCImport vgetEKYCImport, string tcModified, string tcCalledFrom);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:ImportService/GetRolesDetails", ReplyAction="urn:ImportService/GetRolesDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ImportService/GetRolesDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<string> GetRolesDetails(string AddRole, string EditRole, string DeleteRole);
    }
}

#pragma warning restore 1591
