namespace FenraTo.SystemSupportProxy
{
    using System;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Windows;
    using FenraTo;
    using Model;

    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>,SystemSupportService
    {
        private System.EventHandler<getFirmrightsCompletedEventArgs> _getFirmrightsCompleted;
        private System.EventHandler<FirmLvlSecuritySaveCompletedEventArgs> _FirmLvlSecuritySaveCompleted;
        private System.EventHandler<GetDBAUsersCompletedEventArgs> _GetDBAUsersCompleted;
        private System.EventHandler<GetDBAUserDetailsCompletedEventArgs> _GetDBAUserDetailsCompleted;
        private System.EventHandler<GetIeuserCompletedEventArgs> _GetIeuserCompleted;
        private System.EventHandler<GetIeBrokCompletedEventArgs> _GetIeBrokCompleted;
        private System.EventHandler<GetBrokMastCompletedEventArgs> _GetBrokMastCompleted;
        private System.EventHandler<GetMachconfigureDetailsCompletedEventArgs> _GetMachconfigureDetailsCompleted;
        private System.EventHandler<UpdateUserBranchMasterCompletedEventArgs> _UpdateUserBranchMasterCompleted;
        private System.EventHandler<UpdateIeuserMasterCompletedEventArgs> _UpdateIeuserMasterCompleted;
        private System.EventHandler<UpdateIeSubBranchMasterCompletedEventArgs> _UpdateIeSubBranchMasterCompleted;
        private System.EventHandler<GetMasterDetailsCompletedEventArgs> _GetMasterDetailsCompleted;
        private System.EventHandler<GetSubCodesDetailsCompletedEventArgs> _GetSubCodesDetailsCompleted;
        private System.EventHandler<getBankrecoimportDetailCompletedEventArgs> _getBankrecoimportDetailCompleted;
        private System.EventHandler<BankstmtimpoCompletedEventArgs> _BankstmtimpoCompleted;
        private System.EventHandler<getExchDetailsCompletedEventArgs> _getExchDetailsCompleted;
        private System.EventHandler<GetClMktRateImportCompletedEventArgs> _GetClMktRateImportCompleted;
        private System.EventHandler<getSettlementmaster_RBIRefCompletedEventArgs> _getSettlementmaster_RBIRefCompleted;
        private System.EventHandler<getSettlementmasterCompletedEventArgs> _getSettlementmasterCompleted;
        private System.EventHandler<fn_getclientnetrateCompletedEventArgs> _fn_getclientnetrateCompleted;
        private System.EventHandler<GetClAuotTrdUploadCompletedEventArgs> _GetClAuotTrdUploadCompleted;
        private System.EventHandler<TradeuploadCompletedEventArgs> _TradeuploadCompleted;
        private System.EventHandler<getScripNameCompletedEventArgs> _getScripNameCompleted;
        private System.EventHandler<ExportWMSReportCompletedEventArgs> _ExportWMSReportCompleted;
        private System.EventHandler<ExchangeListIntializedCompletedEventArgs> _ExchangeListIntializedCompleted;
        private System.EventHandler<getGridDataCompletedEventArgs> _getGridDataCompleted;
        private System.EventHandler<SavepcMarginCompletedEventArgs> _SavepcMarginCompleted;
        private System.EventHandler<MarginCompletedEventArgs> _MarginCompleted;
        private System.EventHandler<globalmarginsaveCompletedEventArgs> _globalmarginsaveCompleted;
        private System.EventHandler<globalposmargincalcCompletedEventArgs> _globalposmargincalcCompleted;
        private System.EventHandler<marginexportCompletedEventArgs> _marginexportCompleted;
        private System.EventHandler<GetExchangeDetailsCompletedEventArgs> _GetExchangeDetailsCompleted;
        private System.EventHandler<GetBenuploadCompletedEventArgs> _GetBenuploadCompleted;
        private System.EventHandler<GetBenDPlistCompletedEventArgs> _GetBenDPlistCompleted;
        private System.EventHandler<ExecubentoclientCompletedEventArgs> _ExecubentoclientCompleted;
        private System.EventHandler<SaveInvalidBenfecRecCompletedEventArgs> _SaveInvalidBenfecRecCompleted;
        private System.EventHandler<CheckClientCodeCompletedEventArgs> _CheckClientCodeCompleted;
        private System.EventHandler<GetCompDetailsCompletedEventArgs> _GetCompDetailsCompleted;
        private System.EventHandler<getUserDetailsCompletedEventArgs> _getUserDetailsCompleted;
        private System.EventHandler<getRoleGridDetailsCompletedEventArgs> _getRoleGridDetailsCompleted;
        private System.EventHandler<ExProcMenuLvlSecCompletedEventArgs> _ExProcMenuLvlSecCompleted;
        private System.EventHandler<UpdateInsertMenusCompletedEventArgs> _UpdateInsertMenusCompleted;
        private System.EventHandler<getDPIDdetailsCompletedEventArgs> _getDPIDdetailsCompleted;
        private System.EventHandler<PoaBenimpoCompletedEventArgs> _PoaBenimpoCompleted;
        private System.EventHandler<getGroupDetailsCompletedEventArgs> _getGroupDetailsCompleted;
        private System.EventHandler<getMenuRoleDetailsCompletedEventArgs> _getMenuRoleDetailsCompleted;
        private System.EventHandler<UpdateInsertGroupCompletedEventArgs> _UpdateInsertGroupCompleted;
        private System.EventHandler<getUserGroupRoleDetailsCompletedEventArgs> _getUserGroupRoleDetailsCompleted;
        private System.EventHandler<UserDetailsUpdateCompletedEventArgs> _UserDetailsUpdateCompleted;
        private System.EventHandler<getUserAprrovDetailsCompletedEventArgs> _getUserAprrovDetailsCompleted;
        private System.EventHandler<UpdateUserApprovalCompletedEventArgs> _UpdateUserApprovalCompleted;
        private System.EventHandler<getGroupApprovDetailsCompletedEventArgs> _getGroupApprovDetailsCompleted;
        private System.EventHandler<GetSearchClientforUccCompletedEventArgs> _GetSearchClientforUccCompleted;
        private System.EventHandler<GetfirmDetCompletedEventArgs> _GetfirmDetCompleted;
        private System.EventHandler<GetBranchCompletedEventArgs> _GetBranchCompleted;
        private System.EventHandler<GetExchforUCCCompletedEventArgs> _GetExchforUCCCompleted;
        private System.EventHandler<UpdateUccresponceCompletedEventArgs> _UpdateUccresponceCompleted;
        private System.EventHandler<getUccClientCompletedEventArgs> _getUccClientCompleted;
        private System.EventHandler<ExcecuteprocCompletedEventArgs> _ExcecuteprocCompleted;
        private System.EventHandler<getProfileDetailsCompletedEventArgs> _getProfileDetailsCompleted;
        private System.EventHandler<ProfileDetailsUpdateCompletedEventArgs> _ProfileDetailsUpdateCompleted;
        private System.EventHandler<getExchangeSecurityCodeCompletedEventArgs> _getExchangeSecurityCodeCompleted;
        private System.EventHandler<MyportfoliotransferCompletedEventArgs> _MyportfoliotransferCompleted;
        private System.EventHandler<UserReportDeatailsCompletedEventArgs> _UserReportDeatailsCompleted;
        private System.EventHandler<GroupProfileReportDetailsCompletedEventArgs> _GroupProfileReportDetailsCompleted;
        private System.EventHandler<AuditProfileDetailsCompletedEventArgs> _AuditProfileDetailsCompleted;
        private System.EventHandler<UserAuditRepDeatailsCompletedEventArgs> _UserAuditRepDeatailsCompleted;
        private System.EventHandler<GroupAuditRepDetailsCompletedEventArgs> _GroupAuditRepDetailsCompleted;
        private System.EventHandler<UserLoginRepDetailsCompletedEventArgs> _UserLoginRepDetailsCompleted;
        private System.EventHandler<ClientcodechangeCompletedEventArgs> _ClientcodechangeCompleted;
        private System.EventHandler<ClientcodechangeexportCompletedEventArgs> _ClientcodechangeexportCompleted;
        private System.EventHandler<CpdealsCompletedEventArgs> _CpdealsCompleted;
        private System.EventHandler<UpdatePasswordExpiredCompletedEventArgs> _UpdatePasswordExpiredCompleted;
        private System.EventHandler<GetUserLoginDetailsCompletedEventArgs> _GetUserLoginDetailsCompleted;
        private System.EventHandler<getDisclaimerCompletedEventArgs> _getDisclaimerCompleted;
        private System.EventHandler<getTransactiondateDetailsCompletedEventArgs> _getTransactiondateDetailsCompleted;
        private System.EventHandler<ImportspanexchangemarginCompletedEventArgs> _ImportspanexchangemarginCompleted;
        private System.EventHandler<OddLotconversionCompletedEventArgs> _OddLotconversionCompleted;
        private System.EventHandler<SaveOddlotconversionCompletedEventArgs> _SaveOddlotconversionCompleted;
        private System.EventHandler<getImportExchangeTransdateCompletedEventArgs> _getImportExchangeTransdateCompleted;
        private System.EventHandler<ImportExchangeCompletedEventArgs> _ImportExchangeCompleted;
        private System.EventHandler<getCloseOutTranDateCompletedEventArgs> _getCloseOutTranDateCompleted;
        private System.EventHandler<focloseoutCompletedEventArgs> _focloseoutCompleted;
        private System.EventHandler<GetMasterFileTransmissionUpdateCompletedEventArgs> _GetMasterFileTransmissionUpdateCompleted;
        private System.EventHandler<GetOperatorWiseProfileSettingsCompletedEventArgs> _GetOperatorWiseProfileSettingsCompleted;
        private System.EventHandler<SaveOperatorWiseProfileSettingCompletedEventArgs> _SaveOperatorWiseProfileSettingCompleted;
        private System.EventHandler<getProCliDtlsCompletedEventArgs> _getProCliDtlsCompleted;
        private System.EventHandler<ServiceGetdatLandevexCompletedEventArgs> _ServiceGetdatLandevexCompleted;
        private System.EventHandler<getExchangeBooktypeDetailCompletedEventArgs> _getExchangeBooktypeDetailCompleted;
        private System.EventHandler<getMutualTradesCompletedEventArgs> _getMutualTradesCompleted;
        private System.EventHandler<getRecReqMISCompletedEventArgs> _getRecReqMISCompleted;
        private System.EventHandler<ImportIlliquidCompletedEventArgs> _ImportIlliquidCompleted;
        private System.EventHandler<ImportBenTransctionCompletedEventArgs> _ImportBenTransctionCompleted;
        private System.EventHandler<GetExchDetCompletedEventArgs> _GetExchDetCompleted;
        private System.EventHandler<ImportNavDetailsCompletedEventArgs> _ImportNavDetailsCompleted;
        private System.EventHandler<ImportExposureMarginCompletedEventArgs> _ImportExposureMarginCompleted;
        private System.EventHandler<prodCodeUpdateCompletedEventArgs> _prodCodeUpdateCompleted;
        private System.EventHandler<BFTransCompletedEventArgs> _BFTransCompleted;
        private System.EventHandler<getDematBalCompletedEventArgs> _getDematBalCompleted;
        private System.EventHandler<getFinBalCompletedEventArgs> _getFinBalCompleted;
        private System.EventHandler<UnRecoEntriesCompletedEventArgs> _UnRecoEntriesCompleted;
        private System.EventHandler<getProdDescCompletedEventArgs> _getProdDescCompleted;
        private System.EventHandler<getScriptCodeCompletedEventArgs> _getScriptCodeCompleted;
        private System.EventHandler<SEBIMTFPosCompletedEventArgs> _SEBIMTFPosCompleted;
        private System.EventHandler<getMarginDetailsCompletedEventArgs> _getMarginDetailsCompleted;
        private System.EventHandler<CollateralDetCompletedEventArgs> _CollateralDetCompleted;
        private System.EventHandler<getExchMasterCompletedEventArgs> _getExchMasterCompleted;
        private System.EventHandler<getClientFundCompletedEventArgs> _getClientFundCompleted;
        private System.EventHandler<CreateDATCompletedEventArgs> _CreateDATCompleted;
        private System.EventHandler<CreateZipCompletedEventArgs> _CreateZipCompleted;
        private System.EventHandler<getExchForActInActCompletedEventArgs> _getExchForActInActCompleted;
        private System.EventHandler<getActInactClientCompletedEventArgs> _getActInactClientCompleted;
        private System.EventHandler<CreateZipForActInactCompletedEventArgs> _CreateZipForActInactCompleted;
        private System.EventHandler<CreateKraUccfileCompletedEventArgs> _CreateKraUccfileCompleted;
        private System.EventHandler<InterestCalcCompletedEventArgs> _InterestCalcCompleted;
        private System.EventHandler<getDetailsCompletedEventArgs> _getDetailsCompleted;
        private System.EventHandler<getIntCalcFirmCompletedEventArgs> _getIntCalcFirmCompleted;
        private System.EventHandler<getIntCalcBranchCompletedEventArgs> _getIntCalcBranchCompleted;
        private System.EventHandler<getIntCalcProductCompletedEventArgs> _getIntCalcProductCompleted;
        private System.EventHandler<getClientListCompletedEventArgs> _getClientListCompleted;
        private System.EventHandler<getClientNameCompletedEventArgs> _getClientNameCompleted;
        private System.EventHandler<getAdhocDetailsCompletedEventArgs> _getAdhocDetailsCompleted;
        private System.EventHandler<ImportAdhocFileCompletedEventArgs> _ImportAdhocFileCompleted;
        private System.EventHandler<getExpoDemattransCompletedEventArgs> _getExpoDemattransCompleted;
        private System.EventHandler<GetChatMessageCompletedEventArgs> _GetChatMessageCompleted;
        private System.EventHandler<getMasterLabelidentifierCompletedEventArgs> _getMasterLabelidentifierCompleted;
        private System.EventHandler<UpdateClientNameWithNetRateCompletedEventArgs> _UpdateClientNameWithNetRateCompleted;
        private System.EventHandler<getCheckSettingOptionsCompletedEvenArgs> _getCheckSettingOptionsCompleted;
        private System.EventHandler<getExchangefilenameCompletedEvenArgs> _getExchangefilenameCompleted;
        private System.EventHandler<SaveIntCalcCompletedEvenArgs> _SaveIntCalcCompleted;
        private System.EventHandler<getPledgeSetupCompletedEventArgs> _getPledgeSetupCompleted;
        private System.EventHandler<GetAppWebConfigCompletedEventArgs> _GetAppWebConfigCompleted;
        private System.EventHandler<SetAppWebConfigCompletedEventArgs> _SetAppWebConfigCompleted;
        private System.ComponentModel.BackgroundWorker _BackgroundWorker = null;
        private System.Exception _Exception = null;
        private System.Collections.Generic.List<string> RoleButton = new System.Collections.Generic.List<string>();
        private string[] RoleButtonArrey = null;
        private bool TwoTier = ((App)Application.Current).TwoTier;
        private Model.modUser CurrentUserObj = new modUser()
        {
            UserName = ((App)Application.Current).gcUserid,
            DataString = ((App)Application.Current).gcDataString,
            Password = ((App)Application.Current).gcUserPass,
            FirmNumber = ((App)Application.Current).gcFirmnumber,
            FinancialYear = ((App)Application.Current).gcFinancialYear,
            CINNumber = CurrentCompany.CiNumber,
            BranchID = CurrentCompany.BranchId,
            CompanyAddress1 = CurrentCompany.address1,
            CompanyAddress2 = CurrentCompany.address2,
            TelnoFen = CurrentCompany.Telnofen,
            FromEmailAddress = "",
            FromEmailDisplayName = "",
            OleClass = CurrentUser.OleClass
        };

        public SystemSupportServiceClient()
        {
        }

        public SystemSupportServiceClient(string endpointConfigurationName)
            : base(endpointConfigurationName)
        {
        }

        public SystemSupportServiceClient(string endpointConfigurationName, string remoteAddress)
            : base(endpointConfigurationName, remoteAddress)
        {
        }

        public SystemSupportServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress)
            : base(endpointConfigurationName, remoteAddress)
        {
        }

