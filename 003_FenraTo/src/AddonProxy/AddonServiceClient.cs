using System;
using System.Diagnostics;
using System.ServiceModel;
using System.ComponentModel;
using System.Collections.Generic;
using Model.Login;
using System.Windows;
using TalteTra;using Model;


namespace FenraTo.AddonProxy
{
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService
    {
        
        List<string> RoleButton = new List<string>();
        string[] RoleButtonArrey = null;

        bool TwoTier = ((App)System.Windows.Application.Current).TwoTier;

        Model.modUser CurrentUserObj = new Model.modUser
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
            OleClass = CurrentUser.OleClass,
        };
        
        public AddonServiceClient()
        {
        }
        
        public AddonServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName)
        {
        }
        
        public AddonServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress)
        {
        }
        
        public AddonServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress)
        {
        }
        
        public AddonServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress)
        {
        }
        
        public bool UpdateAvailable(string CurrentVersion, string XAPFileName, ref byte[] UpdateFile, ref string ErrorMessage)
        {
            return base.Channel.UpdateAvailable(CurrentVersion, XAPFileName, ref UpdateFile, ref ErrorMessage);
        }
        
        public string GetNewVersionNo(out string vVersionZipName, out int vNoOfFilesInZip, string vApplicationName, string vVersionFolderName, string DevDllVer, string vCurrentVersionNo)
        {
            return base.Channel.GetNewVersionNo(out vVersionZipName, out vNoOfFilesInZip, vApplicationName, vVersionFolderName, DevDllVer, vCurrentVersionNo);
        }

        public void Logout(string cOperator)
        {
            base.Channel.Logout(cOperator);
        }

        public string CheckConn()
        {
            return base.Channel.CheckConn();
        }
        
        public string DownloadPdfZip(string FileName)
        {
            return base.Channel.DownloadPdfZip(FileName);
        }
        
        public Model.modUser WELTEZASingleSign(string Token, string WELTEZAFirmNo, string WELTEZAFayear)
        {
            return base.Channel.WELTEZASingleSign(Token, WELTEZAFirmNo, WELTEZAFayear);
        }
        
        public void OptionHistory(string MainMenu, string MenuName, int nAspUniqueid)
        {
            base.Channel.OptionHistory(MainMenu, MenuName, nAspUniqueid);
        }
        
        public void OptionHistoryBase(string vMenuName, string vState)
        {
            base.Channel.OptionHistoryBase(vMenuName, vState);
        }
        
        public Model.clsZipFile FiletoClszip(string mZipFileLocation)
        {
            return base.Channel.FiletoClszip(mZipFileLocation);
        }
        
        public Model.clsZipFile LD_Payrequest(string tcFirmselection, string tcFinancialyear, string tcCodeSelection, string tcPaycategory, string tcProducts, string tcBranch, int tnBranch, string tcNBFC, int tnIntraday, int tnIncludeMargin, int tnIgnoreSubBroker, ref string p_Error, ref string p_Date)
        {
            return base.Channel.LD_Payrequest(tcFirmselection, tcFinancialyear, tcCodeSelection, tcPaycategory, tcProducts, tcBranch, tnBranch, tcNBFC, tnIntraday, tnIncludeMargin, tnIgnoreSubBroker, ref p_Error, ref p_Date);
        }
        
        public Model.clsZipFile LD_Payrequest_Loaded()
        {
            return base.Channel.LD_Payrequest_Loaded();
        }
        
        public Model.clsZipFile LD_MELVATOR_Payrequest_Loaded()
        {
            return base.Channel.LD_MELVATOR_Payrequest_Loaded();
        }

        public void DuplicateChequeNo(string CashBank, string ChequeNo, string VoucherNo)
        {
            base.Channel.DuplicateChequeNo(CashBank, ChequeNo, VoucherNo);
        }

        public void DuplClientChqNo(string CashBank, string ChequeNo, string VoucherNo)
        {
            base.Channel.DuplClientChqNo(CashBank, ChequeNo, VoucherNo);
        }
        
        public Model.clsZipFile GetFirmDetails(out string p_Error, out string p_DllVersion, out string ReportURI, out string ChatURI, out string tcBrokerName, out string RegAdd1, out string RegAdd2, out string RegAdd3, out string CorrAdd1, out string CorrAdd2, out string CorrAdd3, out bool DuplexEnable, out bool MultiLogin, out int NetTCPPort)
        {
            return base.Channel.GetFirmDetails(out p_Error, out p_DllVersion, out ReportURI, out ChatURI, out tcBrokerName, out RegAdd1, out RegAdd2, out RegAdd3, out CorrAdd1, out CorrAdd2, out CorrAdd3, out DuplexEnable, out MultiLogin, out NetTCPPort);
        }
        
        public Model.clsZipFile DownloadFile(string FileName)
        {
            return base.Channel.DownloadFile(FileName);
        }
        
        public Model.clsZipFile GetCTCLTemplateMasterRecords(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string tcCalledFor)
        {
            return base.Channel.GetCTCLTemplateMasterRecords(out vCount, out RoleButton, vRecordnumber, AllRecords, tcCalledFor);
        }
        
        public Model.clsZipFile GetCTCLTemplateMasterGrid(out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> InstTempID, string InstTempCode)
        {
            return base.Channel.GetCTCLTemplateMasterGrid(out RoleButton, InstTempID, InstTempCode);
        }
        
        public Model.clsZipFile getCTCLTemplateInstrumentDetail()
        {
            return base.Channel.getCTCLTemplateInstrumentDetail();
        }
        
        public string getCTCLTemplateMasterSave(string vMasterGrid, string vMasterData, string UserAction)
        {
            return base.Channel.getCTCLTemplateMasterSave(vMasterGrid, vMasterData, UserAction);
        }
        
        public Model.clsZipFile LoadEquateData(string Segment, string Code, string Symbol, string Series, string InstrumntName, string ExpiryDate, string OptionType, int StrikePriceFrom, int StrikePriceTo, bool DateChange)
        {
            return base.Channel.LoadEquateData(Segment, Code, Symbol, Series, InstrumntName, ExpiryDate, OptionType, StrikePriceFrom, StrikePriceTo, DateChange);
        }
        
        public Model.clsZipFile LoadExpiryDate(string Segmnet)
        {
            return base.Channel.LoadExpiryDate(Segmnet);
        }
        
        public Model.clsZipFile fillBuySell()
        {
            return base.Channel.fillBuySell();
        }
        
        public string UpdateInstruTempDetails(Model.InstruTempDetailsParams objInstruTempDetParams)
        {
            return base.Channel.UpdateInstruTempDetails(objInstruTempDetParams);
        }
        
        public Model.clsZipFile GetDataValidation(int lnOrderPreference, string lcFirstExchange, string lcSecondExchange, string lcOffsetAc)
        {
            return base.Channel.GetDataValidation(lnOrderPreference, lcFirstExchange, lcSecondExchange, lcOffsetAc);
        }
        
        public Model.clsZipFile GetGlobalOffsetMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords)
        {
            return base.Channel.GetGlobalOffsetMaster(out vCount, out RoleButton, vRecordnumber, AllRecords);
        }
        
        public string UpdateGlobalOffsetMaster(Model.GlobalOffsetMasterParam vGlobalOffsetMaster, string useraction)
        {
            return base.Channel.UpdateGlobalOffsetMaster(vGlobalOffsetMaster, useraction);
        }
        
        public Model.clsZipFile getGlobalOffsetAccCriteria(string searchCriteria)
        {
            return base.Channel.getGlobalOffsetAccCriteria(searchCriteria);
        }
        
        public Model.clsZipFile getOffSetAccDetails(string lcOffsetac, string lcSubString)
        {
            return base.Channel.getOffSetAccDetails(lcOffsetac, lcSubString);
        }
        
        public Model.clsZipFile GetOffSetDrCrDetails()
        {
            return base.Channel.GetOffSetDrCrDetails();
        }

        public string SendSMS(out System.Collections.Generic.List<Model.SMSSEND> UpdateList, out string Errorlist, int ReportCode, string FileName)
        {
            return base.Channel.SendSMS(out UpdateList, out Errorlist, ReportCode, FileName);
        }
        
        public Model.clsZipFile getWritoffBal()
        {
            return base.Channel.getWritoffBal();
        }
        
        public Model.clsZipFile ExProcWriteOff(out Model.clsZipFile OutputDatFile, Model.WriteOffExProcParam vGetWriteOffExProcExeParm, string icfiledirectoryPath, int nchkFilegen, string FileName)
        {
            return base.Channel.ExProcWriteOff(out OutputDatFile, vGetWriteOffExProcExeParm, icfiledirectoryPath, nchkFilegen, FileName);
        }
        
        public Model.clsZipFile getClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend)
        {
            return base.Channel.getClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend);
        }
        
        public Model.clsZipFile GetOffSetDetails(string OptionName)
        {
            return base.Channel.GetOffSetDetails(OptionName);
        }
        
        public Model.clsZipFile ClientDatatable(string ctxtOffsetac, string SubString)
        {
            return base.Channel.ClientDatatable(ctxtOffsetac, SubString);
        }
        
        public System.Collections.Generic.List<Model.OffDeCrExeParm> Offsetdrcrexepr(System.Collections.Generic.List<Model.OffDeCrExeParm> vGetOffDeCrExeParm)
        {
            return base.Channel.Offsetdrcrexepr(vGetOffDeCrExeParm);
        }

        public void UserConfig(Model.Login.modUserConfig UserConfig1)
        {
            base.Channel.UserConfig(UserConfig1);
        }
        
        public byte[] getUserConfigDetails()
        {
            return base.Channel.getUserConfigDetails();
        }
        
        public Model.clsZipFile GetCompanyMastertDetails()
        {
            return base.Channel.GetCompanyMastertDetails();
        }
        
        public Model.clsZipFile GetReportSettings()
        {
            return base.Channel.GetReportSettings();
        }
        
        public void UpdateSelectedTemplate(int ID, string lcAction)
        {
            base.Channel.UpdateSelectedTemplate(ID, lcAction);
        }
        
        public Model.clsZipFile GetAllTemplates()
        {
            return base.Channel.GetAllTemplates();
        }
        
        public Model.clsZipFile LD_GetNorkomMast(int tnEntireDate, int tnEntireModified, System.DateTime tdFromDate, System.DateTime tdToDate, int tnEntireBranch, string tcBrcode, int tnEntireRegion, string tcRegCode, ref string p_Error, out string tcXmlFileName)
        {
            return base.Channel.LD_GetNorkomMast(tnEntireDate, tnEntireModified, tdFromDate, tdToDate, tnEntireBranch, tcBrcode, tnEntireRegion, tcRegCode, ref p_Error, out tcXmlFileName);
        }
        
        public Model.clsZipFile getNorkomMasterDetails(out System.Collections.Generic.List<string> RoleButton)
        {
            return base.Channel.getNorkomMasterDetails(out RoleButton);
        }
        
        public Model.clsZipFile getMasterDetails(out System.Collections.Generic.List<string> RoleButton)
        {
            return base.Channel.getMasterDetails(out RoleButton);
        }
        
        public string fnClientValidate(string p_str, string p_Error)
        {
            return base.Channel.fnClientValidate(p_str, p_Error);
        }
        
        public Model.clsZipFile getClientDetails(int tnRowHandle, string tcClientCode, ref string p_Error)
        {
            return base.Channel.getClientDetails(tnRowHandle, tcClientCode, ref p_Error);
        }
        
        public Model.clsZipFile getChequeDetails(string tcAcCode, string tcCheque, ref string p_Error)
        {
            return base.Channel.getChequeDetails(tcAcCode, tcCheque, ref p_Error);
        }
        
        public Model.clsZipFile getClientFilter(int tnCorrelate, string tcSeriesBrCode, string tcSearchFilter, ref string p_Error)
        {
            return base.Channel.getClientFilter(tnCorrelate, tcSeriesBrCode, tcSearchFilter, ref p_Error);
        }
        
        public string UpdateAutoCashBank(string p_ComionStr, string p_LoginDet, string p_Str, ref string p_msg)
        {
            return base.Channel.UpdateAutoCashBank(p_ComionStr, p_LoginDet, p_Str, ref p_msg);
        }
        
        public Model.clsZipFile getDigitalContract(string Clientcode, System.DateTime StartDate, System.DateTime EndDate)
        {
            return base.Channel.getDigitalContract(Clientcode, StartDate, EndDate);
        }
        
        public Model.clsZipFile getDigitalContractClient(System.DateTime StartDate, System.DateTime EndDate, string tcClientCode)
        {
            return base.Channel.getDigitalContractClient(StartDate, EndDate, tcClientCode);
        }
        
        public Model.clsZipFile DigtalContract(System.Collections.Generic.List<Model.DigitalContract> _DigCont)
        {
            return base.Channel.DigtalContract(_DigCont);
        }
        
        public Model.clsZipFile DigtalContractSave(System.Collections.Generic.List<Model.DigitalContract> _DigCont)
        {
            return base.Channel.DigtalContractSave(_DigCont);
        }
        
        public string CommonRolesDetails(out System.Collections.Generic.List<string> RoleButton, string AddRole, string EditRole, string DeleteRole)
        {
            return base.Channel.CommonRolesDetails(out RoleButton, AddRole, EditRole, DeleteRole);
        }
        
        public string SPBulkVouchDel(string tcStarVou, string tcEndVou, string Option)
        {
            return base.Channel.SPBulkVouchDel(tcStarVou, tcEndVou, Option);
        }
        
        public Model.clsZipFile PaymentRequest_Britevan_ClientList(string tcMainstring)
        {
            return base.Channel.PaymentRequest_Britevan_ClientList(tcMainstring);
        }
        
        public Model.clsZipFile PaymentRequest_Britevan(out System.Collections.Generic.List<double> tnLastReqAmtToken, string tcClientCode, int tnIntraday, int IncludeMarginAc)
        {
            return base.Channel.PaymentRequest_Britevan(out tnLastReqAmtToken, tcClientCode, tnIntraday, IncludeMarginAc);
        }
        
        public System.Collections.Generic.List<Model.clsZipFile> ExecYearSpanreverse(out System.Collections.Generic.List<string> lstError, Model.OffDeCrExeParm vGetOffDeCrExeParm, System.Collections.Generic.List<Model.getSettlementMaster> _lstSettel)
        {
            return base.Channel.ExecYearSpanreverse(out lstError, vGetOffDeCrExeParm, _lstSettel);
        }
        
        public Model.clsZipFile getChqRetDetails(Model.modChqRetDetailsparam param)
        {
            return base.Channel.getChqRetDetails(param);
        }
        
        public Model.clsZipFile getStatusMemoDetails(out System.Collections.Generic.List<string> RoleButton)
        {
            return base.Channel.getStatusMemoDetails(out RoleButton);
        }
        
        public string SaveChqRetDetails(System.Collections.Generic.List<Model.modChqRetDetails> list, Model.modChqRetDetailsparam param)
        {
            return base.Channel.SaveChqRetDetails(list, param);
        }
        
        public System.Collections.Generic.List<string> getLastRowCbox()
        {
            return base.Channel.getLastRowCbox();
        }
        
        public Model.clsZipFile getChqRetAuditDetails(Model.modChqRetDetailsparam param)
        {
            return base.Channel.getChqRetAuditDetails(param);
        }
        
        public Model.clsZipFile getImportClientMaster(string tcFilename, int tnEmailstatus, string tcBendpcode, string tcBendpid, int tcTotalRec, int tcSucessRec, decimal tcRecPrec)
        {
            return base.Channel.getImportClientMaster(tcFilename, tnEmailstatus, tcBendpcode, tcBendpid, tcTotalRec, tcSucessRec, tcRecPrec);
        }
        
        public Model.clsZipFile GetDpMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptiontype)
        {
            return base.Channel.GetDpMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptiontype);
        }
        
        public Model.clsZipFile getBasketBreakup(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, System.DateTime OptionName)
        {
            return base.Channel.getBasketBreakup(lstBasketBreakUp, OptionName);
        }
        
        public Model.clsZipFile getExchangeDetailsWithBookType()
        {
            return base.Channel.getExchangeDetailsWithBookType();
        }
        
        public Model.clsZipFile UnMarkBankRecon(System.Collections.Generic.List<Model.UnMarkBankReconData> lstUnMarkBankReco, string OptionName)
        {
            return base.Channel.UnMarkBankRecon(lstUnMarkBankReco, OptionName);
        }
        
        public string getstockexhcangecode(string tcOperationtype)
        {
            return base.Channel.getstockexhcangecode(tcOperationtype);
        }
        
        public string UpdateBankRecoVoucherDate(Model.BankRecoVoucherDateRequestSC objBankRecoVoucherDateRequestSC)
        {
            return base.Channel.UpdateBankRecoVoucherDate(objBankRecoVoucherDateRequestSC);
        }
        
        public Model.clsZipFile getSettlementMaster(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate)
        {
            return base.Channel.getSettlementMaster(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
        }
        
        public Model.clsZipFile getSpanPenaltyMasters()
        {
            return base.Channel.getSpanPenaltyMasters();
        }
        
        public Model.clsZipFile UpdateSpanPenalty(Model.SpanPenaltyJVRequestSC objSpanPenaltyJVRequest, System.DateTime dtTransDate, string strOptionName)
        {
            return base.Channel.UpdateSpanPenalty(objSpanPenaltyJVRequest, dtTransDate, strOptionName);
        }
        
        public Model.clsZipFile getAccountDetails(Model.AccountDetailsReqParams objAccountDetailsReq, string AccountType)
        {
            return base.Channel.getAccountDetails(objAccountDetailsReq, AccountType);
        }
        
        public Model.clsZipFile VerifyDetails(Model.Form10DBVerificationRequestSC objVerificationReq)
        {
            return base.Channel.VerifyDetails(objVerificationReq);
        }
        
        public Model.clsZipFile GetFirmMaster(out Model.clsZipFile ScripExcep, string lcException)
        {
            return base.Channel.GetFirmMaster(out ScripExcep, lcException);
        }
        
        public string LASClientAutoMarkup(string FirmNumber, string FinancialYear, string SecondFimrnumber)
        {
            return base.Channel.LASClientAutoMarkup(FirmNumber, FinancialYear, SecondFimrnumber);
        }
        
        public Model.clsZipFile GetFirmChangeAmountHistory(string FirmNumber, string FinancialYear, string SecondFimrnumber)
        {
            return base.Channel.GetFirmChangeAmountHistory(FirmNumber, FinancialYear, SecondFimrnumber);
        }
        
        public Model.clsZipFile ShortageTradeFileSc(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstShortageTrade)
        {
            return base.Channel.ShortageTradeFileSc(lstShortageTrade);
        }
        
        public Model.clsZipFile getArbitrialCloseOut(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstArbitrialCloseOut)
        {
            return base.Channel.getArbitrialCloseOut(lstArbitrialCloseOut);
        }
        
        public Model.clsZipFile ExchangeMaster()
        {
            return base.Channel.ExchangeMaster();
        }
        
        public string NilBrokerage(string NilBrokerage1)
        {
            return base.Channel.NilBrokerage(NilBrokerage1);
        }
        
        public Model.clsZipFile JournalVoucherReinitilize(string VoucherType, string tnReInitilization)
        {
            return base.Channel.JournalVoucherReinitilize(VoucherType, tnReInitilization);
        }
        
        public int GetTotalVoucher()
        {
            return base.Channel.GetTotalVoucher();
        }
        
        public Model.clsZipFile GetHavalaCopySC(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp)
        {
            return base.Channel.GetHavalaCopySC(lstBasketBreakUp);
        }
        
        public Model.clsZipFile GetCommodityDeliverySC(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp)
        {
            return base.Channel.GetCommodityDeliverySC(lstBasketBreakUp);
        }
        
        public Model.clsZipFile ProductStockMovement(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstProductStockMovement)
        {
            return base.Channel.ProductStockMovement(lstProductStockMovement);
        }
        
        public Model.clsZipFile EffectiveLedgerBalSC(out string tcFileName, out Model.clsZipFile vFileDetail, string ClientCode, int lnSegment, string Segment, System.DateTime TransDate, int lnExportclearbalance, int lnForthadddr, string tcOption, string tcMainstring, int tnEntirecompanies)
        {
            return base.Channel.EffectiveLedgerBalSC(out tcFileName, out vFileDetail, ClientCode, lnSegment, Segment, TransDate, lnExportclearbalance, lnForthadddr, tcOption, tcMainstring, tnEntirecompanies);
        }
        
        public Model.clsZipFile BankResponseFileSC(out Model.clsZipFile loOutFile, System.Collections.Generic.List<Model.UnMarkBankReconData> lstBankResponse)
        {
            return base.Channel.BankResponseFileSC(out loOutFile, lstBankResponse);
        }
        
        public Model.clsZipFile NoDmtDeliverySC(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstNoDmtDelivery, System.DateTime tdTransDate)
        {
            return base.Channel.NoDmtDeliverySC(lstNoDmtDelivery, tdTransDate);
        }
        
        public Model.clsZipFile RefreshMisMarketRateSc(out System.Collections.Generic.List<string> RoleButton)
        {
            return base.Channel.RefreshMisMarketRateSc(out RoleButton);
        }

    }
}
