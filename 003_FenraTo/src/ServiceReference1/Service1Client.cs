namespace FenraTo.ServiceReference1 {
    using Model;
    using System.Collections.Generic;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class Service1Client : System.ServiceModel.ClientBase<FenraTo.ServiceReference1.Service1>, FenraTo.ServiceReference1.Service1 {
        
        private System.EventHandler<getFirmRightsCompletedEventArgs> Getfirmrightscompleted;
        
        private System.EventHandler<LD_KYCDatatableCompletedEventArgs> Ld_kycdatatablecompleted;
        
        private System.EventHandler<LD_DatatableCompletedEventArgs> Ld_datatablecompleted;
        
        private System.EventHandler<LD_DataSetCompletedEventArgs> Ld_datasetcompleted;
        
        private System.EventHandler<LD_GetbrokerageOnlineOfflineCompletedEventArgs> Ld_getbrokerageonlineofflinecompleted;
        
        private System.EventHandler<LD_GetServicetaxPayableCompletedEventArgs> Ld_getservicetaxpayablecompleted;
        
        private System.EventHandler<LD_GetNrifileExportCompletedEventArgs> Ld_getnrifileexportcompleted;
        
        private System.EventHandler<LD_DalvezoInterfaceCompletedEventArgs> Ld_dalvezointerfacecompleted;
        
        private System.EventHandler<DeleteLayoutCompletedEventArgs> Deletelayoutcompleted;
        
        private System.EventHandler<RestoreLayoutCompletedEventArgs> Restorelayoutcompleted;
        
        private System.EventHandler<LD_GetNorkomMastCompletedEventArgs> Ld_getnorkommastcompleted;
        
        private System.EventHandler<LD_NorkomExportCompletedEventArgs> Ld_norkomexportcompleted;
        
        private System.EventHandler<AccruedrealizedCompletedEventArgs> Accruedrealizedcompleted;
        
        private System.EventHandler<LD_PSGLInterfaceCompletedEventArgs> Ld_psglinterfacecompleted;
        
        private System.EventHandler<LD_AutoPSGLInterfaceCompletedEventArgs> Ld_autopsglinterfacecompleted;
        
        private System.EventHandler<fnZipDataParamCompletedEventArgs> FnzipdataparamCompleted;
        
        private System.EventHandler<fnZipDataPathCompletedEventArgs> FnzipdatapathCompleted;
        
        private System.EventHandler<AutoCashBankCompletedEventArgs> Autocashbankcompleted;
        
        private System.EventHandler<LD_PayrequestSaveCompletedEventArgs> Ld_payrequestsavecompleted;
        
        private System.EventHandler<LD_SavePayrequestCompletedEventArgs> Ld_savepayrequestcompleted;
        
        private System.EventHandler<LD_Save_ProcessReqCompletedEventArgs> Ld_save_processreqcompleted;
        
        private System.EventHandler<LD_PositionFileExportCompletedEventArgs> Ld_positionfileexportcompleted;
        
        private System.EventHandler<AuditmenuCompletedEventArgs> Auditmenucompleted;
        
        private System.EventHandler<AuditdatabaseCompletedEventArgs> Auditdatabasecompleted;
        
        private System.EventHandler<AuditBranchMasterCompletedEventArgs> AuditbranchmastercompletedEventHandler;
        
        private System.EventHandler<LD_ClientinactiveCompletedEventArgs> Ld_clientinactivecompletedEventHandler;
        
        private System.EventHandler<LD_TradingStatisticsCompletedEventArgs> Ld_tradingstatisticscompleted;
        
        private System.EventHandler<getDebtCredtAnalysisCompletedEventArgs> GetdebtcredtanalysiscompletedEventHandler;
        
        private System.EventHandler<MalphodoCompletedEventArgs> MalphodocompletedEventHandler;
        
        private System.EventHandler<SebiblocknewpurchaseCompletedEventArgs> SebiblocknewpurchasecompletedEventHandler;
        
        private System.EventHandler<LD_MarginFundingSaveCompletedEventArgs> Ld_marginfundingsavecompleted;
        
        private System.EventHandler<LD_MarginFundingriskfactorCompletedEventArgs> Ld_marginfundingriskfactorcompleted;
        
        private System.EventHandler<LD_MarginFundingriskfactorExportCompletedEventArgs> Ld_marginfundingriskfactorexportcompleted;
        
        private System.EventHandler<LD_MarginFundingBreakupCompletedEventArgs> Ld_marginfundingbreakupcompleted;
        
        private System.EventHandler<LD_AutoSchedulerCompletedEventArgs> Ld_autoschedulercompleted;
        
        private System.EventHandler<GetCorrectDateCompletedEventArgs> Getcorrectdatecompleted;
        
        private System.EventHandler<LD_DebtCrdtSaveCompletedEventArgs> Ld_debtcrdtsavecompleted;
        
        private System.EventHandler<getSettlementmasterCompletedEventArgs> GetsettlementmastercompletedEventHandler;
        
        private System.EventHandler<getsetupparametersCompletedEventArgs> GetsetupparameterscompletedEventHandler;
        
        private System.EventHandler<LD_SetJob_CollCompletedEventArgs> Ld_setjob_collcompleted;
        
        private System.EventHandler<LD_SetJobCompletedEventArgs> Ld_setjobcompleted;
        
        private System.EventHandler<GetDateCompletedEventArgs> Getdatecompleted;
        
        private System.ComponentModel.BackgroundWorker _BackgroundWorker = null;

        private System.Exception _Exception = null;
        
private List<string> RoleButton = new List<string>();
private string[] RoleButtonArrey = null;

        private bool TwoTier = ((App)System.Windows.Application.Current).TwoTier;

modUser CurrentUserObj = new modUser
{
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
        public Service1Client() {
        }
        
        public Service1Client(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public Service1Client(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public Service1Client(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public Service1Client(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public string SendLiquidationLetterMail(string reportTypeName, ref string pResult) {
            return base.Channel.SendLiquidationLetterMail(reportTypeName, ref pResult);
        }
        
        public string GetVersion(out string lcOut) {
            return base.Channel.GetVersion(out lcOut);
        }
        
        public clsZipFile getFirmRights(out string LoginDateTime, out clsZipFile clsDisclaimer, out bool OleClass, out string EmployeeID, out string Employeepass, out string HOLoginIpFilter, out string PassGrace, out List<tblld> tblOTPDet, ref string p_Error) {
            return base.Channel.getFirmRights(out LoginDateTime, out clsDisclaimer, out OleClass, out EmployeeID, out Employeepass, out HOLoginIpFilter, out PassGrace, out tblOTPDet, ref p_Error);
        }
        
        public clsZipFile LD_KYCDatatable(string p_SQL, string p_UserName, string p_Password, string p_Datastring, string tcFirmnumber, string tcFinancialyear, ref string p_Error) {
            return base.Channel.LD_KYCDatatable(p_SQL, p_UserName, p_Password, p_Datastring, tcFirmnumber, tcFinancialyear, ref p_Error);
        }
        
        public clsZipFile LD_Datatable(byte[] p_value, ref string p_Error) {
            return base.Channel.LD_Datatable(p_value, ref p_Error);
        }
        
        public clsZipFile LD_DataSet(byte[] p_value, ref string p_Error) {
            return base.Channel.LD_DataSet(p_value, ref p_Error);
        }
        
        public clsZipFile LD_GetbrokerageOnlineOffline(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, string tcUserid, string tcUserpass, string lcDataString, string tcFirmnumber, string tcFinancialyear, string lcXmlFileName, ref string p_Error, ref string p_Date) {
            return base.Channel.LD_GetbrokerageOnlineOffline(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tcUserid, tcUserpass, lcDataString, tcFirmnumber, tcFinancialyear, lcXmlFileName, ref p_Error, ref p_Date);
        }
        
        public clsZipFile LD_GetServicetaxPayable(System.DateTime tdFromdate, System.DateTime tdTodate, string tcScripcharges, string tcTrxCharges, string tcSebifees, string tcMultifirm, string tcUserid, string tcUserpass, string tcFinancialyear, string lcDataString, string tcFirmnumber, ref string p_Error, ref string p_Date) {
            return base.Channel.LD_GetServicetaxPayable(tdFromdate, tdTodate, tcScripcharges, tcTrxCharges, tcSebifees, tcMultifirm, tcUserid, tcUserpass, tcFinancialyear, lcDataString, tcFirmnumber, ref p_Error, ref p_Date);
        }
        
        public clsZipFile LD_GetNrifileExport(out clsZipFile loNriDetails, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBankCode, string tcStartClientCode, string tcEndClientCode, string tcFirmnumber, string tcBankAccount, string tcFileFormat, string tcFinancialyear, int tnUccClientCategory, string tcUserid, string tcUserpass, string lcDataString, ref string p_Error, ref string p_Date, int tnExportTerminalcode, int tnConsolidate, int tnClearing, int tnClubpurchasesales, string tcStartFamilyCode, string tcEndFamilyCode, string tcBranchCode) {
            return base.Channel.LD_GetNrifileExport(out loNriDetails, tdStartdate, tdEnddate, tcBankCode, tcStartClientCode, tcEndClientCode, tcFirmnumber, tcBankAccount, tcFileFormat, tcFinancialyear, tnUccClientCategory, tcUserid, tcUserpass, lcDataString, ref p_Error, ref p_Date, tnExportTerminalcode, tnConsolidate, tnClearing, tnClubpurchasesales, tcStartFamilyCode, tcEndFamilyCode, tcBranchCode);
        }
        
        public string LD_DalvezoInterface(string p_Str, string lcDataString, ref string P_Msg) {
            return base.Channel.LD_DalvezoInterface(p_Str, lcDataString, ref P_Msg);
        }
        
        public string DeleteLayout(string lcSqluser, string lcSQlpassword, int lnReportId, string lcReportName, string lcDataString, ref string p_Error) {
            return base.Channel.DeleteLayout(lcSqluser, lcSQlpassword, lnReportId, lcReportName, lcDataString, ref p_Error);
        }
        
        public clsZipFile RestoreLayout(string lcSqluser, string lcSQlpassword, int lnReportId, string lcReportName, string lcDataString, ref string p_Error) {
            return base.Channel.RestoreLayout(lcSqluser, lcSQlpassword, lnReportId, lcReportName, lcDataString, ref p_Error);
        }
        
        public clsZipFile LD_GetNorkomMast(int tnEntireDate, int tnEntireModified, System.DateTime tdFromDate, System.DateTime tdToDate, int tnEntireBranch, string tcBrcode, int tnEntireRegion, string tcRegCode, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, string tcXmlFileName, ref string p_Error) {
            return base.Channel.LD_GetNorkomMast(tnEntireDate, tnEntireModified, tdFromDate, tdToDate, tnEntireBranch, tcBrcode, tnEntireRegion, tcRegCode, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, tcXmlFileName, ref p_Error);
        }
        
        public clsZipFile LD_NorkomExport(string p_Str, string tcFirmnumber, string lcDataString, string tcUserid, string tcUserpass, string tcFinancialyear, ref string P_Msg) {
            return base.Channel.LD_NorkomExport(p_Str, tcFirmnumber, lcDataString, tcUserid, tcUserpass, tcFinancialyear, ref P_Msg);
        }
        
        public clsZipFile Accruedrealized(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmnumber, string tcFinancialyear, string tcDatastring, string tcUserid, string tcUserpass, string lcDataString, string tcDatacriteria, string tcExchangeoperation, ref string p_Error) {
            return base.Channel.Accruedrealized(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcFirmnumber, tcFinancialyear, tcDatastring, tcUserid, tcUserpass, lcDataString, tcDatacriteria, tcExchangeoperation, ref p_Error);
        }
        
        public clsZipFile LD_PSGLInterface(string p_Str, string tcFinancialyear, ref string p_Error) {
            return base.Channel.LD_PSGLInterface(p_Str, tcFinancialyear, ref p_Error);
        }
        
        public clsZipFile LD_AutoPSGLInterface(string p_Str, string tcFinancialyear, string srvSendEmailDet, ref string p_Error) {
            return base.Channel.LD_AutoPSGLInterface(p_Str, tcFinancialyear, srvSendEmailDet, ref p_Error);
        }
        
        public string AutoCashBank(string p_ComionStr, string p_LoginDet, string p_Str, string p_UserName, string p_Password, string lcDataString, string tcFirmnumber, string tcFinancialyear, ref string p_msg) {
            return base.Channel.AutoCashBank(p_ComionStr, p_LoginDet, p_Str, p_UserName, p_Password, lcDataString, tcFirmnumber, tcFinancialyear, ref p_msg);
        }
        
        public string LD_PayrequestSave(string p_ComionStr, string p_Str, string lcDataString, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, ref string p_Error) {
            return base.Channel.LD_PayrequestSave(p_ComionStr, p_Str, lcDataString, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, ref p_Error);
        }

        public string LD_SavePayrequest(string lcuploadFileName, int ProductCode, string tcEntryDoneAt, string OptionCalled)
        {
            return base.Channel.LD_SavePayrequest(lcuploadFileName, ProductCode, tcEntryDoneAt, OptionCalled);
        }
        
        public string LD_Save_ProcessReq(string lcuploadFileName) {
            return base.Channel.LD_Save_ProcessReq(lcuploadFileName);
        }
        
        public clsZipFile LD_PositionFileExport(string tcDataString, string tcUserid, string tcUserpass, string tcDataCriteria, string tcFirmFilter, System.DateTime tdPOAdate, string tcStockfile, string tcPOAFile, string tcFilePath, string tcFirmnumber, string tcFinancialYear, string tcExportdatafor, int tnPoaSeperateFile, int tnTodelben, int tnPoaseperatefile1, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnBranchsort, int tnEntirestock, string tcStockOutputFilename, string tcPoaOutputFilename, int tnExternalpoa, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnIpaddress, string tcAppType, ref string p_Error, ref clsZipFile toGridVal, int tnLoginFirm, int tnSoftwareprovider, int tnActiveclients, int tnNricfs, int tnHasindicator, int tnProductcontrol, string tcBookType, string tcClientFilter, string tcExchangeCode, int tnIgnoreprovider, string tcSelectedFirms, int tnIgnoreFirm, bool tlMarginacrosscompanies, bool tlPoastockacrosscompanies, bool tlIgnoreprodr, int tnNriclearstocks, int tnIgnorePoabenefitflag, int tnPersonalhaircut, int tnIncludemarginstock, int tnIscollateral, int tnProductenabled, int tnCostaverageprice, int tnIgnoreSebimtfmarginstock, int tnIncludeSebimtfmarginstock, int tnSeperateT1stock, int tnStockbifurcation, int tnGlobalaverageprice, int tnPortfolioprice, int tnPoabankseperatefile, double tnPoabankhaircut, int tnClearstocksfornonpoa, int tnAboveage, int tnVaratcfhaircut, int tnPledgeinvocation, System.DateTime tdTransactiondate, int tnIgnoreofferforbuy, System.DateTime tdTranminusdate, int tnPledgenosell, int tnIncludenonpoa, int tnIgnorecusastocks, int tnIgnoreSebimtf, int tnOnlydefaultproduct, int tnIgnorenriclients, double tnSarsforsalehaircut, System.DateTime tdEndTransactiondate, int tnIncludenonpoafreestocks, int tnProductbreakup, int tnGlobalnetaverage, int tnDeliveryAveragePrice, int tnOnlybencusaccount, int Tplus5stockenabled, int tnFastmethod) {
            return base.Channel.LD_PositionFileExport(tcDataString, tcUserid, tcUserpass, tcDataCriteria, tcFirmFilter, tdPOAdate, tcStockfile, tcPOAFile, tcFilePath, tcFirmnumber, tcFinancialYear, tcExportdatafor, tnPoaSeperateFile, tnTodelben, tnPoaseperatefile1, tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnBranchsort, tnEntirestock, tcStockOutputFilename, tcPoaOutputFilename, tnExternalpoa, tnDeducttodayqty, tnStocklogic, tnCfshaircut, tnIpaddress, tcAppType, ref p_Error, ref toGridVal, tnLoginFirm, tnSoftwareprovider, tnActiveclients, tnNricfs, tnHasindicator, tnProductcontrol, tcBookType, tcClientFilter, tcExchangeCode, tnIgnoreprovider, tcSelectedFirms, tnIgnoreFirm, tlMarginacrosscompanies, tlPoastockacrosscompanies, tlIgnoreprodr, tnNriclearstocks, tnIgnorePoabenefitflag, tnPersonalhaircut, tnIncludemarginstock, tnIscollateral, tnProductenabled, tnCostaverageprice, tnIgnoreSebimtfmarginstock, tnIncludeSebimtfmarginstock, tnSeperateT1stock, tnStockbifurcation, tnGlobalaverageprice, tnPortfolioprice, tnPoabankseperatefile, tnPoabankhaircut, tnClearstocksfornonpoa, tnAboveage, tnVaratcfhaircut, tnPledgeinvocation, tdTransactiondate, tnIgnoreofferforbuy, tdTranminusdate, tnPledgenosell, tnIncludenonpoa, tnIgnorecusastocks, tnIgnoreSebimtf, tnOnlydefaultproduct, tnIgnorenriclients, tnSarsforsalehaircut, tdEndTransactiondate, tnIncludenonpoafreestocks, tnProductbreakup, tnGlobalnetaverage, tnDeliveryAveragePrice, tnOnlybencusaccount, Tplus5stockenabled, tnFastmethod);
        }
        
        public clsZipFile Auditmenu(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnSelectioncriteria, string tcOperator, string tcFirmnumber, string tcFinancialyear, string tcDatastring, string p_UserName, string p_Password, ref string p_Error) {
            return base.Channel.Auditmenu(tdStartdate, tdEnddate, tnSelectioncriteria, tcOperator, tcFirmnumber, tcFinancialyear, tcDatastring, p_UserName, p_Password, ref p_Error);
        }
        
        public clsZipFile Auditdatabase(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, ref string p_Error) {
            return base.Channel.Auditdatabase(tdStartdate, tdEnddate, tcOperator, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, ref p_Error);
        }
        
        public clsZipFile AuditBranchMaster(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, string tcDatastring, int tnSelectioncriteria, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, ref string p_Error) {
            return base.Channel.AuditBranchMaster(tdStartdate, tdEnddate, tcOperator, tcDatastring, tnSelectioncriteria, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, ref p_Error);
        }
        
        public clsZipFile LD_Clientinactive(int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntirebranch, string tcBranchcode, string tcSegment, System.DateTime tdTodaydate, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string tcColCaption, string tcOperationType, string tcFilePath, ref string p_Error, int tnAcrosssegment) {
            return base.Channel.LD_Clientinactive(tnEntiredate, tdStartdate, tdEnddate, tnEntirebranch, tcBranchcode, tcSegment, tdTodaydate, tcDatastring, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, tcColCaption, tcOperationType, tcFilePath, ref p_Error, tnAcrosssegment);
        }
        
        public clsZipFile LD_TradingStatistics(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnDatasessionid, string tcBackend, string tcSegment, string tcMainstring, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string tcColCaption, string tcOperationType, string tcFilePath, int tnAcrosssegment, ref string p_Error) {
            return base.Channel.LD_TradingStatistics(tdStartdate, tdEnddate, tnDatasessionid, tcBackend, tcSegment, tcMainstring, tcDatastring, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, tcColCaption, tcOperationType, tcFilePath, tnAcrosssegment, ref p_Error);
        }
        
        public clsZipFile getDebtCredtAnalysis(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, ref string p_Error, out clsZipFile ExportFile, out clsZipFile GridData, int tnIncludepreviousyear, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, out string tcCashpayindate, out string tcFopayindate, int tnIncludesetupaccount, int tnAgeingonTransactiondate, out string tcSebiageingdate, string tcBeneficiarydpid, string tcBeneficiarydpcode, out string tcSebiageingdateMalphodo, out string tcCashpayindateMalphodo, out string tcFopayindateMalphodo, out string tcMalphodoExpFile, string tcColumnHeader, string tcClientcode, int tnTplus2days, int tnCreatedate, int tnTransfermodeclearance, int tnAgeinginallbucket) {
            return base.Channel.getDebtCredtAnalysis(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, ref p_Error, out ExportFile, out GridData, tnIncludepreviousyear, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, out tcCashpayindate, out tcFopayindate, tnIncludesetupaccount, tnAgeingonTransactiondate, out tcSebiageingdate, tcBeneficiarydpid, tcBeneficiarydpcode, out tcSebiageingdateMalphodo, out tcCashpayindateMalphodo, out tcFopayindateMalphodo, out tcMalphodoExpFile, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnTransfermodeclearance, tnAgeinginallbucket);
        }
        
        public clsZipFile Malphodo(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, ref string p_Error, out clsZipFile ExportFile, out clsZipFile GridData, int tnIncludepreviousyear, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, out string tcCashpayindate, out string tcFopayindate, int tnIncludesetupaccount, int tnAgeingonTransactiondate, out string tcSebiageingdate, string tcBeneficiarydpid, string tcBeneficiarydpcode, out string tcSebiageingdateMalphodo, out string tcCashpayindateMalphodo, out string tcFopayindateMalphodo, out string tcMalphodoExpFile, string tcColumnHeader, string tcClientcode, int tnTplus2days, int tnCreatedate, int tnDefSqOff) {
            return base.Channel.Malphodo(tnDatasessionid, tdTransactiondate, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tnAngleselection, tnAmount, tcBackend, tnIgnorefirmnumber, tcMainstring, tcSubstring, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12, tdMarketDate, tdPoadate, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, tnAgeingasperLD, tcOption, tcBranchcode, tcProductcode, tcSegment, lcXmlFileName, tcFirmfilter, ref p_Error, out ExportFile, out GridData, tnIncludepreviousyear, tnIgnorebounced, tnSebiAgeing, tnExcludeInstitution, tnonlyReconciledentries, tnTerminalcodejoin, out tcCashpayindate, out tcFopayindate, tnIncludesetupaccount, tnAgeingonTransactiondate, out tcSebiageingdate, tcBeneficiarydpid, tcBeneficiarydpcode, out tcSebiageingdateMalphodo, out tcCashpayindateMalphodo, out tcFopayindateMalphodo, out tcMalphodoExpFile, tcColumnHeader, tcClientcode, tnTplus2days, tnCreatedate, tnDefSqOff);
        }
        
        public clsZipFile Sebiblocknewpurchase(string tcFirmfilter, string lcXmlFileName, string OptionName, int tnIgnoreprovider, System.DateTime tdFinancedate) {
            return base.Channel.Sebiblocknewpurchase(tcFirmfilter, lcXmlFileName, OptionName, tnIgnoreprovider, tdFinancedate);
        }
        
        public string LD_MarginFundingSave(System.DateTime tdStartdate, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string lcXmlFileName, int tnProductgroup, string tcOptionType, ref string p_Error) {
            return base.Channel.LD_MarginFundingSave(tdStartdate, tcDatastring, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, lcXmlFileName, tnProductgroup, tcOptionType, ref p_Error);
        }

        public clsZipFile LD_MarginFundingriskfactorExport(string FileName, string tcFirmFilter, string tcFormulatype, System.DateTime tdTransactiondate, double tnOssalespercent, string tcOption)
        {
            return base.Channel.LD_MarginFundingriskfactorExport(FileName, tcFirmFilter, tcFormulatype, tdTransactiondate, tnOssalespercent, tcOption);
        }
        
        public clsZipFile LD_MarginFundingriskfactor(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string lcXmlFileName, string tcFinancialyear, string OptionType, int tnFuturereceipt, ref string p_Error, out clsZipFile ExpFileDet, string tcFormulatype, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, int tnTransfermodeclearance, System.DateTime tdTransactiondate, int tnIgnoreAdhoc, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, double tnOssalespercent, string tcOption, int tnIgnoreCashVarmargin) {
            return base.Channel.LD_MarginFundingriskfactor(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatastring, tcUserid, tcUserpass, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, lcXmlFileName, tcFinancialyear, OptionType, tnFuturereceipt, ref p_Error, out ExpFileDet, tcFormulatype, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tnTransfermodeclearance, tdTransactiondate, tnIgnoreAdhoc, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnOssalespercent, tcOption, tnIgnoreCashVarmargin);
        }
    }
}