        public SystemSupportServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress)
            : base(binding, remoteAddress)
        {
        }

        #region update master Label
        private System.EventHandler<updateMasterlabelCompletedEventArgs> _updateMasterlabelCompleted;
        public string updateMasterlabel(string tcMstLblxmlfile)
        {
            return base.Channel.updateMasterlabel(tcMstLblxmlfile);
        }
        #endregion

        #region getDalvezoMenu
        private System.EventHandler<getDalvezoMenuCompletedEventArgs> _getDalvezoMenuCompleted;
        public Model.clsZipFile getDalvezoMenu()
        {
            return base.Channel.getDalvezoMenu();
        }
        #endregion

        #region UpdateDalvezoMenuSecurityCompletedEventArgs
        private System.EventHandler<UpdateDalvezoMenuSecurityCompletedEventArgs> _UpdateDalvezoMenuSecurityCompleted;
        public string UpdateDalvezoMenuSecurity(string CfileName, string CroleID, string cSameAsUserName){
            return base.Channel.UpdateDalvezoMenuSecurity(CfileName, CroleID, cSameAsUserName);
        }
        #endregion

        #region getSettleMastImport
        private System.EventHandler<getSettleMastImportCompletedEventArgs> _getSettleMastImportCompleted;        
        public Model.clsZipFile getSettleMastImport(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch)
        {
            return base.Channel.getSettleMastImport(lstExch);
        }
        #endregion

        #region ExProcDeleteOpeningDet
        private System.EventHandler<ExProcDeleteOpeningDetCompletedEventArgs> _ExProcDeleteOpeningDetCompleted;
        public string ExProcDeleteOpeningDet()
        {
            return base.Channel.ExProcDeleteOpeningDet();
        }
        #endregion

        #region TerminalUpdate
        private System.EventHandler<TerminalUpdateCompletedEventArgs> _TerminalUpdateCompleted;
        public Model.clsZipFile TerminalUpdate(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch)
        {
            return base.Channel.TerminalUpdate(lstExch);
        } 
        #endregion

        #region getBranchcodeCompletedEventArgs
        private System.EventHandler<getBranchCodeCompletedEventArgs> _getBranchCodeCompleted;              
        public Model.clsZipFile getBranchCode() 
        {
            return base.Channel.getBranchCode();
        }
        #endregion

        #region getDirectPayoutddetails
        private System.EventHandler<getDirectPayoutddetailsCompletedEventArgs> _getDirectPayoutddetailsCompleted;              
        public Model.clsZipFile getDirectPayoutddetails(string fileName) 
        {
            return base.Channel.getDirectPayoutddetails(fileName);             
        }
        #endregion

        #region getAutobenformula
        private System.EventHandler<getAutobenformulaCompletedEventArgs> _getAutobenformulaCompleted;                         
        public Model.clsZipFile getAutobenformula(string fileName) 
        {
            return base.Channel.getAutobenformula(fileName);             
        }
        #endregion

        #region SaveDirectpayout

        private System.EventHandler<SaveDirectpayoutCompletedEventArgs> _SaveDirectpayoutCompleted;                                     
        public string SaveDirectpayout(string fileName)
        {           
                return base.Channel.SaveDirectpayout(fileName);
        }
        #endregion

        #region ExportDirectpayout

        private System.EventHandler<ExportDirectpayoutCompletedEventArgs> _ExportDirectpayoutCompleted;                                     
        public Model.clsZipFile ExportDirectpayout(Model.modDirectPayoutparam param)
        {
            return base.Channel.ExportDirectpayout(param);  
        }
        #endregion
  

        #region getreportdetails
        private System.EventHandler<getreportdetailsCompletedEventArgs> _getreportdetailsCompleted;                                 
        public Model.clsZipFile getreportdetails(string CalledFrom)
        {
            return base.Channel.getreportdetails(CalledFrom);            
        }
        #endregion

        #region getReportwiseBody
        private System.EventHandler<getReportwiseBodyCompletedEventArgs> _getReportwiseBodyCompleted;        
        public Model.clsZipFile getReportwiseBody(string RptCode)
        {
            return base.Channel.getReportwiseBody(RptCode);            
        }
        #endregion

        #region SaveMailBody
        private System.EventHandler<SaveMailBodyCompletedEventArgs> _SaveMailBodyCompleted;                                 
        public string SaveMailBody(System.Collections.Generic.List<Model.ReportDetailsEmailSend> listreports)
        {
            return base.Channel.SaveMailBody(listreports);     
        }
        #endregion

        #region getClientdetails
        private System.EventHandler<getClientdetailsCompletedEventArgs> _getClientdetailsCompleted;              
        public Model.clsZipFile getClientdetails(string Calledfrom, string lcBranchfilter, string lcFamilyfilter, string lcClientfilter)
        {
            return base.Channel.getClientdetails(Calledfrom, lcBranchfilter, lcFamilyfilter, lcClientfilter);  
        }
        #endregion


        #region getClientFiltereddetails
        private System.EventHandler<getClientFiltereddetailsCompletedEventArgs> _getClientFiltereddetailsCompleted;
        public Model.clsZipFile getClientFiltereddetails(string lcBranchfilter, string lcFamilyfilter, string lcClientfilter, System.Collections.Generic.List<Model.SendEmailClientDetails> listClients)
        {
            return base.Channel.getClientFiltereddetails(lcBranchfilter, lcFamilyfilter, lcClientfilter, listClients);  
        }
        #endregion


        #region Serverfileupload
        private System.EventHandler<ServerfileuploadCompletedEventArgs> _ServerfileuploadCompleted;                                 
        public string Serverfileupload(string tcSourcefile, string tcFilename, Model.modSendEmail param)
        {
            return base.Channel.Serverfileupload(tcSourcefile, tcFilename, param);  
        }
        #endregion

        #region getInternetTradingvolume
        private System.EventHandler<getInternetTradingvolumeCompletedEventArgs> _getInternetTradingvolumeCompleted;                                                 
        public Model.clsZipFile getInternetTradingvolume(int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnStrikepriceplusprem, string tcClientCode)
        {
            return base.Channel.getInternetTradingvolume(tnEntiredates, tdStartdate, tdEnddate, tcExchangefilter, tnStrikepriceplusprem, tcClientCode);  
        }
        #endregion

        #region getDosInternetTradingvolume

        private System.EventHandler<getDosInternetTradingvolumeCompletedEventArgs> _getDosInternetTradingvolumeCompleted;                                                         
        public Model.clsZipFile getDosInternetTradingvolume(out string p_OutputType, int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnFileType, int tncopies, string tcfilename, int tnStrikepriceplusprem)
        {            
            return base.Channel.getDosInternetTradingvolume(out p_OutputType, tnEntiredates, tdStartdate, tdEnddate, tcExchangefilter, tnFileType, tncopies, tcfilename, tnStrikepriceplusprem);  
        }
        #endregion

        #region CALTATRAContractSC
        private System.EventHandler<CALTATRAContractSCCompletedEventArgs> _CALTATRAContractSCCompleted;                                 
        public Model.clsZipFile CALTATRAContractSC(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstCALTATRAContract)
        {
            return base.Channel.CALTATRAContractSC(lstCALTATRAContract);
        }
        #endregion

        #region ExportNotionalDemat

        private System.EventHandler<ExportNotionalDematCompletedEventArgs> _ExportNotionalDematCompleted;                                     
        public Model.clsZipFile ExportNotionalDemat(Model.modDirectPayoutparam param)
        {
            return base.Channel.ExportNotionalDemat(param);  
        }
        #endregion


        #region FileImpExpstat
        private System.EventHandler<FileImpExpstatCompletedEvenArgs> _FileImpExpstatCompleted;                                 
        public Model.clsZipFile FileImpExpstat(int tnTrandatechk, System.DateTime tdStartdate, System.DateTime tdEnddate)
        {
            return (Model.clsZipFile)base.Channel.FileImpExpstat(tnTrandatechk, tdStartdate, tdEnddate);
        }
        #endregion
 

        #region CtclExport

        private System.EventHandler<CtclExportCompletedEventArgs> _CtclExportCompleted;                                                         
        public Model.clsZipFile CtclExport(string tcExchange, string tcOperation, int tnchkSuccessflag)
        {
            return (Model.clsZipFile)base.Channel.CtclExport(tcExchange, tcOperation, tnchkSuccessflag);
        }
        #endregion
     
    
        #region GetCreateNewFinancialYear
        private System.EventHandler<GetCreateNewFinancialYearCompletedEventArgs> _GetCreateNewFinancialYearCompleted;        
        public Model.clsZipFile GetCreateNewFinancialYear()
        {
            return (Model.clsZipFile)base.Channel.GetCreateNewFinancialYear();
        }
        #endregion
    
        #region GetTestConnection
        private System.EventHandler<GetTestConnectionCompletedEventArgs> _GetTestConnectionCompleted;
        public bool GetTestConnection(string vUserName, string vPassword, string vServiceName)
        {
            return (bool)base.Channel.GetTestConnection(vUserName, vPassword, vServiceName);
        }
        #endregion
    
        #region SetNewFinancialYear
        private System.EventHandler<SetNewFinancialYearCompletedEventArgs> _SetNewFinancialYearCompleted;
        public Model.clsZipFile SetNewFinancialYear(System.Collections.Generic.List<Model.SystemSupport.modCreateNewFinancialYear> vFile)
        {
            return (Model.clsZipFile)base.Channel.SetNewFinancialYear(vFile);
        }
        #endregion
    
        #region SetSystemConfiguration
        private System.EventHandler<SetSystemConfigurationCompletedEventArgs> _SetSystemConfigurationCompleted;
        public string SetSystemConfiguration(Model.SystemSupport.modSystemConfigure vSystemConfigure)
        {
            return (string)base.Channel.SetSystemConfiguration(vSystemConfigure);
        }
        #endregion

        #region getSebiMTFDetails
        private System.EventHandler<getSebiMTFDetailsCompletedEventArgs> _getSebiMTFDetailsCompleted;
        public Model.clsZipFile getSebiMTFDetails(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSecExchangecode, string tcSecBooktypecode, int tnSecSettlement, string tcBuyExchangecode, string tcBuyBooktypecode, int tnBuySettlement, string tcSecBuyExchangecode, string tcSecBuyBooktypecode, int tnSecBuySettlement, int tnIgnorePrevioustrades, System.DateTime tdPreviousdate, int tnPartialsquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1SqBooktypecode, int tnT1SqSettlement)
        {
            return (Model.clsZipFile)base.Channel.getSebiMTFDetails(tnProductcode, tcProducttype, tdTransactiondate, tcExchangecode, tcBooktypecode, tnSettlement, tcSecExchangecode, tcSecBooktypecode, tnSecSettlement, tcBuyExchangecode, tcBuyBooktypecode, tnBuySettlement, tcSecBuyExchangecode, tcSecBuyBooktypecode, tnSecBuySettlement, tnIgnorePrevioustrades, tdPreviousdate, tnPartialsquareoff, tcT1Booktypecode, tnT1Settlement, tcT1SqBooktypecode, tnT1SqSettlement);
        }
        #endregion
    
        #region ExportSebiMTFDetails
        private System.EventHandler<ExportSebiMTFDetailsCompletedEventArgs> _ExportSebiMTFDetailsCompleted;
        public Model.clsZipFile ExportSebiMTFDetails(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, string tcOperation, string tcXmlFilename, double tnTotalfundsrequired, string tcBuyExchangecode, string tcBuyBooktypecode, int tnBuySettlement, string tcSecOperation, string tcBuySecExchangecode, string tcBuySecBooktypecode, int tnBuySecSettlement, System.DateTime tdMarketdate, int tnApplyelmrate, int tnNewformat, System.DateTime tdFinancedate, out Model.clsZipFile loGrid, System.DateTime tdFinanceplusdate, int tnIncluderepledgestocks, int tnActualLedgermethod, string tcSqExchangecode, string tcSqBooktypecode, int tnSqSettlement, int tnIgnorePrevioustrades, System.DateTime tdPreviousdate, int tnPartialsquareoff, int tnUseAgreementnumber, string tcT1Booktypecode, int tnT1Settlement, string tcT1SqBooktypecode, int tnT1SqSettlement)
        {
            return (Model.clsZipFile)base.Channel.ExportSebiMTFDetails(tnProductcode, tcProducttype, tdTransactiondate, tcOperation, tcXmlFilename, tnTotalfundsrequired, tcBuyExchangecode, tcBuyBooktypecode, tnBuySettlement, tcSecOperation, tcBuySecExchangecode, tcBuySecBooktypecode, tnBuySecSettlement, tdMarketdate, tnApplyelmrate, tnNewformat, tdFinancedate, out loGrid, tdFinanceplusdate, tnIncluderepledgestocks, tnActualLedgermethod, tcSqExchangecode, tcSqBooktypecode, tnSqSettlement, tnIgnorePrevioustrades, tdPreviousdate, tnPartialsquareoff, tnUseAgreementnumber, tcT1Booktypecode, tnT1Settlement, tcT1SqBooktypecode, tnT1SqSettlement);
        }
        #endregion
    
        #region getProductMaster
        private System.EventHandler<getProductMasterCompletedEventArgs> _getProductMasterCompleted;
        public Model.clsZipFile getProductMaster()
        {
            return (Model.clsZipFile)base.Channel.getProductMaster();
        }
        #endregion
    
        #region getOperatorWiseSecurity
        private System.EventHandler<getOperatorWiseSecurityCompletedEventArgs> _getOperatorWiseSecurityCompleted;
        public Model.clsZipFile getOperatorWiseSecurity(string Coperator, string OptionType)
        {
            return (Model.clsZipFile)base.Channel.getOperatorWiseSecurity(Coperator, OptionType);
        }
        #endregion
    
        #region getOperatorWiseDetails
        private System.EventHandler<getOperatorWiseDetailsCompletedEventArgs> _getOperatorWiseDetailsCompleted;
        public Model.clsZipFile getOperatorWiseDetails(string OptionType)
        {
            return (Model.clsZipFile)base.Channel.getOperatorWiseDetails(OptionType);
        }
        #endregion
    
        #region SaveOperatorWiseDetail
        private System.EventHandler<SaveOperatorWiseDetailCompletedEventArgs> _SaveOperatorWiseDetailCompleted;
        public string SaveOperatorWiseDetail(string tcFilename, string OptionType)
        {
            return (string)base.Channel.SaveOperatorWiseDetail(tcFilename, OptionType);
        }
        #endregion
    
        #region ImportPoolTransction
        private System.EventHandler<ImportPoolTransctionCompletedEventArgs> _ImportPoolTransctionCompleted;
        public Model.clsZipFile ImportPoolTransction(System.DateTime tdTransDate, System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch)
        {
            return (Model.clsZipFile)base.Channel.ImportPoolTransction(tdTransDate, lstExch);
        }
        #endregion
    
        #region GetSebiMtfdata
        private System.EventHandler<GetSebiMtfdataCompletedEventArgs> _GetSebiMtfdataCompleted;
        public Model.clsZipFile GetSebiMtfdata(string tcExchange, string tcfilename, string tcOperation)
        {
            return (Model.clsZipFile)base.Channel.GetSebiMtfdata(tcExchange, tcfilename, tcOperation);
        }
        #endregion

        #region Payoutupload
        private System.EventHandler<PayoutuploadCompletedEventArgs> _PayoutuploadCompleted;
        public Model.clsZipFile Payoutupload(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcPayinpayoutsettlementfilter, string tcExCashsettlementfilter, string tcSource, string tcDematdetails, string tcFilename, string tcFileDirectory, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdLedgerupto, System.DateTime tdTransactiondate, System.DateTime tdTransactionplus2date, System.DateTime tdBuyindate, string tcPayoutallocation, string tcNodeliverysettlementfilter, int tnNextsalesdeliveryfirst, int tnTilldateholding, System.DateTime tdHoldingupto, int tnGrossPayin, bool DeleteDP89, int tnSettlementtype, string tcIgnorePayinpayoutsettlementfilter, int tnDp57enabled, int tnMultidp, string tcOddlotBooktypecode, int tnOddlotSettlement, int tnAdjustPledgeqty, System.DateTime tdPledgedate, string tcMainFilename)
        {
            return (Model.clsZipFile)base.Channel.Payoutupload(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcPayinpayoutsettlementfilter, tcExCashsettlementfilter, tcSource, tcDematdetails, tcFilename, tcFileDirectory, tcExchangecode, tcBooktypecode, tnSettlement, tcDepository, tdLedgerupto, tdTransactiondate, tdTransactionplus2date, tdBuyindate, tcPayoutallocation, tcNodeliverysettlementfilter, tnNextsalesdeliveryfirst, tnTilldateholding, tdHoldingupto, tnGrossPayin, DeleteDP89, tnSettlementtype, tcIgnorePayinpayoutsettlementfilter, tnDp57enabled, tnMultidp, tcOddlotBooktypecode, tnOddlotSettlement, tnAdjustPledgeqty, tdPledgedate, tcMainFilename);
        }
        #endregion
    
        #region getClientmasterdetails
        private System.EventHandler<getClientmasterdetailsCompletedEventArgs> _getClientmasterdetailsCompleted;
        public Model.ModDematDetails getClientmasterdetails(string tcExchangecode, string tcClientcode, int tnProductcode, string tcDepository, System.DateTime tdLedgerupto)
        {
            return (Model.ModDematDetails)base.Channel.getClientmasterdetails(tcExchangecode, tcClientcode, tnProductcode, tcDepository, tdLedgerupto);
        }
        #endregion
    
        #region getClientlisttable
        private System.EventHandler<getClientlisttableCompletedEventArgs> _getClientlisttableCompleted;
        public Model.clsZipFile getClientlisttable(string tcMainfilter)
        {
            return (Model.clsZipFile)base.Channel.getClientlisttable(tcMainfilter);
        }
        #endregion
    
        #region SavePayoutupload
        private System.EventHandler<SavePayoutuploadCompletedEventArgs> _SavePayoutuploadCompleted;
        public Model.clsZipFile SavePayoutupload(string tcSource, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdTransactiondate, string tcPayoutxmlfile, int tnHoldalwaysclear, System.DateTime tdPayoutdate, string tcDematdetails, System.DateTime tdDeliveryoutdate, bool tlDirectupload, int tnBlockrecord)
        {
            return (Model.clsZipFile)base.Channel.SavePayoutupload(tcSource, tcExchangecode, tcBooktypecode, tnSettlement, tcDepository, tdTransactiondate, tcPayoutxmlfile, tnHoldalwaysclear, tdPayoutdate, tcDematdetails, tdDeliveryoutdate, tlDirectupload, tnBlockrecord);
        }
        #endregion
    
        #region DirectPayoutupload
        private System.EventHandler<DirectPayoutuploadCompletedEventArgs> _DirectPayoutuploadCompleted;
        public Model.clsZipFile DirectPayoutupload(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcPayinpayoutsettlementfilter, string tcExCashsettlementfilter, string tcDematdetails, string tcFilename, string tcFileDirectory, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdLedgerupto, string tcNodeliverysettlementfilter, string tcExchangeOperation, System.DateTime tdNextSettleDate, int tnSettlementtype, string tcMainFilename, System.DateTime tdTransactiondate)
        {            
            return (Model.clsZipFile)base.Channel.DirectPayoutupload(tnDatasessionid, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tcPayinpayoutsettlementfilter, tcExCashsettlementfilter, tcDematdetails, tcFilename, tcFileDirectory, tcExchangecode, tcBooktypecode, tnSettlement, tcDepository, tdLedgerupto, tcNodeliverysettlementfilter, tcExchangeOperation, tdNextSettleDate, tnSettlementtype, tcMainFilename, tdTransactiondate);
        }
        #endregion

        #region UpdateTilesThm
        private System.EventHandler<UpdateTilesThmCompletedEventArgs> _UpdateTilesThmCompleted;
        public string UpdateTilesThm(System.Collections.Generic.Dictionary<string, byte[]> _Param)
        {
            return (string)base.Channel.UpdateTilesThm(_Param);
        }
        #endregion

        #region getBackImgColr
        private System.EventHandler<getBackImgColrCompletedEventArgs> _getBackImgColrCompleted;
        public string getBackImgColr(out string mBackground, out string mForeground, out byte[] vWallpaper, out byte[] MyLogo)
        {
            return (string)base.Channel.getBackImgColr(out mBackground, out mForeground, out vWallpaper, out MyLogo);
        }
        #endregion

        #region FrrNowVarmargin
        private System.EventHandler<FrrNowVarmarginCompletedEventArgs> _FrrNowVarmarginCompleted;
        public Model.clsZipFile FrrNowVarmargin(System.DateTime tdIlliquiddate, string tcScripmasterfile, string tcBsebhavcopycsvfile)
        {
            return (Model.clsZipFile)base.Channel.FrrNowVarmargin(tdIlliquiddate, tcScripmasterfile, tcBsebhavcopycsvfile);
        }
        #endregion
    
        #region SaveFrrNowVarmargin
        private System.EventHandler<SaveFrrNowVarmarginCompletedEventArgs> _SaveFrrNowVarmarginCompleted;
        public string SaveFrrNowVarmargin(System.DateTime tdTransct, string tcSaveFile)
        {
            return (string)base.Channel.SaveFrrNowVarmargin(tdTransct, tcSaveFile);
        }
        #endregion

        #region getMenuDetaila
        private System.EventHandler<getMenuDetailaCompletedEventArgs> _getMenuDetailaCompleted;
        public Model.clsZipFile getMenuDetaila(bool tilemasterForm)
        {
            return (Model.clsZipFile)base.Channel.getMenuDetaila(tilemasterForm);
        }
        #endregion

        #region UpdateMenusTiles
        private System.EventHandler<UpdateMenusTilesCompletedEventArgs> _UpdateMenusTilesCompleted;
        public string UpdateMenusTiles(string tcXmlfile)
        {
            return (string)base.Channel.UpdateMenusTiles(tcXmlfile);
        }
        #endregion
        #region GetStronPass

        private System.EventHandler<GetStronPassCompletedEventArgs> _GetStronPassCompleted;
        public string GetStronPass()
        {
            return (string)base.Channel.GetStronPass();
        }
        #endregion

        private System.EventHandler<GetDetailCompletedEventArgs> _GetDetailCompleted;
        public Model.clsZipFile GetDetail()
        {
            return (Model.clsZipFile)base.Channel.GetDetail();
        }


        #region saveResetSession
        private System.EventHandler<saveResetSessionCompletedEvenArgs> _saveResetSessionCompleted;
        public string saveResetSession(string tcOperator)
        {
            return (string)base.Channel.saveResetSession(tcOperator);
        }
        #endregion


        #region getFirmLvlSecDetails
        private System.EventHandler<getFirmLvlSecDetailsCompletedEventArgs> _getFirmLvlSecDetailsCompleted;
        public Model.clsZipFile getFirmLvlSecDetails()
        {
            return (Model.clsZipFile)base.Channel.getFirmLvlSecDetails();
        }
        #endregion

   }
}
