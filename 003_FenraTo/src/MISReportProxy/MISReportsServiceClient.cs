namespace FenraTo.MISReportProxy {
    using Model;
    using System.Windows;
    using System;
    using System.ServiceModel;
    using System.CodeDom.Compiler;
    using System.Diagnostics;
    using System.ComponentModel;
    using System.Collections.Generic;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<FenraTo.MISReportProxy.MISReportsService>, FenraTo.MISReportProxy.MISReportsService {
        #region MISReports
        #region private variable

        #endregion

        #region Globle Variables
        private List<string> RoleButton = new List<string>();
        private string[] RoleButtonArrey = null;
        private bool TwoTier = ((App)(Application.Current)).TwoTier;
        #endregion

        #region Common variables
        private modUser CurrentUserObj = new modUser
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
        #endregion

        #region Thread Variable
        BackgroundWorker _BackgroundWorker = null;
        Exception _Exception = null;
        #endregion
        #endregion
        #region Constructors
        public MISReportsServiceClient() {
        }

        public MISReportsServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }

        public MISReportsServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }

        public MISReportsServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }

        public MISReportsServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        #endregion

        #region MISReports

        #region getusername
        public clsZipFile getusername() {
            return base.Channel.getusername();
        }
        #endregion
        // getusername

        #region getTransBillDataCheckDetails
        public clsZipFile getTransBillDataCheckDetails(modTrnasBillDataCheckparam param) {
            return base.Channel.getTransBillDataCheckDetails(param);
        }
        #endregion
        // getTransBillDataCheckDetails

        #region getclientbrokslabdtl
        public clsZipFile getclientbrokslabdtl(ClientBrokerageSlabDetailParamSC mClientBrokerageParam) {
            return base.Channel.getclientbrokslabdtl(mClientBrokerageParam);
        }
        #endregion
        // getclientbrokslabdtl

        #region getAuditOffOrderEntry
        public clsZipFile getAuditOffOrderEntry(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode, int tnIgnoreacctopname) {
            return base.Channel.getAuditOffOrderEntry(tdAuditstartdate, tdAuditenddate, tcAccountcode, tnIgnoreacctopname);
        }
        #endregion
        // getAuditOffOrderEntry


        #region getAuditClientMaster
        public clsZipFile getAuditClientMaster(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) {
            return base.Channel.getAuditClientMaster(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
        }
        #endregion
        // getAuditClientMaster


        #region getAuditClientDtls
        public clsZipFile getAuditClientDtls(int tnAngleselection, string tcFilter) {
            return base.Channel.getAuditClientDtls(tnAngleselection, tcFilter);
        }
        #endregion
        // getAuditClientDtls


        #region getAuditSegActiveDtls
        public clsZipFile getAuditSegActiveDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) {
            return base.Channel.getAuditSegActiveDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
        }
        #endregion
        //getAuditSegActiveDtls


        #region getAuditPhyCertificate
        public clsZipFile getAuditPhyCertificate(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) {
            return base.Channel.getAuditPhyCertificate(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
        }
        #endregion
        //getAuditPhyCertificate


        #region getAuditFirmBehaviour
        public clsZipFile getAuditFirmBehaviour(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountcode) {
            return base.Channel.getAuditFirmBehaviour(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountcode);
        }
        #endregion
        // getAuditFirmBehaviour


        #region getAuditFrontEndLimit
        public clsZipFile getAuditFrontEndLimit(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) {
            return base.Channel.getAuditFrontEndLimit(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
        }
        #endregion
        //getAuditFrontEndLimit


        #region getAuditJournal
        public clsZipFile getAuditJournal(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcOperatorCode, int tnVoucher, string tcVoucherFrom, string tcVoucherTo, int tnVoucherDate, int tnSortingFilter, string tcOperation) {
            return base.Channel.getAuditJournal(tdAuditstartdate, tdAuditenddate, tnOperator, tcOperatorCode, tnVoucher, tcVoucherFrom, tcVoucherTo, tnVoucherDate, tnSortingFilter, tcOperation);
        }
        #endregion
        // getAuditJournal


        #region getAuditClientDpAccounts
        public clsZipFile getAuditClientDpAccounts(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) {
            return base.Channel.getAuditClientDpAccounts(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
        }
        #endregion
        // getAuditClientDpAccounts


        #region getAuditCashBank
        public clsZipFile getAuditCashBank(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountFilter, int tnIgnoreacctopname, int tnAcctorOperator, int tnVoucher, string tcVoucherFrom, string tcVoucherTo, string tcOperation) {
            return base.Channel.getAuditCashBank(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountFilter, tnIgnoreacctopname, tnAcctorOperator, tnVoucher, tcVoucherFrom, tcVoucherTo, tcOperation);
        }
        #endregion
        // getAuditCashBank


        #region getAntiMoneyLaundering

        public clsZipFile getAntiMoneyLaundering(System.DateTime tdTransactionDate) {
            return base.Channel.getAntiMoneyLaundering(tdTransactionDate);
        }
        #endregion
        // getAntiMoneyLaundering

        #region getAuditUserModification
        public clsZipFile getAuditUserModification(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate) {
            return base.Channel.getAuditUserModification(tdAuditstartdate, tdAuditenddate);
        }
        #endregion
        // getAuditUserModification

        #region getAuditUserLogon
        public clsZipFile getAuditUserLogon(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcOperator) {
            return base.Channel.getAuditUserLogon(tdAuditstartdate, tdAuditenddate, tcOperator);
        }
        #endregion
        // getAuditUserLogon

        #region getAuditDemat
        public clsZipFile getAuditDemat(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountFilter, int tnIgnoreacctopname, int tnAcctorOperator, string tcExchangefilter, string tcBooktypefilter, string tcSettlementfilter, string tcOperation) {
            return base.Channel.getAuditDemat(tdAuditstartdate, tdAuditenddate, tnOperator, tcAccountFilter, tnIgnoreacctopname, tnAcctorOperator, tcExchangefilter, tcBooktypefilter, tcSettlementfilter, tcOperation);
        }
        #endregion
        // getAuditDemat

        #region getInstitutionalMarketDifference
        public clsZipFile getInstitutionalMarketDifference(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, float tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate) {
            return base.Channel.getInstitutionalMarketDifference(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tnEntrireDate, tdStartdate, tdEnddate);
        }
        #endregion
        // getInstitutionalMarketDifference


        #region BusinessVolume
        public clsZipFile BusinessVolume(string tcExchangeString, string tcProductString, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate) {
            return base.Channel.BusinessVolume(tcExchangeString, tcProductString, tnEntrireDate, tdStartdate, tdEnddate);
        }
        #endregion
        // BusinessVolume

        #region DosBusinessVolume
        public clsZipFile DosBusinessVolume(out string p_OutputType, int tnEntireexchange, int tnEntireProduct, string tcProductCode, string tcProdDesc, string tcExchangecode, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput) {
            return base.Channel.DosBusinessVolume(out p_OutputType, tnEntireexchange, tnEntireProduct, tcProductCode, tcProdDesc, tcExchangecode, tnEntrireDate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
        }
        #endregion
        //DosBusinessVolume

        #region getAuditCollateralDetails
        public clsZipFile getAuditCollateralDetails(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, int tnCollType) {
            return base.Channel.getAuditCollateralDetails(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname, tnCollType);
        }
        #endregion
        // getAuditCollateralDetails

        #region getAuditTransactionChanges
        public clsZipFile getAuditTransactionChanges(System.DateTime vAuditStartDate, System.DateTime vAuditEndDate, int vOperator, string vAccountFilter, int vIgnoreAcctOpnName, int vAcctorOperator, string vExchangeFilter, string vBookTypeFilter, string vSettlementFilter, string vOperation) {
            return base.Channel.getAuditTransactionChanges(vAuditStartDate, vAuditEndDate, vOperator, vAccountFilter, vIgnoreAcctOpnName, vAcctorOperator, vExchangeFilter, vBookTypeFilter, vSettlementFilter, vOperation);
        }
        #endregion
        // getAuditTransactionChanges

        #region getAuditFatcaDetails
        public clsZipFile getAuditFatcaDetails(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) {
            return base.Channel.getAuditFatcaDetails(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
        }
        #endregion
        // getAuditFatcaDetails

        #region getAuditJobbingDtls
        public clsZipFile getAuditJobbingDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, string tcOptionType) {
            return base.Channel.getAuditJobbingDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tcOptionType);
        }
        #endregion
        // getAuditJobbingDtls

        #region getAuditDeliveryDtls
        public clsZipFile getAuditDeliveryDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, string tcOptionType) {
            return base.Channel.getAuditDeliveryDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tcOptionType);
        }
        #endregion
        // getAuditDeliveryDtls

        #region getFirmTurnplusbrok
        public clsZipFile getFirmTurnplusbrok(out string tcXMLFileName, int tnAngleselection, int tnEntireExchange, string tcExchangeCode, int tnEntireBookType, string tcBookTypeCode, int tnStartSettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcFirmFilter, int tnEntireproduct, string tcProductfilter, int tnTurnonStrike, string tcOptionType) {
            return base.Channel.getFirmTurnplusbrok(out tcXMLFileName, tnAngleselection, tnEntireExchange, tcExchangeCode, tnEntireBookType, tcBookTypeCode, tnStartSettlement, tnEndSettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tcFirmFilter, tnEntireproduct, tcProductfilter, tnTurnonStrike, tcOptionType);
        }
        #endregion
        // getFirmTurnplusbrok

        #region GetChartData
        public List<getFirmTurnplusbrok> GetChartData(string vFileName) {
            return base.Channel.GetChartData(vFileName);
        }
        #endregion
        // GetChartData

        #region getBrOprProfileBasicDtls
        public clsZipFile getBrOprProfileBasicDtls() {
            return base.Channel.getBrOprProfileBasicDtls();
        }
        #endregion
        // getBrOprProfileBasicDtls

        #region getBranchOptProfile
        public clsZipFile getBranchOptProfile(out List<string> RoleButton, string tcOperator) {
            return base.Channel.getBranchOptProfile(out RoleButton, tcOperator);
        }
        #endregion
        // getBranchOptProfile

        #region BranchOptProfileUpdate
        public string BranchOptProfileUpdate(BranchOperatorProfileParam vBranchOperatorProfileParam) {
            return base.Channel.BranchOptProfileUpdate(vBranchOperatorProfileParam);
        }
        #endregion 
        // BranchOptProfileUpdate

        #region getITTurnoverReport
        public clsZipFile getITTurnoverReport(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOptionType) {
            return base.Channel.getITTurnoverReport(tdStartdate, tdEnddate, tcOptionType);
        }
        #endregion
        // getITTurnoverReport

        #region DosITTurnover
        public clsZipFile DosITTurnover(out string p_OutputType, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tnCopies, string tcFilename, string tcOptionType, string tcReportOutput) {
            return base.Channel.DosITTurnover(out p_OutputType, tdStartdate, tdEnddate, tnFileType, tnCopies, tcFilename, tcOptionType, tcReportOutput);
        }
        #endregion
        //DosITTurnover

        #region getChangePymtReqStatus
        public clsZipFile getChangePymtReqStatus(System.DateTime tdStartdate, System.DateTime tdEnddate) {
            return base.Channel.getChangePymtReqStatus(tdStartdate, tdEnddate);
        }
        #endregion
        // getChangePymtReqStatus

        #region SaveChangePymtReqStatus
        public string SaveChangePymtReqStatus(string p_Str, ref string p_Error) {
            return base.Channel.SaveChangePymtReqStatus(p_Str, ref p_Error);
        }
        #endregion
        // SaveChangePymtReqStatus

        #region getClientriskData
        public clsZipFile getClientriskData(bool RecAddClient, int tnIgnoreswprovider) {
            return base.Channel.getClientriskData(RecAddClient, tnIgnoreswprovider);
        }
        #endregion
        // getClientriskData

        #region GetFilterData
        public clsZipFile GetFilterData(int tnignoreswprov) {
            return base.Channel.GetFilterData(tnignoreswprov);
        }
        #endregion
        // GetFilterData

        #region GetProbablespanDetails
        public clsZipFile GetProbablespanDetails(System.DateTime tdStartdate,System.DateTime tdEndDate) {
            return base.Channel.GetProbablespanDetails(tdStartdate, tdEndDate);
        }
        #endregion
        // GetProbablespanDetails

        #region getAFLFileExport
        public clsZipFile getAFLFileExport(out clsZipFile tcOutputfile, System.DateTime tdTransactionDate, System.DateTime tdFinancialDate, string tcSegmenttype, string tcFileName) {
            return base.Channel.getAFLFileExport(out tcOutputfile, tdTransactionDate, tdFinancialDate, tcSegmenttype, tcFileName);
        }
        #endregion
        // getAFLFileExport

        #region getAuditMFNotional
        public clsZipFile getAuditMFNotional(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) {
            return base.Channel.getAuditMFNotional(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
        }
        #endregion
        // getAuditMFNotional

        #region getAuditTerminalBrok
        public clsZipFile getAuditTerminalBrok(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode) {
            return base.Channel.getAuditTerminalBrok(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode);
        }
        #endregion
        // getAuditTerminalBrok

        #region getAuditStateDetails
        public clsZipFile getAuditStateDetails(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode) {
            return base.Channel.getAuditStateDetails(tdAuditstartdate, tdAuditenddate, tcAccountcode);
        }
        #endregion
        // getAuditStateDetails

        #region getAuditBenMaster
        public clsZipFile getAuditBenMaster(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode) {
            return base.Channel.getAuditBenMaster(tdAuditstartdate, tdAuditenddate, tcAccountcode);
        }
        #endregion
        // getAuditBenMaster

        #region getAuditLockTable
        public clsZipFile getAuditLockTable(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode) {
            return base.Channel.getAuditLockTable(tdAuditstartdate, tdAuditenddate, tcAccountcode);
        }
        #endregion
        // getAuditLockTable

        #region getAuditOpeningBal
        public clsZipFile getAuditOpeningBal(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) {
            return base.Channel.getAuditOpeningBal(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
        }
        #endregion
        // getAuditOpeningBal
        #endregion
    }
}
