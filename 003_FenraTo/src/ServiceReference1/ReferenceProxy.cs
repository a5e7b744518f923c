namespace FenraTo.ServiceReference1 {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="ServiceReference1.Service1")]
    public interface Service1 {
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/SendLiquidationLetterMail", ReplyAction="urn:Service1/SendLiquidationLetterMailResponse")]
        string SendLiquidationLetterMail(string reportTypeName, ref string pResult);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:Service1/GetVersionStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/GetVersion", ReplyAction="urn:Service1/GetVersionResponse")]
        string GetVersion(out string lcOut);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/getFirmRights", ReplyAction="urn:Service1/getFirmRightsResponse")]
        Model.clsZipFile getFirmRights(out string LoginDateTime, out Model.clsZipFile clsDisclaimer, out bool OleClass, out string EmployeeID, out string Employeepass, out string HOLoginIpFilter, out string PassGrace, out System.Collections.Generic.List<Model.tblld> tblOTPDet, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_KYCDatatable", ReplyAction="urn:Service1/LD_KYCDatatableResponse")]
        Model.clsZipFile LD_KYCDatatable(string p_SQL, string p_UserName, string p_Password, string p_Datastring, string tcFirmnumber, string tcFinancialyear, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_Datatable", ReplyAction="urn:Service1/LD_DatatableResponse")]
        Model.clsZipFile LD_Datatable(byte[] p_value, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_DataSet", ReplyAction="urn:Service1/LD_DataSetResponse")]
        Model.clsZipFile LD_DataSet(byte[] p_value, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_GetbrokerageOnlineOffline", ReplyAction="urn:Service1/LD_GetbrokerageOnlineOfflineResponse")]
        Model.clsZipFile LD_GetbrokerageOnlineOffline(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, string tcUserid, string tcUserpass, string lcDataString, string tcFirmnumber, string tcFinancialyear, string lcXmlFileName, ref string p_Error, ref string p_Date);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_GetServicetaxPayable", ReplyAction="urn:Service1/LD_GetServicetaxPayableResponse")]
        Model.clsZipFile LD_GetServicetaxPayable(System.DateTime tdFromdate, System.DateTime tdTodate, string tcScripcharges, string tcTrxCharges, string tcSebifees, string tcMultifirm, string tcUserid, string tcUserpass, string tcFinancialyear, string lcDataString, string tcFirmnumber, ref string p_Error, ref string p_Date);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_GetNrifileExport", ReplyAction="urn:Service1/LD_GetNrifileExportResponse")]
        Model.clsZipFile LD_GetNrifileExport(out Model.clsZipFile loNriDetails, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBankCode, string tcStartClientCode, string tcEndClientCode, string tcFirmnumber, string tcBankAccount, string tcFileFormat, string tcFinancialyear, int tnUccClientCategory, string tcUserid, string tcUserpass, string lcDataString, ref string p_Error, ref string p_Date, int tnExportTerminalcode, int tnConsolidate, int tnClearing, int tnClubpurchasesales, string tcStartFamilyCode, string tcEndFamilyCode, string tcBranchCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_DalvezoInterface", ReplyAction="urn:Service1/LD_DalvezoInterfaceResponse")]
        string LD_DalvezoInterface(string p_Str, string lcDataString, ref string P_Msg);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/DeleteLayout", ReplyAction="urn:Service1/DeleteLayoutResponse")]
        string DeleteLayout(string lcSqluser, string lcSQlpassword, int lnReportId, string lcReportName, string lcDataString, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/RestoreLayout", ReplyAction="urn:Service1/RestoreLayoutResponse")]
        Model.clsZipFile RestoreLayout(string lcSqluser, string lcSQlpassword, int lnReportId, string lcReportName, string lcDataString, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_GetNorkomMast", ReplyAction="urn:Service1/LD_GetNorkomMastResponse")]
        Model.clsZipFile LD_GetNorkomMast(int tnEntireDate, int tnEntireModified, System.DateTime tdFromDate, System.DateTime tdToDate, int tnEntireBranch, string tcBrcode, int tnEntireRegion, string tcRegCode, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, string tcXmlFileName, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_NorkomExport", ReplyAction="urn:Service1/LD_NorkomExportResponse")]
        Model.clsZipFile LD_NorkomExport(string p_Str, string tcFirmnumber, string lcDataString, string tcUserid, string tcUserpass, string tcFinancialyear, ref string P_Msg);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/Accruedrealized", ReplyAction="urn:Service1/AccruedrealizedResponse")]
        Model.clsZipFile Accruedrealized(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmnumber, string tcFinancialyear, string tcDatastring, string tcUserid, string tcUserpass, string lcDataString, string tcDatacriteria, string tcExchangeoperation, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_PSGLInterface", ReplyAction="urn:Service1/LD_PSGLInterfaceResponse")]
        Model.clsZipFile LD_PSGLInterface(string p_Str, string tcFinancialyear, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_AutoPSGLInterface", ReplyAction="urn:Service1/LD_AutoPSGLInterfaceResponse")]
        Model.clsZipFile LD_AutoPSGLInterface(string p_Str, string tcFinancialyear, string srvSendEmailDet, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/AutoCashBank", ReplyAction="urn:Service1/AutoCashBankResponse")]
        string AutoCashBank(string p_ComionStr, string p_LoginDet, string p_Str, string p_UserName, string p_Password, string lcDataString, string tcFirmnumber, string tcFinancialyear, ref string p_msg);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_PayrequestSave", ReplyAction="urn:Service1/LD_PayrequestSaveResponse")]
        string LD_PayrequestSave(string p_ComionStr, string p_Str, string lcDataString, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, ref string p_Error);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:Service1/LD_SavePayrequestStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_SavePayrequest", ReplyAction="urn:Service1/LD_SavePayrequestResponse")]
        string LD_SavePayrequest(string lcuploadFileName, int ProductCode, string tcEntryDoneAt, string OptionCalled);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_Save_ProcessReq", ReplyAction="urn:Service1/LD_Save_ProcessReqResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:Service1/LD_Save_ProcessReqStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        string LD_Save_ProcessReq(string lcuploadFileName);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_PositionFileExport", ReplyAction="urn:Service1/LD_PositionFileExportResponse")]
        Model.clsZipFile LD_PositionFileExport(string tcDataString, string tcUserid, string tcUserpass, string tcDataCriteria, string tcFirmFilter, System.DateTime tdPOAdate, string tcStockfile, string tcPOAFile, string tcFilePath, string tcFirmnumber, string tcFinancialYear, string tcExportdatafor, int tnPoaSeperateFile, int tnTodelben, [System.ServiceModel.MessageParameterAttribute(Name="tnPoaseperatefile")] int tnPoaseperatefile1, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnBranchsort, int tnEntirestock, string tcStockOutputFilename, string tcPoaOutputFilename, int tnExternalpoa, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnIpaddress, string tcAppType, ref string p_Error, ref Model.clsZipFile toGridVal, int tnLoginFirm, int tnSoftwareprovider, int tnActiveclients, int tnNricfs, int tnHasindicator, int tnProductcontrol, string tcBookType, string tcClientFilter, string tcExchangeCode, int tnIgnoreprovider, string tcSelectedFirms, int tnIgnoreFirm, bool tlMarginacrosscompanies, bool tlPoastockacrosscompanies, bool tlIgnoreprodr, int tnNriclearstocks, int tnIgnorePoabenefitflag, int tnPersonalhaircut, int tnIncludemarginstock, int tnIscollateral, int tnProductenabled, int tnCostaverageprice, int tnIgnoreSebimtfmarginstock, int tnIncludeSebimtfmarginstock, int tnSeperateT1stock, int tnStockbifurcation, int tnGlobalaverageprice, int tnPortfolioprice, int tnPoabankseperatefile, double tnPoabankhaircut, int tnClearstocksfornonpoa, int tnAboveage, int tnVaratcfhaircut, int tnPledgeinvocation, System.DateTime tdTransactiondate, int tnIgnoreofferforbuy, System.DateTime tdTranminusdate, int tnPledgenosell, int tnIncludenonpoa, int tnIgnorecusastocks, int tnIgnoreSebimtf, int tnOnlydefaultproduct, int tnIgnorenriclients, double tnSarsforsalehaircut, System.DateTime tdEndTransactiondate, int tnIncludenonpoafreestocks, int tnProductbreakup, int tnGlobalnetaverage, int tnDeliveryAveragePrice, int tnOnlybencusaccount, int Tplus5stockenabled, int tnFastmethod);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/Auditmenu", ReplyAction="urn:Service1/AuditmenuResponse")]
        Model.clsZipFile Auditmenu(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnSelectioncriteria, string tcOperator, string tcFirmnumber, string tcFinancialyear, string tcDatastring, string p_UserName, string p_Password, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/Auditdatabase", ReplyAction="urn:Service1/AuditdatabaseResponse")]
        Model.clsZipFile Auditdatabase(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/AuditBranchMaster", ReplyAction="urn:Service1/AuditBranchMasterResponse")]
        Model.clsZipFile AuditBranchMaster(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, string tcDatastring, int tnSelectioncriteria, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_Clientinactive", ReplyAction="urn:Service1/LD_ClientinactiveResponse")]
        Model.clsZipFile LD_Clientinactive(int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntirebranch, string tcBranchcode, string tcSegment, System.DateTime tdTodaydate, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string tcColCaption, string tcOperationType, string tcFilePath, ref string p_Error, int tnAcrosssegment);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_TradingStatistics", ReplyAction="urn:Service1/LD_TradingStatisticsResponse")]
        Model.clsZipFile LD_TradingStatistics(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnDatasessionid, string tcBackend, string tcSegment, string tcMainstring, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string tcColCaption, string tcOperationType, string tcFilePath, int tnAcrosssegment, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/getDebtCredtAnalysis", ReplyAction="urn:Service1/getDebtCredtAnalysisResponse")]
        Model.clsZipFile getDebtCredtAnalysis(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, ref string p_Error, out Model.clsZipFile ExportFile, out Model.clsZipFile GridData, int tnIncludepreviousyear, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, out string tcCashpayindate, out string tcFopayindate, int tnIncludesetupaccount, int tnAgeingonTransactiondate, out string tcSebiageingdate, string tcBeneficiarydpid, string tcBeneficiarydpcode, out string tcSebiageingdateMalphodo, out string tcCashpayindateMalphodo, out string tcFopayindateMalphodo, out string tcMalphodoExpFile, string tcColumnHeader, string tcClientcode, int tnTplus2days, int tnCreatedate, int tnTransfermodeclearance, int tnAgeinginallbucket);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/Malphodo", ReplyAction="urn:Service1/MalphodoResponse")]
        Model.clsZipFile Malphodo(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, ref string p_Error, out Model.clsZipFile ExportFile, out Model.clsZipFile GridData, int tnIncludepreviousyear, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, out string tcCashpayindate, out string tcFopayindate, int tnIncludesetupaccount, int tnAgeingonTransactiondate, out string tcSebiageingdate, string tcBeneficiarydpid, string tcBeneficiarydpcode, out string tcSebiageingdateMalphodo, out string tcCashpayindateMalphodo, out string tcFopayindateMalphodo, out string tcMalphodoExpFile, string tcColumnHeader, string tcClientcode, int tnTplus2days, int tnCreatedate, int tnDefSqOff=0);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/Sebiblocknewpurchase", ReplyAction="urn:Service1/SebiblocknewpurchaseResponse")]
        Model.clsZipFile Sebiblocknewpurchase(string tcFirmfilter, string lcXmlFileName, string OptionName, int tnIgnoreprovider, System.DateTime tdFinancedate);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_MarginFundingSave", ReplyAction="urn:Service1/LD_MarginFundingSaveResponse")]
        string LD_MarginFundingSave(System.DateTime tdStartdate, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string lcXmlFileName, int tnProductgroup, string tcOptionType, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_MarginFundingriskfactorExport", ReplyAction="urn:Service1/LD_MarginFundingriskfactorExportResponse")]
        Model.clsZipFile LD_MarginFundingriskfactorExport(string FileName, string tcFirmFilter, string tcFormulatype, System.DateTime tdTransactiondate, double tnOssalespercent, string tcOption);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_MarginFundingriskfactor", ReplyAction="urn:Service1/LD_MarginFundingriskfactorResponse")]
        Model.clsZipFile LD_MarginFundingriskfactor(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string lcXmlFileName, string tcFinancialyear, string OptionType, int tnFuturereceipt, ref string p_Error, out Model.clsZipFile ExpFileDet, string tcFormulatype, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, int tnTransfermodeclearance, System.DateTime tdTransactiondate, int tnIgnoreAdhoc, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, double tnOssalespercent, string tcOption, int tnIgnoreCashVarmargin);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_MarginFundingBreakup", ReplyAction="urn:Service1/LD_MarginFundingBreakupResponse")]
        Model.clsZipFile LD_MarginFundingBreakup(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, int tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string tcClientcode, string tcBranchcode, string lcXmlFileName, System.DateTime tdSpandate, int tnTransfermodeclearance, int tnIgnorecusaaccount, int tnAboveage, int tnIgnorePoabenefitflag, System.DateTime tdPoadate, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_AutoScheduler", ReplyAction="urn:Service1/LD_AutoSchedulerResponse")]
        Model.clsZipFile LD_AutoScheduler(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmnumber, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientmasterfilter, int tnIgnoreExtra, string tcDatastring, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnAmount, string tcDbfalias, int tnEntiredate, int tnEntirebranch, string tcBranchcode, string tcSegment, System.DateTime tdTodaydate, int tnSebiturnover, int tnAdjustrefund, string cLdParam1, string cLdParam2, string tcRkDataString, System.DateTime tdAsOnDate, string tcExchange, bool tbTradeOnsameTerm, string tcLocalOutPutDirectory, string tcCalledFrom, string tcRkBranchCode, string tcComputerName, string tcQuerySelection, bool tbTurnOnStrkPrice, bool tbEntireExchange, string tcScripCode, string tcSegmentType, string tcExpiryDate, string tcStrikePrice, string tcOptionType, string tcUserid, string tcUserpass, string tcFinancialyear, string tcOptionName, string tcOperationType, string tcFilePath, int tnCommodity, string tcStockOutputFilename, string tcPositionfile, int tnProductcontrol, int tnEntirecompanies, System.DateTime tdPoadate, bool tlMarginacrosscompanies, bool tlPoastockacrosscompanies, int tnListboxitem, string tcSelectedFirmnumber, bool tlIgnoreprodr, string tcExportdatafor, int tnIgnoresales, int tnVarmargin, int tnDealermaster, int tnDealerFrontendcode, string tcVersioncontrol, int tnRegionsorting, int tnEntirestock, int tnTodelbenefit, int tnHaircut, int tnProductwise, int tnchkPoa, string tcExchOperation, string tcBooktype, string tcGroupcode, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, int tnBalancemargin, int tnProductgroup, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, ref string P_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/GetCorrectDate", ReplyAction="urn:Service1/GetCorrectDateResponse")]
        System.DateTime GetCorrectDate(System.DateTime p_tdTransactiondate, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_DebtCrdtSave", ReplyAction="urn:Service1/LD_DebtCrdtSaveResponse")]
        string LD_DebtCrdtSave(string p_Str, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/getSettlementmaster", ReplyAction="urn:Service1/getSettlementmasterResponse")]
        Model.clsZipFile getSettlementmaster(int tnDatasessionid, int tnAngleselection, string tcDatacriteria, string p_UserName, string p_Password, string tcDatastring, string tcFirmnumber, string tcFinancialyear, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/getsetupparameters", ReplyAction="urn:Service1/getsetupparametersResponse")]
        Model.clsZipFile getsetupparameters(int tnDatasessionid, int tnAngleselection, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, ref string p_Error);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_SetJob_Coll", ReplyAction="urn:Service1/LD_SetJob_CollResponse")]
        System.Collections.Generic.List<string> LD_SetJob_Coll(System.Collections.Generic.List<string> tcJobName, System.Collections.Generic.List<string> tcJobUrl, System.Collections.Generic.List<string> tcStartDate, System.Collections.Generic.List<string> tcHour, System.Collections.Generic.List<string> tcMinuts, System.Collections.Generic.List<string> tcUserid, System.Collections.Generic.List<string> tcUserpass, System.Collections.Generic.List<string> tcDatastring, System.Collections.Generic.List<string> Freq);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/LD_SetJob", ReplyAction="urn:Service1/LD_SetJobResponse")]
        string LD_SetJob(string tcJobName, string tcJobUrl, string tcStartDate, string tcHour, string tcMinuts, string tcUserid, string tcUserpass, string tcDatastring, string Freq);
        
        [System.ServiceModel.OperationContractAttribute(Action="urn:Service1/GetDate", ReplyAction="urn:Service1/GetDateResponse")]
        string GetDate(out string FOPayindate, System.DateTime tdTransactiondate);
    }
}

namespace FenraTo.ServiceTestProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="", ConfigurationName="ServiceTestProxy.ServiceTest")]
    public interface ServiceTest {
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ServiceTest/GetInstitutionalsummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceTest/GetInstitutionalsummary", ReplyAction="urn:ServiceTest/GetInstitutionalsummaryResponse")]
        Model.clsZipFile GetInstitutionalsummary(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceTest/GetInstitutionalsummary", ReplyAction="urn:ServiceTest/GetInstitutionalsummaryResponse")]
        System.IAsyncResult BeginGetInstitutionalsummary(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndGetInstitutionalsummary(System.IAsyncResult result);
        
        [System.ServiceModel.FaultContractAttribute(typeof(string), Action="urn:ServiceTest/getFinancialsummaryStringFault", Name="string", Namespace="http://schemas.microsoft.com/2003/10/Serialization/")]
        [System.ServiceModel.OperationContractAttribute(Action="urn:ServiceTest/getFinancialsummary", ReplyAction="urn:ServiceTest/getFinancialsummaryResponse")]
        Model.clsZipFile getFinancialsummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="urn:ServiceTest/getFinancialsummary", ReplyAction="urn:ServiceTest/getFinancialsummaryResponse")]
        System.IAsyncResult BegingetFinancialsummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string OptType, System.AsyncCallback callback, object asyncState);
        
        Model.clsZipFile EndgetFinancialsummary(System.IAsyncResult result);
    }
}
