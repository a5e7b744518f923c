namespace FenraTo.MISReportProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="MISReportProxy.MISReportsService")]
    public interface MISReportsService {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getusername", ReplyAction="urn:MISReportsService/getusernameResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getusernameStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getusername();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getTransBillDataCheckDetails", ReplyAction="urn:MISReportsService/getTransBillDataCheckDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getTransBillDataCheckDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getTransBillDataCheckDetails(Model.modTrnasBillDataCheckparam param);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getclientbrokslabdtl", ReplyAction="urn:MISReportsService/getclientbrokslabdtlResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getclientbrokslabdtlStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getclientbrokslabdtl(Model.ClientBrokerageSlabDetailParamSC mClientBrokerageParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditOffOrderEntry", ReplyAction="urn:MISReportsService/getAuditOffOrderEntryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditOffOrderEntryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditOffOrderEntry(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode, int tnIgnoreacctopname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditClientMaster", ReplyAction="urn:MISReportsService/getAuditClientMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditClientMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditClientMaster(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditClientDtls", ReplyAction="urn:MISReportsService/getAuditClientDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditClientDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditClientDtls(int tnAngleselection, string tcFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditSegActiveDtls", ReplyAction="urn:MISReportsService/getAuditSegActiveDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditSegActiveDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditSegActiveDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditPhyCertificate", ReplyAction="urn:MISReportsService/getAuditPhyCertificateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditPhyCertificateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditPhyCertificate(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditFirmBehaviour", ReplyAction="urn:MISReportsService/getAuditFirmBehaviourResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditFirmBehaviourStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditFirmBehaviour(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditFrontEndLimit", ReplyAction="urn:MISReportsService/getAuditFrontEndLimitResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditFrontEndLimitStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditFrontEndLimit(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditJournal", ReplyAction="urn:MISReportsService/getAuditJournalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditJournalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditJournal(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcOperatorCode, int tnVoucher, string tcVoucherFrom, string tcVoucherTo, int tnVoucherDate, int tnSortingFilter, string tcOperation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditClientDpAccounts", ReplyAction="urn:MISReportsService/getAuditClientDpAccountsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditClientDpAccountsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditClientDpAccounts(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditCashBank", ReplyAction="urn:MISReportsService/getAuditCashBankResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditCashBankStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditCashBank(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountFilter, int tnIgnoreacctopname, int tnAcctorOperator, int tnVoucher, string tcVoucherFrom, string tcVoucherTo, string tcOperation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAntiMoneyLaundering", ReplyAction="urn:MISReportsService/getAntiMoneyLaunderingResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAntiMoneyLaunderingStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAntiMoneyLaundering(System.DateTime tdTransactionDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditUserModification", ReplyAction="urn:MISReportsService/getAuditUserModificationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditUserModificationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditUserModification(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditUserLogon", ReplyAction="urn:MISReportsService/getAuditUserLogonResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditUserLogonStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditUserLogon(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcOperator);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditDemat", ReplyAction="urn:MISReportsService/getAuditDematResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditDematStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditDemat(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountFilter, int tnIgnoreacctopname, int tnAcctorOperator, string tcExchangefilter, string tcBooktypefilter, string tcSettlementfilter, string tcOperation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getInstitutionalMarketDifference", ReplyAction="urn:MISReportsService/getInstitutionalMarketDifferenceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getInstitutionalMarketDifferenceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInstitutionalMarketDifference(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, float tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/BusinessVolume", ReplyAction="urn:MISReportsService/BusinessVolumeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/BusinessVolumeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile BusinessVolume(string tcExchangeString, string tcProductString, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/DosBusinessVolume", ReplyAction="urn:MISReportsService/DosBusinessVolumeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/DosBusinessVolumeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DosBusinessVolume(out string p_OutputType, int tnEntireexchange, int tnEntireProduct, string tcProductCode, string tcProdDesc, string tcExchangecode, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditCollateralDetails", ReplyAction="urn:MISReportsService/getAuditCollateralDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditCollateralDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditCollateralDetails(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, int tnCollType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditTransactionChanges", ReplyAction="urn:MISReportsService/getAuditTransactionChangesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditTransactionChangesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditTransactionChanges(System.DateTime vAuditStartDate, System.DateTime vAuditEndDate, int vOperator, string vAccountFilter, int vIgnoreAcctOpnName, int vAcctorOperator, string vExchangeFilter, string vBookTypeFilter, string vSettlementFilter, string vOperation);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditFatcaDetails", ReplyAction="urn:MISReportsService/getAuditFatcaDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditFatcaDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditFatcaDetails(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditJobbingDtls", ReplyAction="urn:MISReportsService/getAuditJobbingDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditJobbingDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditJobbingDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditDeliveryDtls", ReplyAction="urn:MISReportsService/getAuditDeliveryDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditDeliveryDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditDeliveryDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getFirmTurnplusbrok", ReplyAction="urn:MISReportsService/getFirmTurnplusbrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getFirmTurnplusbrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getFirmTurnplusbrok(out string tcXMLFileName, int tnAngleselection, int tnEntireExchange, string tcExchangeCode, int tnEntireBookType, string tcBookTypeCode, int tnStartSettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcFirmFilter, int tnEntireproduct, string tcProductfilter, int tnTurnonStrike, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetChartData", ReplyAction="urn:MISReportsService/GetChartDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetChartDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        System.Collections.Generic.List<Model.getFirmTurnplusbrok> GetChartData(string vFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getBrOprProfileBasicDtls", ReplyAction="urn:MISReportsService/getBrOprProfileBasicDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getBrOprProfileBasicDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBrOprProfileBasicDtls();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getBranchOptProfile", ReplyAction="urn:MISReportsService/getBranchOptProfileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getBranchOptProfileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchOptProfile(out System.Collections.Generic.List<string> RoleButton, string tcOperator);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/BranchOptProfileUpdate", ReplyAction="urn:MISReportsService/BranchOptProfileUpdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/BranchOptProfileUpdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string BranchOptProfileUpdate(Model.BranchOperatorProfileParam vBranchOperatorProfileParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getITTurnoverReport", ReplyAction="urn:MISReportsService/getITTurnoverReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getITTurnoverReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getITTurnoverReport(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/DosITTurnover", ReplyAction="urn:MISReportsService/DosITTurnoverResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/DosITTurnoverStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DosITTurnover(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tnCopies, string tcFilename, string tcOptionType, string tcReportOutput);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getChangePymtReqStatus", ReplyAction="urn:MISReportsService/getChangePymtReqStatusResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getChangePymtReqStatusStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getChangePymtReqStatus(System.DateTime tdStartdate, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SaveChangePymtReqStatus", ReplyAction="urn:MISReportsService/SaveChangePymtReqStatusResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/SaveChangePymtReqStatusStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveChangePymtReqStatus(string p_Str, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getClientriskData", ReplyAction="urn:MISReportsService/getClientriskDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getClientriskDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientriskData(bool RecAddClient, int tnIgnoreswprovider);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetFilterData", ReplyAction="urn:MISReportsService/GetFilterDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetFilterDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFilterData(int tnignoreswprov);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetProbablespanDetails", ReplyAction="urn:MISReportsService/GetProbablespanDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetProbablespanDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetProbablespanDetails(System.DateTime tdStartdate, System.DateTime tdEndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAFLFileExport", ReplyAction="urn:MISReportsService/getAFLFileExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAFLFileExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAFLFileExport(out Model.clsZipFile tcOutputfile, System.DateTime tdTransactionDate, System.DateTime tdFinancialDate, string tcSegmenttype, string tcFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditMFNotional", ReplyAction="urn:MISReportsService/getAuditMFNotionalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditMFNotionalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditMFNotional(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditTerminalBrok", ReplyAction="urn:MISReportsService/getAuditTerminalBrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditTerminalBrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditTerminalBrok(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditStateDetails", ReplyAction="urn:MISReportsService/getAuditStateDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditStateDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditStateDetails(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditBenMaster", ReplyAction="urn:MISReportsService/getAuditBenMasterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditBenMasterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditBenMaster(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditLockTable", ReplyAction="urn:MISReportsService/getAuditLockTableResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditLockTableStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditLockTable(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditOpeningBal", ReplyAction="urn:MISReportsService/getAuditOpeningBalResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditOpeningBalStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditOpeningBal(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditHavala", ReplyAction="urn:MISReportsService/getAuditHavalaResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditHavalaStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditHavala(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditBillSum", ReplyAction="urn:MISReportsService/getAuditBillSumResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditBillSumStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditBillSum(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditNoDelivery", ReplyAction="urn:MISReportsService/getAuditNoDeliveryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditNoDeliveryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditNoDelivery(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getHrtBlockAudit", ReplyAction="urn:MISReportsService/getHrtBlockAuditResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getHrtBlockAuditStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getHrtBlockAudit(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, string OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getEmailregister", ReplyAction="urn:MISReportsService/getEmailregisterResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getEmailregisterStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getEmailregister(Model.modSMSDetailReportparam vmodSMSDetailReportparam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getSettlementDetails", ReplyAction="urn:MISReportsService/getSettlementDetailsResponse")]
        Model.clsZipFile getSettlementDetails(string tcDateCategory, System.DateTime tdTransactionDate, string tcSegment);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/InsertEmailLog", ReplyAction="urn:MISReportsService/InsertEmailLogResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/InsertEmailLogStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string InsertEmailLog(string filePath, string fileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getPledgeCode", ReplyAction="urn:MISReportsService/getPledgeCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getPledgeCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPledgeCode();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getomnyfileexp", ReplyAction="urn:MISReportsService/getomnyfileexpResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getomnyfileexpStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getomnyfileexp(out Model.clsZipFile tcOutputfile, System.DateTime tdTransactionDate, System.DateTime tdFinancialDate, string tcSegmenttype, string tcFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getInspBookofAccounts", ReplyAction="urn:MISReportsService/getInspBookofAccountsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getInspBookofAccountsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInspBookofAccounts(System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/ExportInspBookofAccounts", ReplyAction="urn:MISReportsService/ExportInspBookofAccountsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/ExportInspBookofAccountsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile ExportInspBookofAccounts(out string tcBookAcFile, out Model.clsZipFile vFileDetail, System.Collections.Generic.List<Model.InspBookofAcctsSC> _listBookAc);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getOurGainCalc", ReplyAction="urn:MISReportsService/getOurGainCalcResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getOurGainCalcStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getOurGainCalc(System.DateTime ldStartDate, System.DateTime ldEndDate, int lnReversal);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetRMClientDetails", ReplyAction="urn:MISReportsService/GetRMClientDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetRMClientDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetRMClientDetails(string tcStatus, string fileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getDormantSuspensionDetail", ReplyAction="urn:MISReportsService/getDormantSuspensionDetailResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getDormantSuspensionDetailStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDormantSuspensionDetail(Model.DormantSuspensionDetail DormantSuspansionParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/dosEmailLogReg", ReplyAction="urn:MISReportsService/dosEmailLogRegResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/dosEmailLogRegStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile dosEmailLogReg(out string p_opType, Model.modSMSDetailReportparam vmodSMSDetailReportparam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SebiReportSave", ReplyAction="urn:MISReportsService/SebiReportSaveResponse")]
        string SebiReportSave(System.DateTime TransDate, System.DateTime PayinDate, string ModeofSettle, int TotalClient, string lcFileName, System.DateTime tdVoucherDate, string BatchNo);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getClientLedgerAndStockClearanceDetails", ReplyAction="urn:MISReportsService/getClientLedgerAndStockClearanceDetailsResponse")]
        Model.clsZipFile getClientLedgerAndStockClearanceDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/fundsecflushout", ReplyAction="urn:MISReportsService/fundsecflushoutResponse")]
        Model.clsZipFile fundsecflushout(
                    int tnDatasessionid, 
                    string tcBackend, 
                    string tcMainstring, 
                    string tcSubstring, 
                    string tcLedgerFilter, 
                    System.DateTime tdTodaydate, 
                    int tnAngleselection, 
                    string tcClientFilter, 
                    string tcCollateralFilter, 
                    string tcDbfalias, 
                    int tnScripvarmargin, 
                    int tnClearbalance, 
                    int tnEntireexchange, 
                    System.DateTime tdMarketdate, 
                    System.DateTime tdPoadate, 
                    System.DateTime tdMaxdate, 
                    int tnIgnoreIlliquid, 
                    double tnCloseout, 
                    double tnAdditionalmargin, 
                    string tcDatacriteria, 
                    int tnChargeInterest, 
                    int tnCreditInterest, 
                    System.DateTime tdIntstartdate, 
                    System.DateTime tdIntenddate, 
                    int tnIncludemargin, 
                    int tnExcludefo, 
                    int tnSetoff, 
                    string tcExchangecode, 
                    double interestAbove, 
                    int tnIgnoreHaircut, 
                    int tnClearstocks, 
                    int Collateraladd, 
                    double tnStocktimes, 
                    int tnEntirebank, 
                    string tcBankcode, 
                    short tnIgnorespanmaster, 
                    short tnIgnoreInstitution, 
                    int tnIngoreInactiveClient, 
                    short tnConsideralldone, 
                    int tnProcessall, 
                    int tnIncludeTurnover, 
                    System.DateTime tdIlliquiddate, 
                    int tnIgnoresebimtfclient, 
                    int tnTotaldays, 
                    int tnIgnoreProaccounts, 
                    int tnIgnoreSebimtfproduct, 
                    int tnPledgeignore, 
                    System.DateTime tdPledgedate, 
                    int tnExcludeFutureoffmarket, 
                    int tnIgnoreAdhoc, 
                    double tnMaximumretentionamount, 
                    int tnIgnorecusaaccount, 
                    int tnZeroAccount, 
                    System.DateTime tdSettlementdate, 
                    int tnOnlycreditaccount, 
                    double tnAdditionalpercentage, 
                    System.DateTime tdPayindate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/fundsecannexure", ReplyAction="urn:MISReportsService/fundsecannexureResponse")]
        Model.clsZipFile fundsecannexure(
                    int tnDatasessionid, 
                    string tcBackend, 
                    string tcMainstring, 
                    string tcSubstring, 
                    string tcLedgerFilter, 
                    System.DateTime tdTodaydate, 
                    int tnAngleselection, 
                    string tcClientFilter, 
                    string tcCollateralFilter, 
                    string tcDbfalias, 
                    int tnScripvarmargin, 
                    int tnClearbalance, 
                    int tnEntireexchange, 
                    System.DateTime tdMarketdate, 
                    System.DateTime tdPoadate, 
                    System.DateTime tdMaxdate, 
                    int tnIgnoreIlliquid, 
                    double tnCloseout, 
                    double tnAdditionalmargin, 
                    string tcDatacriteria, 
                    int tnChargeInterest, 
                    int tnCreditInterest, 
                    System.DateTime tdIntstartdate, 
                    System.DateTime tdIntenddate, 
                    int tnIncludemargin, 
                    int tnExcludefo, 
                    int tnSetoff, 
                    string tcExchangecode, 
                    double interestAbove, 
                    int tnIgnoreHaircut, 
                    short tnConsideralldone, 
                    System.DateTime tdPayindate, 
                    int tnApplyhaircuttorelstock, 
                    int tnBatchnumber, 
                    System.DateTime tdIlliquiddate, 
                    int tnIgnoreSebimtfproduct, 
                    int tnIgnoreAdhoc, 
                    System.DateTime tdSettlementdate, 
                    int tnIgnorespanmaster);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/clifundsecflushout", ReplyAction="urn:MISReportsService/clifundsecflushoutResponse")]
        Model.clsZipFile clifundsecflushout(
                    int tnDatasessionid, 
                    string tcBackend, 
                    string tcMainstring, 
                    string tcSubstring, 
                    string tcLedgerFilter, 
                    System.DateTime tdTodaydate, 
                    int tnAngleselection, 
                    string tcClientFilter, 
                    string tcCollateralFilter, 
                    string tcDbfalias, 
                    int tnScripvarmargin, 
                    int tnClearbalance, 
                    int tnEntireexchange, 
                    System.DateTime tdMarketdate, 
                    System.DateTime tdPoadate, 
                    System.DateTime tdMaxdate, 
                    int tnIgnoreIlliquid, 
                    double tnCloseout, 
                    double tnAdditionalmargin, 
                    string tcDatacriteria, 
                    string tcFinancialyear, 
                    int tnChargeInterest, 
                    int tnCreditInterest, 
                    System.DateTime tdIntstartdate, 
                    System.DateTime tdIntenddate, 
                    int tnIncludemargin, 
                    int tnExcludefo, 
                    int tnSetoff, 
                    string tcExchangecode, 
                    double tnChargeabove, 
                    string tcClientcode, 
                    string tcBranchcode, 
                    int tnIgnoreHaircut, 
                    System.DateTime tdIlliquiddate, 
                    int tnIgnoreSebimtfproduct, 
                    System.DateTime tdPayindate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/findemexport", ReplyAction="urn:MISReportsService/findemexportResponse")]
        Model.clsZipFile findemexport(
                    out int tnBatchnumber, 
                    System.DateTime tdVoucherdate, 
                    System.DateTime tdStartdate, 
                    string lcFileName, 
                    string tcSeriescode, 
                    string tcSeriestag, 
                    string tcNarrationline1, 
                    string tcNarrationline2, 
                    string tcNarrationline3, 
                    string tcNarrationline4, 
                    string tcCashbankcode, 
                    string tcExchangecode, 
                    int tnCqddno, 
                    System.DateTime tdTodaydate, 
                    System.DateTime tdPoadate, 
                    System.DateTime tdMarketDate, 
                    string tcDatacriteria, 
                    int tnClearstocks, 
                    int tnCollateralAdd, 
                    int tnApplyHaircut, 
                    bool IsBradeLin, 
                    int tnLowestratefirst, 
                    int tnConsideralldone, 
                    int tnScripvarmargin, 
                    int tnRtgsgeneratechequeno, 
                    int tnIgnoreinactive, 
                    string tcCliTransferfile, 
                    System.DateTime tdIlliquiddate, 
                    int tnIgnoreSebimtfproduct, 
                    int tnPledgeignore, 
                    System.DateTime tdPledgedate, 
                    int tnExcludeFutureoffmarket, 
                    int tnUppersideqty, 
                    int tnTransfertodefault, 
                    int tnIgnorecusaaccount, 
                    System.DateTime tdPayindate, 
                    int tnUsecommonsequence);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/BradeLinfindemexport", ReplyAction="urn:MISReportsService/BradeLinfindemexportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/BradeLinfindemexportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile BradeLinfindemexport(
                    out int tnBatchnumber, 
                    string lcFileName, 
                    System.DateTime tdStartdate, 
                    string tcBenholdingxmlfile, 
                    string tcExchangecode, 
                    System.DateTime tdVoucherdate, 
                    System.DateTime tdTodaydate, 
                    System.DateTime tdPoadate, 
                    System.DateTime tdMarketdate, 
                    string tcDatacriteria, 
                    int tnClearstocks, 
                    int tnCollateraladd, 
                    int tnApplyhaircut, 
                    short tnConsideralldone, 
                    int tnScripvarmargin, 
                    System.Collections.Generic.List<string> fileName, 
                    System.DateTime tdIlliquiddate, 
                    int tnIgnoreSebimtfproduct, 
                    int tnPledgeignore, 
                    System.DateTime tdPledgedate, 
                    int tnExcludeFutureoffmarket, 
                    int tnIgnorecusaaccount, 
                    System.DateTime tdPayindate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/lastchequenoAndShowCash", ReplyAction="urn:MISReportsService/lastchequenoAndShowCashResponse")]
        System.Collections.Generic.List<string> lastchequenoAndShowCash(string tcAccounttype, string tcCashbankcode, string tcSeriescode, int tnVoucherno);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getSettlementmaster", ReplyAction="urn:MISReportsService/getSettlementmasterResponse")]
        Model.clsZipFile getSettlementmaster(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getLetterTheme", ReplyAction="urn:MISReportsService/getLetterThemeResponse")]
        Model.clsZipFile getLetterTheme(
                    out string messageBody, 
                    int tnDatasessionid, 
                    string tcBackend, 
                    string tcMainstring, 
                    string tcSubstring, 
                    string tcLedgerFilter, 
                    System.DateTime tdTodaydate, 
                    int tnAngleselection, 
                    string tcClientFilter, 
                    string tcCollateralFilter, 
                    string tcDbfalias, 
                    int tnScripvarmargin, 
                    int tnClearbalance, 
                    int tnEntireexchange, 
                    System.DateTime tdMarketdate, 
                    System.DateTime tdPoadate, 
                    System.DateTime tdMaxdate, 
                    int tnIgnoreIlliquid, 
                    double tnCloseout, 
                    double tnAdditionalmargin, 
                    string tcDatacriteria, 
                    int tnChargeInterest, 
                    int tnCreditInterest, 
                    System.DateTime tdIntstartdate, 
                    System.DateTime tdIntenddate, 
                    int tnIncludemargin, 
                    int tnExcludefo, 
                    int tnSetoff, 
                    string tcExchangecode, 
                    double interestAbove, 
                    int tnIgnoreHaircut, 
                    System.DateTime tdVoucherDate, 
                    short tnConsideralldone, 
                    int addCollateral, 
                    int benHolding, 
                    System.DateTime DematTranDate, 
                    int tnLowestratefirst, 
                    bool tlFinanceIncludemarginaccount, 
                    int tnApplyhaircuttorelstock, 
                    int tnPrintFinStat, 
                    int tnPrintDematStat, 
                    int tnBatchnumber, 
                    System.DateTime tdIlliquiddate, 
                    int tnIgnoreSebimtfproduct, 
                    int tnIncludepreviousyear, 
                    int tnIgnoreAdhoc, 
                    System.DateTime tdSettlementdate, 
                    int tnIgnorespanmaster);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getExchangeDetails", ReplyAction="urn:MISReportsService/getExchangeDetailsResponse")]
        Model.clsZipFile getExchangeDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getExchangeDetailsWithBookType", ReplyAction="urn:MISReportsService/getExchangeDetailsWithBookTypeResponse")]
        Model.clsZipFile getExchangeDetailsWithBookType();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/FinDemExportProgress", ReplyAction="urn:MISReportsService/FinDemExportProgressResponse")]
        double FinDemExportProgress(out double TotalRecords);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetLayout", ReplyAction="urn:MISReportsService/GetLayoutResponse")]
        Model.clsZipFile GetLayout(string reportCode, string reportName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetLayoutStream", ReplyAction="urn:MISReportsService/GetLayoutStreamResponse")]
        Model.clsZipFile GetLayoutStream(string reportCode, string reportName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SaveLayout", ReplyAction="urn:MISReportsService/SaveLayoutResponse")]
        string SaveLayout(string path);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/UpdateLayout", ReplyAction="urn:MISReportsService/UpdateLayoutResponse")]
        string UpdateLayout(string path);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/DeleteLayout", ReplyAction="urn:MISReportsService/DeleteLayoutResponse")]
        string DeleteLayout(Model.LetterLayout layout);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SaveMailBody", ReplyAction="urn:MISReportsService/SaveMailBodyResponse")]
        string SaveMailBody(string MailBody, string reportCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/InsertClientTransfer", ReplyAction="urn:MISReportsService/InsertClientTransferResponse")]
        string InsertClientTransfer(string fileName, string tcExchange, string tcSettlement, System.DateTime tdTransactionDate, int tnUniqueMenuID);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/Fambrokmth", ReplyAction="urn:MISReportsService/FambrokmthResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/FambrokmthStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Fambrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/Robrokmth", ReplyAction="urn:MISReportsService/RobrokmthResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/RobrokmthStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Robrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getMisMasterDetails", ReplyAction="urn:MISReportsService/getMisMasterDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getMisMasterDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMisMasterDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetLayoutGrid", ReplyAction="urn:MISReportsService/GetLayoutGridResponse")]
        Model.clsZipFile GetLayoutGrid(string reportCode, string reportName, string cSoftwareType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetLayoutStreamGrid", ReplyAction="urn:MISReportsService/GetLayoutStreamGridResponse")]
        byte[] GetLayoutStreamGrid(string reportCode, string reportName, string cSoftwaretype);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SaveLayoutGrid", ReplyAction="urn:MISReportsService/SaveLayoutGridResponse")]
        string SaveLayoutGrid(string fileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/DeleteLayoutGrid", ReplyAction="urn:MISReportsService/DeleteLayoutGridResponse")]
        string DeleteLayoutGrid(string fileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/CTCLTerminalBrok", ReplyAction="urn:MISReportsService/CTCLTerminalBrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/CTCLTerminalBrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile CTCLTerminalBrok(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getCTCLMasterDetails", ReplyAction="urn:MISReportsService/getCTCLMasterDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getCTCLMasterDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCTCLMasterDetails(string lcProductFirmFilter, string lcBranchFirmFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/Familycrossmonth", ReplyAction="urn:MISReportsService/FamilycrossmonthResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/FamilycrossmonthStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Familycrossmonth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/DalvezoInterface", ReplyAction="urn:MISReportsService/DalvezoInterfaceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/DalvezoInterfaceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DalvezoInterface(string tcFirmNumber, System.DateTime tdStartDate, System.DateTime tdEndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/ExportDalvezoInterface", ReplyAction="urn:MISReportsService/ExportDalvezoInterfaceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/ExportDalvezoInterfaceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string ExportDalvezoInterface(string tcFirmNumber, System.DateTime tdStartDate, System.DateTime tdEndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getDataCategory", ReplyAction="urn:MISReportsService/getDataCategoryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getDataCategoryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDataCategory();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/DownloadZip", ReplyAction="urn:MISReportsService/DownloadZipResponse")]
        Model.clsZipFile DownloadZip(string FileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/Fambreakupbrokmth", ReplyAction="urn:MISReportsService/FambreakupbrokmthResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/FambreakupbrokmthStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Fambreakupbrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/Introbrokmth", ReplyAction="urn:MISReportsService/IntrobrokmthResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/IntrobrokmthStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Introbrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/Introbrokcompmth", ReplyAction="urn:MISReportsService/IntrobrokcompmthResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/IntrobrokcompmthStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Introbrokcompmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/Introcrossmonth", ReplyAction="urn:MISReportsService/IntrocrossmonthResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/IntrocrossmonthStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Introcrossmonth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/Introbreakupbrokmth", ReplyAction="urn:MISReportsService/IntrobreakupbrokmthResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/IntrobreakupbrokmthStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Introbreakupbrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getValtetoScheduler", ReplyAction="urn:MISReportsService/getValtetoSchedulerResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getValtetoSchedulerStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
		Model.clsZipFile getValtetoScheduler(string tcDatacriteria, string tcFirmfilter, System.DateTime tdPoadate, string tcStockfile, string tcPoafile, string tcFilepath, string tcFirmnumber, string tcFinancialyear, string tcExportdatafor, int tnPoaSeperateFile, int tnTodelben, [System.ServiceModel.MessageParameterAttribute(Name="tnPoaseperatefile")] int tnPoaseperatefile1, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnBranchsort, int tnEntirestock, int tnExternalpoa, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnNriclearstocks, int tnIgnoreprovider, int tnPersonalhaircut, int tnIncludemarginstock, int tnIscollateral, int tnProductenabled, int tnCostaverageprice, int tnIgnoreSebimtfmarginstock, int tnStockbifurcation, int tnGlobalaverageprice, int tnPortfolioprice, int tnPoabankseperatefile, double tnPoabankhaircut, int tnClearstocksfornonpoa, int tnAboveage, int tnVaratcfhaircut, int tnPledgeinvocation, string tcExchangeoperation, System.DateTime tdTransactiondate, int tnIgnoreofferforbuy, System.DateTime tdTranminusdate, int tnPledgenosell, int tnIncludenonpoa, int tnIgnorecusastocks, double tnSarsforsalehaircut, System.DateTime tdEndTransactiondate, int tnIncludenonpoafreestocks, int tnIgnoreSebimtf, int tnOnlybencusaccount, int tnFastmethod);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/OutSourceStatic", ReplyAction="urn:MISReportsService/OutSourceStaticResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/OutSourceStaticStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile OutSourceStatic(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdTodate, int tncommodity, string tcImportClientList);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetFirmList", ReplyAction="urn:MISReportsService/GetFirmListResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetFirmListStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFirmList();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetTransactionlessdate", ReplyAction="urn:MISReportsService/GetTransactionlessdateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetTransactionlessdateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetTransactionlessdate(string tcfirmnumber, System.DateTime tdfromdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/OutSourceStaticSummary", ReplyAction="urn:MISReportsService/OutSourceStaticSummaryResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/OutSourceStaticSummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile OutSourceStaticSummary(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdLessdate, string tcFileformat, int tnCommodity);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/OutSourceStaticnewformat", ReplyAction="urn:MISReportsService/OutSourceStaticnewformatResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/OutSourceStaticnewformatStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile OutSourceStaticnewformat(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdTodate, int tncommodity, string tcImportClientList, int tnBounceContract, string FileFormat);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/DuplicateMobileDetails", ReplyAction="urn:MISReportsService/DuplicateMobileDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/DuplicateMobileDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DuplicateMobileDetails(string tcFirmfilter, int tnEntireFirm);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/DuplicateEmailDetails", ReplyAction="urn:MISReportsService/DuplicateEmailDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/DuplicateEmailDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DuplicateEmailDetails(string tcFirmfilter, int tnEntireFirm);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/FirmDetails", ReplyAction="urn:MISReportsService/FirmDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/FirmDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile FirmDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getHRRTReport", ReplyAction="urn:MISReportsService/getHRRTReportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getHRRTReportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getHRRTReport(System.DateTime tdStartdate, System.DateTime tdEnddate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SpanIntCalFillDetails", ReplyAction="urn:MISReportsService/SpanIntCalFillDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/SpanIntCalFillDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SpanIntCalFillDetails(string tcOptionType, out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/Arbitrageinterest", ReplyAction="urn:MISReportsService/ArbitrageinterestResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/ArbitrageinterestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Arbitrageinterest(out string CsvFileName, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, string tcFirmFilter, string tcClientfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getInstturnbrokerage", ReplyAction="urn:MISReportsService/getInstturnbrokerageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getInstturnbrokerageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getInstturnbrokerage(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetClientRiskTemplate", ReplyAction="urn:MISReportsService/GetClientRiskTemplateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetClientRiskTemplateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientRiskTemplate(out int count, System.Nullable<int> RecordNum, bool AllRecords, out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetMarginType", ReplyAction="urn:MISReportsService/GetMarginTypeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetMarginTypeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetMarginType();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetRiskID", ReplyAction="urn:MISReportsService/GetRiskIDResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetRiskIDStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetRiskID();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SetClientRiskTemplate", ReplyAction="urn:MISReportsService/SetClientRiskTemplateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/SetClientRiskTemplateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SetClientRiskTemplate(int RiskTemplateID, string Risktemplatecode, string RiskTemplateDetails, string squareofftime, string UserAction);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetTemplateCode", ReplyAction="urn:MISReportsService/GetTemplateCodeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetTemplateCodeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetTemplateCode(out System.Collections.Generic.List<string> RoleButton);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetRiskTemplateDetails", ReplyAction="urn:MISReportsService/GetRiskTemplateDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetRiskTemplateDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetRiskTemplateDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SetClientRiskDetails", ReplyAction="urn:MISReportsService/SetClientRiskDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/SetClientRiskDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SetClientRiskDetails(string ClientCode, string Risktemplatecode, string RiskTemplateDetails, string squareofftime, string UserAction, string tcBranchfilter, string tcFamilyfilter, string tcRegionfilter, string tcZonalfilter, string tcDealerfilter, string tcSubfamilyfilter, string tcIntroducerfilter, string tcRelatioshipfilter, string tcTeamleaderfilter, string SaveFlag, int tnIgnoreswprovider, string filename);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetClientRiskDetails", ReplyAction="urn:MISReportsService/GetClientRiskDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetClientRiskDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientRiskDetails(out int count, System.Nullable<int> RecordNum, bool AllRecords, bool RecAddClient);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetClientRiskDetailsBrowse", ReplyAction="urn:MISReportsService/GetClientRiskDetailsBrowseResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetClientRiskDetailsBrowseStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientRiskDetailsBrowse();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/billplusfinance", ReplyAction="urn:MISReportsService/billplusfinanceResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/billplusfinanceStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile billplusfinance(System.DateTime dtStartDate, System.DateTime dtEndDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetStatusAndExchange", ReplyAction="urn:MISReportsService/GetStatusAndExchangeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetStatusAndExchangeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetStatusAndExchange(string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/OrdAssistChrgDetails", ReplyAction="urn:MISReportsService/OrdAssistChrgDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/OrdAssistChrgDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile OrdAssistChrgDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getOrderAssistcharges", ReplyAction="urn:MISReportsService/getOrderAssistchargesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getOrderAssistchargesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getOrderAssistcharges(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getCrossMonthDetails", ReplyAction="urn:MISReportsService/getCrossMonthDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getCrossMonthDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCrossMonthDetails(out int lnAllowOtherIncome, string _OptionType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getCrossmonth", ReplyAction="urn:MISReportsService/getCrossmonthResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getCrossmonthStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCrossmonth(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string tcSorting, string OptType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getExtraLevies", ReplyAction="urn:MISReportsService/getExtraLeviesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getExtraLeviesStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExtraLevies(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, int tnEntireproduct, string tnProductcode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getExtraLeviesDosFile", ReplyAction="urn:MISReportsService/getExtraLeviesDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getExtraLeviesDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExtraLeviesDosFile(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcClientCode, string lcClientName, string OptionType, string tnReportOutput, int tnEntireproduct, string tnProductcode, string tcBookTypeName, string lcReportType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getCrossMonthDosFile", ReplyAction="urn:MISReportsService/getCrossMonthDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getCrossMonthDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCrossMonthDosFile(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string p_XmlFileName, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcClientCode, string lcClientName, string OptionType, string tnReportOutput);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAdvanceSelection", ReplyAction="urn:MISReportsService/getAdvanceSelectionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAdvanceSelectionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAdvanceSelection();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetTurnover", ReplyAction="urn:MISReportsService/GetTurnoverResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetTurnoverStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetTurnover(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string tcDbfalias, string tcTransactiontype, string OptType, string tcSorting, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, string tcClientCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getTurnOverDosFile", ReplyAction="urn:MISReportsService/getTurnOverDosFileResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getTurnOverDosFileStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getTurnOverDosFile(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string p_XmlFileName, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string OptType, string tnReportOutput, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/DosDelBrokChkFileCreation", ReplyAction="urn:MISReportsService/DosDelBrokChkFileCreationResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/DosDelBrokChkFileCreationStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile DosDelBrokChkFileCreation(string cZipFileName, string calledFor, int tnCopies, string CompName, string tcOutputFilename, System.DateTime tcTransactionDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getDeliverybrokeragecheck", ReplyAction="urn:MISReportsService/getDeliverybrokeragecheckResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getDeliverybrokeragecheckStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDeliverybrokeragecheck(string tcSettlementfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getDupIDMaster", ReplyAction="urn:MISReportsService/getDupIDMasterResponse")]
        Model.clsZipFile getDupIDMaster(string lcOption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getDuplicateIDDosFile", ReplyAction="urn:MISReportsService/getDuplicateIDDosFileResponse")]
        Model.clsZipFile getDuplicateIDDosFile(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string p_xmlfile, string lctxtfilename, int tncopies, string tcBackend, string lctelnofen, string p_OutputType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getDuplicateID", ReplyAction="urn:MISReportsService/getDuplicateIDResponse")]
        Model.clsZipFile getDuplicateID(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, string p_OutputType);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getusedunusedchequedetails", ReplyAction="urn:MISReportsService/getusedunusedchequedetailsResponse")]
        Model.clsZipFile getusedunusedchequedetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getusedunusedDosFile", ReplyAction="urn:MISReportsService/getusedunusedDosFileResponse")]
        Model.clsZipFile getusedunusedDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SpaninterestcalculationCSV", ReplyAction="urn:MISReportsService/SpaninterestcalculationCSVResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/SpaninterestcalculationCSVStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SpaninterestcalculationCSV(string CsvFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getMasterDetails", ReplyAction="urn:MISReportsService/getMasterDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getMasterDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getMasterDetails(string Option);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getDebtCredtAnalysis", ReplyAction="urn:MISReportsService/getDebtCredtAnalysisResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getDebtCredtAnalysisStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDebtCredtAnalysis(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, int tnAgeingasperLD, string tcFirmfilter, string tcActiveClients, ref string p_Error, out string lcXmlFileName, out System.Collections.Generic.List<string> RoleButton, out string tcSebiageingdate, string tcColumnHeader, int tnIncludepreviousyear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/DebtCrdtSave", ReplyAction="urn:MISReportsService/DebtCrdtSaveResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/DebtCrdtSaveStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string DebtCrdtSave(string p_Str, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/DownloadPDF", ReplyAction="urn:MISReportsService/DownloadPDFResponse")]
        byte[] DownloadPDF(string DocUrl, long Offset, int BufferSize);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SoftwareTypeLoad", ReplyAction="urn:MISReportsService/SoftwareTypeLoadResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/SoftwareTypeLoadStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile SoftwareTypeLoad();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/MenuOperatorLoadedEvent", ReplyAction="urn:MISReportsService/MenuOperatorLoadedEventResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/MenuOperatorLoadedEventStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile MenuOperatorLoadedEvent(System.DateTime dtFromDate, System.DateTime dtToDate, string cSoftwareType, string cFiredFrom);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getDailyHitData", ReplyAction="urn:MISReportsService/getDailyHitDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getDailyHitDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDailyHitData(Model.modDailyHitParam DailyHitParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getExchCompInitialDetails", ReplyAction="urn:MISReportsService/getExchCompInitialDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getExchCompInitialDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchCompInitialDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getExchourCompare", ReplyAction="urn:MISReportsService/getExchourCompareResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getExchourCompareStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchourCompare(Model.ExchOurComparisionParam ExchOurComparParam);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getActualProfitLoss", ReplyAction="urn:MISReportsService/getActualProfitLossResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getActualProfitLossStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getActualProfitLoss(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getDosActualProfitLoss", ReplyAction="urn:MISReportsService/getDosActualProfitLossResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getDosActualProfitLossStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDosActualProfitLoss(out string p_OutputType, int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, System.DateTime tdMarketdate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditAcGeneralDtls", ReplyAction="urn:MISReportsService/getAuditAcGeneralDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditAcGeneralDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditAcGeneralDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, bool llCSVFile, out Model.clsZipFile loUccDetails);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditMasterDtls", ReplyAction="urn:MISReportsService/getAuditMasterDtlsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditMasterDtlsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditMasterDtls();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getBuySell", ReplyAction="urn:MISReportsService/getBuySellResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getBuySellStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBuySell(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdLedgerdate, string Option);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getNetIncomeDetails", ReplyAction="urn:MISReportsService/getNetIncomeDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getNetIncomeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getNetIncomeDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getBranchIncome", ReplyAction="urn:MISReportsService/getBranchIncomeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getBranchIncomeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchIncome(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditBranch", ReplyAction="urn:MISReportsService/getAuditBranchResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditBranchStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditBranch();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SaveAuditBranch", ReplyAction="urn:MISReportsService/SaveAuditBranchResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/SaveAuditBranchStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        bool SaveAuditBranch(string tcBrMisMatchFile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getLienFundTr", ReplyAction="urn:MISReportsService/getLienFundTrResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getLienFundTrStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getLienFundTr(int lnEntireDate, System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, int MissingPan, int tnAcrosssegment);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getPercOfExchTurn", ReplyAction="urn:MISReportsService/getPercOfExchTurnResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getPercOfExchTurnStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getPercOfExchTurn(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getExchangeOfDate", ReplyAction="urn:MISReportsService/getExchangeOfDateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getExchangeOfDateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchangeOfDate(System.DateTime tdTransactiondate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getBulkdealdetails", ReplyAction="urn:MISReportsService/getBulkdealdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getBulkdealdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBulkdealdetails(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/BulkExport", ReplyAction="urn:MISReportsService/BulkExportResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/BulkExportStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string BulkExport(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring, System.DateTime ldTranDate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/CreateBulkZip", ReplyAction="urn:MISReportsService/CreateBulkZipResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/CreateBulkZipStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string CreateBulkZip(string FilePath);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getThirdPartychequedetails", ReplyAction="urn:MISReportsService/getThirdPartychequedetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getThirdPartychequedetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getThirdPartychequedetails(System.DateTime ldStartDate, System.DateTime ldEndDate, int lnReversal);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getDormantaccountdetails", ReplyAction="urn:MISReportsService/getDormantaccountdetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getDormantaccountdetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getDormantaccountdetails(System.DateTime ldTranDate, int tnTotaldays, int tnIncludepreviousyear, string OptionType, out string tcDormantAccfile, bool tldormant);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getCriteriaDetails", ReplyAction="urn:MISReportsService/getCriteriaDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getCriteriaDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getCriteriaDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getClientLevelnonusage", ReplyAction="urn:MISReportsService/getClientLevelnonusageResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getClientLevelnonusageStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientLevelnonusage(int lnEntireBranch, string lcBranchFilter, int lnEntireZone, string lcZoneFilter, int lnEntireRegion, string lcRegionFilter);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/Clientpiecomparision", ReplyAction="urn:MISReportsService/ClientpiecomparisionResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/ClientpiecomparisionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile Clientpiecomparision(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlypremium, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdStartSettledate, System.DateTime tdEndSettledate, string Option, int tnTopclients, string tcClientfile);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAllCriDetails", ReplyAction="urn:MISReportsService/getAllCriDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAllCriDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAllCriDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getProdForBookType", ReplyAction="urn:MISReportsService/getProdForBookTypeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getProdForBookTypeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getProdForBookType();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getExchForBooktype", ReplyAction="urn:MISReportsService/getExchForBooktypeResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getExchForBooktypeStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getExchForBooktype();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getBooktypeTurn", ReplyAction="urn:MISReportsService/getBooktypeTurnResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getBooktypeTurnStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBooktypeTurn(string tcExchBooktypeFilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcFirmfilter, int tnEntireproduct, int tnProductcode, int tnOptTurn, string tcMainstring, string tcSubstring);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getBranchCodeDetails", ReplyAction="urn:MISReportsService/getBranchCodeDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getBranchCodeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getBranchCodeDetails();
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetNonTradeDays", ReplyAction="urn:MISReportsService/GetNonTradeDaysResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetNonTradeDaysStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetNonTradeDays(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, int lnEntirebranch, string lcBranchcode, System.DateTime ldTodaydate, int tnAcrosssegment);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetClientOpeningDate", ReplyAction="urn:MISReportsService/GetClientOpeningDateResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetClientOpeningDateStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetClientOpeningDate(System.DateTime ldStartDate, System.DateTime ldEndDate, string lcStatus);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetFranchiseeTurnover", ReplyAction="urn:MISReportsService/GetFranchiseeTurnoverResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetFranchiseeTurnoverStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetFranchiseeTurnover(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string lcExchangefilter, int lnIncludePrevYear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetNavDetails", ReplyAction="urn:MISReportsService/GetNavDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetNavDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetNavDetails(System.DateTime tdStartDate, System.DateTime tdEndDate, int tnOnlyTdaybalance, string OptionName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/InsertNavDetails", ReplyAction="urn:MISReportsService/InsertNavDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/InsertNavDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string InsertNavDetails(System.Collections.Generic.List<Model.NAVRateUpdateSC> lstNav);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetBusinessDetails", ReplyAction="urn:MISReportsService/GetBusinessDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetBusinessDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetBusinessDetails(System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOrderamount);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/GetPldgeUnPledgeDetails", ReplyAction="urn:MISReportsService/GetPldgeUnPledgeDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/GetPldgeUnPledgeDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile GetPldgeUnPledgeDetails(System.DateTime tdTransdate, System.DateTime tdMarketdate, System.DateTime tdSpandate, double tnfundsrequire, int tnIncludemargin, int tnClearbal, int tnExcludeShort, System.DateTime tcTplus2Date, double tnUptoLedBal, int tnfutureflag, System.DateTime tdFuturedate, string tcPledgeCode, int tnIncludeCreditor, double tnUptoScripVal, int tnIncludeCashmargin, int tnIncludeExpPayout, string tcDPCode, string tcDpID, string OptionName, string tcNonSebiMTF, int tnPoaProcess, System.DateTime tdPoadate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/SaveData", ReplyAction="urn:MISReportsService/SaveDataResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/SaveDataStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string SaveData(System.DateTime tdTransdate, System.DateTime tdMarketdate, System.DateTime tdSpandate, double tnfundsrequire, int tnIncludemargin, int tnClearbal, int tnExcludeShort, System.DateTime tcTplus2Date, double tnUptoLedBal, double tnBrFund, double tnStockValue, int tnfutureflag, System.DateTime tdFuturedate, string tcPledgeCode, int tnIncludeCreditor, double tnUptoScripVal, int tnIncludeCashmargin, int tnIncludeExpPayout, string tcDPCode, string tcDpID, string OptionName, string tcNonSebiMTF, int tnPoaProcess, System.DateTime tdPoadate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getClientDetails", ReplyAction="urn:MISReportsService/getClientDetailsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getClientDetailsStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getClientDetails(System.DateTime FromDate, System.DateTime ToDate, string OptionName);
        
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(System.Collections.Generic.List<Model.getFirmTurnplusbrok>))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.getFirmTurnplusbrok))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(System.Collections.Generic.List<string>))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(System.Collections.Generic.List<object>))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.clsZipFile))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.modTrnasBillDataCheckparam))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.ModelBase<Model.modTrnasBillDataCheckparam>))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.ClientBrokerageSlabDetailParamSC))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.ModelBase<Model.ClientBrokerageSlabDetailParamSC>))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.ExchOurComparisionParam))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.BranchOperatorProfileParam))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.LetterLayout))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.modDailyHitParam))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.NAVRateUpdateSC))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(System.Collections.Generic.List<Model.NAVRateUpdateSC>))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Model.ModelBase<Model.AuditClBrokerageparam>))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(DevExpress.Mvvm.ViewModelBase))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(DevExpress.Mvvm.BindableBase))]
        [System.ServiceModel.OperationContractAttribute(Action="urn:MISReportsService/getAuditClBrok", ReplyAction="urn:MISReportsService/getAuditClBrokResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:MISReportsService/getAuditClBrokStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        Model.clsZipFile getAuditClBrok(Model.AuditClBrokerageparam param);
    }
}
