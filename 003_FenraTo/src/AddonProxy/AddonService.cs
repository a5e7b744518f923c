namespace FenraTo.AddonProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="AddonProxy.AddonService")]
    public interface AddonService {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/UpdateAvailable", ReplyAction="urn:AddonService/UpdateAvailableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/UpdateAvailableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        bool UpdateAvailable(string CurrentVersion, string XAPFileName, ref byte[] UpdateFile, ref string ErrorMessage);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetNewVersionNo", ReplyAction="urn:AddonService/GetNewVersionNoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetNewVersionNoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string GetNewVersionNo(out string vVersionZipName, out int vNoOfFilesInZip, string vApplicationName, string vVersionFolderName, string DevDllVer, string vCurrentVersionNo);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/LogoutStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/Logout", ReplyAction="urn:AddonService/LogoutResponse")]
        void Logout(string cOperator);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/CheckConn", ReplyAction="urn:AddonService/CheckConnResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/CheckConnStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CheckConn();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/DownloadPdfZip", ReplyAction="urn:AddonService/DownloadPdfZipResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/DownloadPdfZipStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string DownloadPdfZip(string FileName);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/WELTEZASingleSignStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/WELTEZASingleSign", ReplyAction="urn:AddonService/WELTEZASingleSignResponse")]
        Model.modUser WELTEZASingleSign(string Token, string WELTEZAFirmNo, string WELTEZAFayear);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/OptionHistoryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/OptionHistory", ReplyAction="urn:AddonService/OptionHistoryResponse")]
        void OptionHistory(string MainMenu, string MenuName, int nAspUniqueid);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/OptionHistoryBaseStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/OptionHistoryBase", ReplyAction="urn:AddonService/OptionHistoryBaseResponse")]
        void OptionHistoryBase(string vMenuName, string vState);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/FiletoClszip", ReplyAction="urn:AddonService/FiletoClszipResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/FiletoClszipStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FiletoClszip(string mZipFileLocation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/LD_Payrequest", ReplyAction="urn:AddonService/LD_PayrequestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/LD_PayrequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile LD_Payrequest(string tcFirmselection, string tcFinancialyear, string tcCodeSelection, string tcPaycategory, string tcProducts, string tcBranch, int tnBranch, string tcNBFC, int tnIntraday, int tnIncludeMargin, int tnIgnoreSubBroker, ref string p_Error, ref string p_Date);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/LD_Payrequest_LoadedStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/LD_Payrequest_Loaded", ReplyAction="urn:AddonService/LD_Payrequest_LoadedResponse")]
        Model.clsZipFile LD_Payrequest_Loaded();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/LD_MELVATOR_Payrequest_Loaded", ReplyAction="urn:AddonService/LD_MELVATOR_Payrequest_LoadedResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/LD_MELVATOR_Payrequest_LoadedStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile LD_MELVATOR_Payrequest_Loaded();
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/DuplicateChequeNoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/DuplicateChequeNo", ReplyAction="urn:AddonService/DuplicateChequeNoResponse")]
        void DuplicateChequeNo(string CashBank, string ChequeNo, string VoucherNo);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/DuplClientChqNoStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/DuplClientChqNo", ReplyAction="urn:AddonService/DuplClientChqNoResponse")]
        void DuplClientChqNo(string CashBank, string ChequeNo, string VoucherNo);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetFirmDetails", ReplyAction="urn:AddonService/GetFirmDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetFirmDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFirmDetails(out string p_Error, out string p_DllVersion, out string ReportURI, out string ChatURI, out string tcBrokerName, out string RegAdd1, out string RegAdd2, out string RegAdd3, out string CorrAdd1, out string CorrAdd2, out string CorrAdd3, out bool DuplexEnable, out bool MultiLogin, out int NetTCPPort);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/DownloadFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/DownloadFile", ReplyAction="urn:AddonService/DownloadFileResponse")]
        Model.clsZipFile DownloadFile(string FileName);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetCTCLTemplateMasterRecordsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetCTCLTemplateMasterRecords", ReplyAction="urn:AddonService/GetCTCLTemplateMasterRecordsResponse")]
        Model.clsZipFile GetCTCLTemplateMasterRecords(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string tcCalledFor);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetCTCLTemplateMasterGrid", ReplyAction="urn:AddonService/GetCTCLTemplateMasterGridResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetCTCLTemplateMasterGridStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetCTCLTemplateMasterGrid(out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> InstTempID, string InstTempCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getCTCLTemplateInstrumentDetail", ReplyAction="urn:AddonService/getCTCLTemplateInstrumentDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getCTCLTemplateInstrumentDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCTCLTemplateInstrumentDetail();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getCTCLTemplateMasterSave", ReplyAction="urn:AddonService/getCTCLTemplateMasterSaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getCTCLTemplateMasterSaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string getCTCLTemplateMasterSave(string vMasterGrid, string vMasterData, string UserAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/LoadEquateData", ReplyAction="urn:AddonService/LoadEquateDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/LoadEquateDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile LoadEquateData(string Segment, string Code, string Symbol, string Series, string InstrumntName, string ExpiryDate, string OptionType, int StrikePriceFrom, int StrikePriceTo, bool DateChange);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/LoadExpiryDateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/LoadExpiryDate", ReplyAction="urn:AddonService/LoadExpiryDateResponse")]
        Model.clsZipFile LoadExpiryDate(string Segmnet);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/fillBuySellStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/fillBuySell", ReplyAction="urn:AddonService/fillBuySellResponse")]
        Model.clsZipFile fillBuySell();
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/UpdateInstruTempDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/UpdateInstruTempDetails", ReplyAction="urn:AddonService/UpdateInstruTempDetailsResponse")]
        string UpdateInstruTempDetails(Model.InstruTempDetailsParams objInstruTempDetParams);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetDataValidationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetDataValidation", ReplyAction="urn:AddonService/GetDataValidationResponse")]
        Model.clsZipFile GetDataValidation(int lnOrderPreference, string lcFirstExchange, string lcSecondExchange, string lcOffsetAc);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetGlobalOffsetMaster", ReplyAction="urn:AddonService/GetGlobalOffsetMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetGlobalOffsetMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetGlobalOffsetMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/UpdateGlobalOffsetMaster", ReplyAction="urn:AddonService/UpdateGlobalOffsetMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/UpdateGlobalOffsetMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateGlobalOffsetMaster(Model.GlobalOffsetMasterParam vGlobalOffsetMaster, string useraction);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getGlobalOffsetAccCriteriaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getGlobalOffsetAccCriteria", ReplyAction="urn:AddonService/getGlobalOffsetAccCriteriaResponse")]
        Model.clsZipFile getGlobalOffsetAccCriteria(string searchCriteria);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getOffSetAccDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getOffSetAccDetails", ReplyAction="urn:AddonService/getOffSetAccDetailsResponse")]
        Model.clsZipFile getOffSetAccDetails(string lcOffsetac, string lcSubString);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetOffSetDrCrDetails", ReplyAction="urn:AddonService/GetOffSetDrCrDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetOffSetDrCrDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetOffSetDrCrDetails();
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/SendSMSStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/SendSMS", ReplyAction="urn:AddonService/SendSMSResponse")]
        string SendSMS(out System.Collections.Generic.List<Model.SMSSEND> UpdateList, out string Errorlist, int ReportCode, string FileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getWritoffBal", ReplyAction="urn:AddonService/getWritoffBalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getWritoffBalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getWritoffBal();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/ExProcWriteOff", ReplyAction="urn:AddonService/ExProcWriteOffResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/ExProcWriteOffStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExProcWriteOff(out Model.clsZipFile OutputDatFile, Model.WriteOffExProcParam vGetWriteOffExProcExeParm, string icfiledirectoryPath, int nchkFilegen, string FileName);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getClientlisttableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getClientlisttable", ReplyAction="urn:AddonService/getClientlisttableResponse")]
        Model.clsZipFile getClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetOffSetDetails", ReplyAction="urn:AddonService/GetOffSetDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetOffSetDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetOffSetDetails(string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/ClientDatatable", ReplyAction="urn:AddonService/ClientDatatableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/ClientDatatableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ClientDatatable(string ctxtOffsetac, string SubString);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/Offsetdrcrexepr", ReplyAction="urn:AddonService/OffsetdrcrexeprResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/OffsetdrcrexeprStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.OffDeCrExeParm> Offsetdrcrexepr(System.Collections.Generic.List<Model.OffDeCrExeParm> vGetOffDeCrExeParm);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/UserConfigStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/UserConfig", ReplyAction="urn:AddonService/UserConfigResponse")]
        void UserConfig([System.ServiceModel.MessageParameterAttribute(Name="UserConfig")] Model.Login.modUserConfig UserConfig1);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getUserConfigDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getUserConfigDetails", ReplyAction="urn:AddonService/getUserConfigDetailsResponse")]
        byte[] getUserConfigDetails();
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetCompanyMastertDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetCompanyMastertDetails", ReplyAction="urn:AddonService/GetCompanyMastertDetailsResponse")]
        Model.clsZipFile GetCompanyMastertDetails();
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetReportSettingsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetReportSettings", ReplyAction="urn:AddonService/GetReportSettingsResponse")]
        Model.clsZipFile GetReportSettings();
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/UpdateSelectedTemplateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/UpdateSelectedTemplate", ReplyAction="urn:AddonService/UpdateSelectedTemplateResponse")]
        void UpdateSelectedTemplate(int ID, string lcAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetAllTemplates", ReplyAction="urn:AddonService/GetAllTemplatesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetAllTemplatesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetAllTemplates();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/LD_GetNorkomMast", ReplyAction="urn:AddonService/LD_GetNorkomMastResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/LD_GetNorkomMastStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile LD_GetNorkomMast(int tnEntireDate, int tnEntireModified, System.DateTime tdFromDate, System.DateTime tdToDate, int tnEntireBranch, string tcBrcode, int tnEntireRegion, string tcRegCode, ref string p_Error, out string tcXmlFileName);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getNorkomMasterDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getNorkomMasterDetails", ReplyAction="urn:AddonService/getNorkomMasterDetailsResponse")]
        Model.clsZipFile getNorkomMasterDetails(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getMasterDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getMasterDetails", ReplyAction="urn:AddonService/getMasterDetailsResponse")]
        Model.clsZipFile getMasterDetails(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/fnClientValidate", ReplyAction="urn:AddonService/fnClientValidateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/fnClientValidateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string fnClientValidate(string p_str, string p_Error);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getClientDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getClientDetails", ReplyAction="urn:AddonService/getClientDetailsResponse")]
        Model.clsZipFile getClientDetails(int tnRowHandle, string tcClientCode, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getChequeDetails", ReplyAction="urn:AddonService/getChequeDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getChequeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getChequeDetails(string tcAcCode, string tcCheque, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getClientFilter", ReplyAction="urn:AddonService/getClientFilterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getClientFilterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientFilter(int tnCorrelate, string tcSeriesBrCode, string tcSearchFilter, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/UpdateAutoCashBank", ReplyAction="urn:AddonService/UpdateAutoCashBankResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/UpdateAutoCashBankStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateAutoCashBank(string p_ComionStr, string p_LoginDet, string p_Str, ref string p_msg);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getDigitalContract", ReplyAction="urn:AddonService/getDigitalContractResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getDigitalContractStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDigitalContract(string Clientcode, System.DateTime StartDate, System.DateTime EndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getDigitalContractClient", ReplyAction="urn:AddonService/getDigitalContractClientResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getDigitalContractClientStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDigitalContractClient(System.DateTime StartDate, System.DateTime EndDate, string tcClientCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/DigtalContract", ReplyAction="urn:AddonService/DigtalContractResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/DigtalContractStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DigtalContract(System.Collections.Generic.List<Model.DigitalContract> _DigCont);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/DigtalContractSave", ReplyAction="urn:AddonService/DigtalContractSaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/DigtalContractSaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DigtalContractSave(System.Collections.Generic.List<Model.DigitalContract> _DigCont);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/CommonRolesDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/CommonRolesDetails", ReplyAction="urn:AddonService/CommonRolesDetailsResponse")]
        string CommonRolesDetails(out System.Collections.Generic.List<string> RoleButton, string AddRole, string EditRole, string DeleteRole);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/SPBulkVouchDel", ReplyAction="urn:AddonService/SPBulkVouchDelResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/SPBulkVouchDelStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SPBulkVouchDel(string tcStarVou, string tcEndVou, string Option);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/PaymentRequest_Britevan_ClientListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/PaymentRequest_Britevan_ClientList", ReplyAction="urn:AddonService/PaymentRequest_Britevan_ClientListResponse")]
        Model.clsZipFile PaymentRequest_Britevan_ClientList(string tcMainstring);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/PaymentRequest_BritevanStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/PaymentRequest_Britevan", ReplyAction="urn:AddonService/PaymentRequest_BritevanResponse")]
        Model.clsZipFile PaymentRequest_Britevan(out System.Collections.Generic.List<double> tnLastReqAmtToken, string tcClientCode, int tnIntraday, int IncludeMarginAc);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/ExecYearSpanreverse", ReplyAction="urn:AddonService/ExecYearSpanreverseResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/ExecYearSpanreverseStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.clsZipFile> ExecYearSpanreverse(out System.Collections.Generic.List<string> lstError, Model.OffDeCrExeParm vGetOffDeCrExeParm, System.Collections.Generic.List<Model.getSettlementMaster> _lstSettel);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getChqRetDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getChqRetDetails", ReplyAction="urn:AddonService/getChqRetDetailsResponse")]
        Model.clsZipFile getChqRetDetails(Model.modChqRetDetailsparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getStatusMemoDetails", ReplyAction="urn:AddonService/getStatusMemoDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getStatusMemoDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getStatusMemoDetails(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/SaveChqRetDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/SaveChqRetDetails", ReplyAction="urn:AddonService/SaveChqRetDetailsResponse")]
        string SaveChqRetDetails(System.Collections.Generic.List<Model.modChqRetDetails> list, Model.modChqRetDetailsparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getLastRowCbox", ReplyAction="urn:AddonService/getLastRowCboxResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getLastRowCboxStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<string> getLastRowCbox();
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getChqRetAuditDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getChqRetAuditDetails", ReplyAction="urn:AddonService/getChqRetAuditDetailsResponse")]
        Model.clsZipFile getChqRetAuditDetails(Model.modChqRetDetailsparam param);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getImportClientMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getImportClientMaster", ReplyAction="urn:AddonService/getImportClientMasterResponse")]
        Model.clsZipFile getImportClientMaster(string tcFilename, int tnEmailstatus, string tcBendpcode, string tcBendpid, int tcTotalRec, int tcSucessRec, decimal tcRecPrec);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetDpMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetDpMaster", ReplyAction="urn:AddonService/GetDpMasterResponse")]
        Model.clsZipFile GetDpMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptiontype);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getBasketBreakupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getBasketBreakup", ReplyAction="urn:AddonService/getBasketBreakupResponse")]
        Model.clsZipFile getBasketBreakup(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, System.DateTime OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getExchangeDetailsWithBookType", ReplyAction="urn:AddonService/getExchangeDetailsWithBookTypeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getExchangeDetailsWithBookTypeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchangeDetailsWithBookType();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/UnMarkBankRecon", ReplyAction="urn:AddonService/UnMarkBankReconResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/UnMarkBankReconStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile UnMarkBankRecon(System.Collections.Generic.List<Model.UnMarkBankReconData> lstUnMarkBankReco, string OptionName);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getstockexhcangecodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getstockexhcangecode", ReplyAction="urn:AddonService/getstockexhcangecodeResponse")]
        string getstockexhcangecode(string tcOperationtype);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/UpdateBankRecoVoucherDate", ReplyAction="urn:AddonService/UpdateBankRecoVoucherDateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/UpdateBankRecoVoucherDateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string UpdateBankRecoVoucherDate(Model.BankRecoVoucherDateRequestSC objBankRecoVoucherDateRequestSC);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getSettlementMaster", ReplyAction="urn:AddonService/getSettlementMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getSettlementMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSettlementMaster(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getSpanPenaltyMasters", ReplyAction="urn:AddonService/getSpanPenaltyMastersResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getSpanPenaltyMastersStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getSpanPenaltyMasters();
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/UpdateSpanPenaltyStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/UpdateSpanPenalty", ReplyAction="urn:AddonService/UpdateSpanPenaltyResponse")]
        Model.clsZipFile UpdateSpanPenalty(Model.SpanPenaltyJVRequestSC objSpanPenaltyJVRequest, System.DateTime dtTransDate, string strOptionName);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getAccountDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getAccountDetails", ReplyAction="urn:AddonService/getAccountDetailsResponse")]
        Model.clsZipFile getAccountDetails(Model.AccountDetailsReqParams objAccountDetailsReq, string AccountType);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/VerifyDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/VerifyDetails", ReplyAction="urn:AddonService/VerifyDetailsResponse")]
        Model.clsZipFile VerifyDetails(Model.Form10DBVerificationRequestSC objVerificationReq);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetFirmMaster", ReplyAction="urn:AddonService/GetFirmMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetFirmMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFirmMaster(out Model.clsZipFile ScripExcep, string lcException);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/LASClientAutoMarkup", ReplyAction="urn:AddonService/LASClientAutoMarkupResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/LASClientAutoMarkupStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string LASClientAutoMarkup(string FirmNumber, string FinancialYear, string SecondFimrnumber);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetFirmChangeAmountHistory", ReplyAction="urn:AddonService/GetFirmChangeAmountHistoryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetFirmChangeAmountHistoryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFirmChangeAmountHistory(string FirmNumber, string FinancialYear, string SecondFimrnumber);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/ShortageTradeFileScStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/ShortageTradeFileSc", ReplyAction="urn:AddonService/ShortageTradeFileScResponse")]
        Model.clsZipFile ShortageTradeFileSc(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstShortageTrade);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getArbitrialCloseOut", ReplyAction="urn:AddonService/getArbitrialCloseOutResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getArbitrialCloseOutStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getArbitrialCloseOut(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstArbitrialCloseOut);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/ExchangeMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/ExchangeMaster", ReplyAction="urn:AddonService/ExchangeMasterResponse")]
        Model.clsZipFile ExchangeMaster();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/NilBrokerage", ReplyAction="urn:AddonService/NilBrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/NilBrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string NilBrokerage([System.ServiceModel.MessageParameterAttribute(Name="NilBrokerage")] string NilBrokerage1);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/JournalVoucherReinitilize", ReplyAction="urn:AddonService/JournalVoucherReinitilizeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/JournalVoucherReinitilizeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile JournalVoucherReinitilize(string VoucherType, string tnReInitilization);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetTotalVoucherStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetTotalVoucher", ReplyAction="urn:AddonService/GetTotalVoucherResponse")]
        int GetTotalVoucher();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetHavalaCopySC", ReplyAction="urn:AddonService/GetHavalaCopySCResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetHavalaCopySCStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetHavalaCopySC(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetCommodityDeliverySC", ReplyAction="urn:AddonService/GetCommodityDeliverySCResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetCommodityDeliverySCStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetCommodityDeliverySC(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/ProductStockMovement", ReplyAction="urn:AddonService/ProductStockMovementResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/ProductStockMovementStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ProductStockMovement(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstProductStockMovement);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/EffectiveLedgerBalSC", ReplyAction="urn:AddonService/EffectiveLedgerBalSCResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/EffectiveLedgerBalSCStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile EffectiveLedgerBalSC(out string tcFileName, out Model.clsZipFile vFileDetail, string ClientCode, int lnSegment, string Segment, System.DateTime TransDate, int lnExportclearbalance, int lnForthadddr, string tcOption, string tcMainstring, int tnEntirecompanies);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/BankResponseFileSC", ReplyAction="urn:AddonService/BankResponseFileSCResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/BankResponseFileSCStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile BankResponseFileSC(out Model.clsZipFile loOutFile, System.Collections.Generic.List<Model.UnMarkBankReconData> lstBankResponse);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/NoDmtDeliverySC", ReplyAction="urn:AddonService/NoDmtDeliverySCResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/NoDmtDeliverySCStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile NoDmtDeliverySC(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstNoDmtDelivery, System.DateTime tdTransDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/RefreshMisMarketRateSc", ReplyAction="urn:AddonService/RefreshMisMarketRateScResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/RefreshMisMarketRateScStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile RefreshMisMarketRateSc(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/SaveMarketRateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/SaveMarketRate", ReplyAction="urn:AddonService/SaveMarketRateResponse")]
        Model.clsZipFile SaveMarketRate(System.Collections.Generic.List<Model.NBFCValData> lstMisMarketRateData);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetCALTATRAContractSpecificationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetCALTATRAContractSpecification", ReplyAction="urn:AddonService/GetCALTATRAContractSpecificationResponse")]
        Model.clsZipFile GetCALTATRAContractSpecification(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcScripmasterfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetSolvazaScrip", ReplyAction="urn:AddonService/GetSolvazaScripResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetSolvazaScripStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetSolvazaScrip(System.DateTime tdFromDate, System.DateTime tdToDate, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/AuditNotionalMFSc", ReplyAction="urn:AddonService/AuditNotionalMFScResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/AuditNotionalMFScStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile AuditNotionalMFSc(System.DateTime tdFromDate, System.DateTime tdToDate);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetBranchDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetBranchDetails", ReplyAction="urn:AddonService/GetBranchDetailsResponse")]
        Model.clsZipFile GetBranchDetails();
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/SebiMtfOffsetdrcrStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/SebiMtfOffsetdrcr", ReplyAction="urn:AddonService/SebiMtfOffsetdrcrResponse")]
        Model.clsZipFile SebiMtfOffsetdrcr(out Model.clsZipFile tcOutputfile, Model.OffDeCrExeParm vGetOffDeCrExeParm);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getHRTEntryDetails", ReplyAction="urn:AddonService/getHRTEntryDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getHRTEntryDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getHRTEntryDetails(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/UpdateHRTEntryDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/UpdateHRTEntryDetails", ReplyAction="urn:AddonService/UpdateHRTEntryDetailsResponse")]
        string UpdateHRTEntryDetails(Model.GlobalOffsetMasterParam vGlobalOffsetMaster, string useraction);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/InsertAutoDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/InsertAutoDetails", ReplyAction="urn:AddonService/InsertAutoDetailsResponse")]
        string InsertAutoDetails(System.Collections.Generic.List<Model.ModelValtetoScheduler> lstDetails);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetHirerchyDetails", ReplyAction="urn:AddonService/GetHirerchyDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetHirerchyDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetHirerchyDetails();
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/AddHirerchyMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/AddHirerchyMaster", ReplyAction="urn:AddonService/AddHirerchyMasterResponse")]
        string AddHirerchyMaster(Model.ModHirerchyMaster param);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetHierarchy_DataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetHierarchy_Data", ReplyAction="urn:AddonService/GetHierarchy_DataResponse")]
        Model.clsZipFile GetHierarchy_Data(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/HierarchyExcelDet", ReplyAction="urn:AddonService/HierarchyExcelDetResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/HierarchyExcelDetStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile HierarchyExcelDet(string tcSearchKey, string tcsubstring);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/SaveDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/SaveData", ReplyAction="urn:AddonService/SaveDataResponse")]
        string SaveData(Model.ModFEPreferenceDetails mTempSetting, string UserAction);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetFrontendTempDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetFrontendTempData", ReplyAction="urn:AddonService/GetFrontendTempDataResponse")]
        Model.clsZipFile GetFrontendTempData();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getMasterData", ReplyAction="urn:AddonService/getMasterDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getMasterDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMasterData(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/ExportSpanPayinChrg", ReplyAction="urn:AddonService/ExportSpanPayinChrgResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/ExportSpanPayinChrgStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportSpanPayinChrg(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnClearbalance);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getKycDoc", ReplyAction="urn:AddonService/getKycDocResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getKycDocStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getKycDoc(string ClientCode, string FileType);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getExchfilenameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getExchfilename", ReplyAction="urn:AddonService/getExchfilenameResponse")]
        string getExchfilename(string tcExchange, System.DateTime tdTransactiondate, string tcFileType, string tcBooktypecode, string tcBankcode, string tcBankfileformat, int tnSettlement, out string tcFileFormat);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getCanclibankStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getCanclibank", ReplyAction="urn:AddonService/getCanclibankResponse")]
        Model.clsZipFile getCanclibank(string tcOpt, int tnEntireClient, string tcStartclientcode, string tcEndclientcode, string tcClientfilter, string FileExt);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getcanaraexportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getcanaraexport", ReplyAction="urn:AddonService/getcanaraexportResponse")]
        Model.clsZipFile getcanaraexport(string tcfilename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getSampleFiles", ReplyAction="urn:AddonService/getSampleFilesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getSampleFilesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        byte[] getSampleFiles(string cFileType, string cInternalFileFormat);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/SendForgetPasswordStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/SendForgetPassword", ReplyAction="urn:AddonService/SendForgetPasswordResponse")]
        string SendForgetPassword(string cUserID, string cUserName, string cFirmNumber, string cEmailID, string cMobileNo, string cSendingFrom, out string vVerificationCode);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/SetUserPasswordStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/SetUserPassword", ReplyAction="urn:AddonService/SetUserPasswordResponse")]
        string SetUserPassword(string cUserID, string cUserName, string cFirmNumber, string cPassword, string cVerificationCode);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/getdealerrankStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/getdealerrank", ReplyAction="urn:AddonService/getdealerrankResponse")]
        Model.clsZipFile getdealerrank(Model.dealerranking vparam, out string lcFilename, out Model.clsZipFile tcdealerfile);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/ManualpositionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/Manualposition", ReplyAction="urn:AddonService/ManualpositionResponse")]
        Model.clsZipFile Manualposition(string tcDatacriteria, string tcFirmfilter, System.DateTime tdPoadate, string tcFirstexfile, string tcSecondexfile, string tcExportdatafor, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnIpaddress, int tnLoginFirm, int tnSoftwareprovider, int tnActiveclients, int tnNricfs, int tnNriclearstocks, int tnIgnorePoabenefitflag, int tnIgnoreprovider, int tnPersonalhaircut, int tnIncludemarginstock, int tnIgnoreSebimtfmarginstock, int tnClearstocksfornonpoa, int tnAboveage, string tcExchangecode, string tcBooktypecode, string tcExchangeoperation, int tnDealermaster, int tnDealerfrontcode, int tnIgnoreofferforbuy, out Model.clsZipFile toGridVal, int tnIgnoreSebimtf);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetFormDefaultParam", ReplyAction="urn:AddonService/GetFormDefaultParamResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetFormDefaultParamStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        byte[] GetFormDefaultParam(string cOptionName, int nReportCode);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/SaveDefSettingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/SaveDefSetting", ReplyAction="urn:AddonService/SaveDefSettingResponse")]
        string SaveDefSetting(Model.LayoutSC mParam);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/SendOTPStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/SendOTP", ReplyAction="urn:AddonService/SendOTPResponse")]
        System.Collections.Generic.Dictionary<string, string> SendOTP(string cUserID, string cFirmNumber, Model.OtpMedium cOtpMedium);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:AddonService/GetRolesDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:AddonService/GetRolesDetails", ReplyAction="urn:AddonService/GetRolesDetailsResponse")]
        System.Collections.Generic.List<string> GetRolesDetails(string AddRole, string EditRole, string DeleteRole);
    }
}
