// Stand-in of the server's business layer, written from the clients' two-tier call sites; not the
// server. The server's business layer is not part of this repository and is not rebuilt; every
// member throws NotSupportedException.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Data;
using Model;
using Model.Paramaters;
namespace BLL
{
    public class BLLActiveInactiveClient
    {
        public BLLActiveInactiveClient(Model.modUser CurrentUserObj) { }
        public string CreateZip(System.Collections.Generic.List<string> arr) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getActInactClient() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchange() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLActualsettlementReport
    {
        public BLLActualsettlementReport(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getActualsettlementofclfund(System.DateTime dTransactionDate, System.DateTime dMarketDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDateforFundAndSecurity(System.DateTime dTransactionDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveUpdateActualsettlementofclFund(Model.ActualSettlementReportParam mdataParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLAdhocAmtImp
    {
        public BLLAdhocAmtImp(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getAdhocDetails(string OptionName, System.DateTime tdDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ImportAdhocFile(string tcFileName, string OptionName, string lcmainfilename, bool lbStockhold, ref string WarningMsg) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLAuditBrMismatch
    {
        public BLLAuditBrMismatch(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getAuditBranch() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public bool SaveAuditBranch(string tcBrMisMatchFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLBookTypeTotTurn
    {
        public BLLBookTypeTotTurn(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBooktypeTurn(string tcExchBooktypeFilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcFirmfilter, int tnEntireproduct, int tnProductcode, int tnOptTurn, string tcMainstring, string tcSubstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchForBooktype() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getProdForBookType() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLBranchGrpMaster
    {
        public BLLBranchGrpMaster(Model.modUser CurrentUserObj) { }
        public string DelBranchGrp(string tcCtclBrCode, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBranchGrpMaster(string OptionName, ref string[] RoleButtonArrey, ref string lcResult) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBranchGrpMaster(out string[] RoleButton, out string lcResult, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertBrGroup(string tcCtclBrCode, string tcAdminGrpCode, string OptionName, string tcAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLBreakupAutoDemat
    {
        public BLLBreakupAutoDemat(Model.modUser CurrentUserObj) { }
        public string SaveAutointersettleinst(Model.ModBreakupParamSC _Param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLBreakupSEBIExep
    {
        public BLLBreakupSEBIExep(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile SaveSebiExcep(Model.ModBreakupParamSC _Param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLBulkDeal
    {
        public BLLBulkDeal(Model.modUser CurrentUserObj) { }
        public string BulkExport(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring, System.DateTime ldTranDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string CreateBulkZip(string FilePath) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBulkdealdetails(string lcCashSettleFilter, double lnBulkPerc, string lcMainString, string lcSubstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangeOfDate(System.DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLCTCLIPMaster
    {
        public BLLCTCLIPMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCTCLIPMaster(string tcOptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveCTCLIPMast(string tcOptionName, string tcAction, string tcIpAddr, string tcBranchCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLCTCLTerminalBrok
    {
        public BLLCTCLTerminalBrok(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile DosITTurnover(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tnCopies, string tcFilename, string tcOptionType, string tcReportOutput, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getChangePymtReqStatus(System.DateTime tdStartdate, System.DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCtclMaster(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getITTurnoverReport(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMasterDetails(string lcProductFirmFilter, string lcBranchFirmFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveChangePymtReqStatus(string p_Str, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLCliNonUsingSw
    {
        public BLLCliNonUsingSw(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientLevelnonusage(int lnEntireBranch, string lcBranchFilter, int lnEntireZone, string lcZoneFilter, int lnEntireRegion, string lcRegionFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCriteriaDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLClientBrokerageSlabDetail
    {
        public BLLClientBrokerageSlabDetail(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getclientbrokslabdtl(Model.ClientBrokerageSlabDetailParamSC mClientBrokerageParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLClientDematConf
    {
        public BLLClientDematConf(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile demattransaction(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, string tcClientfilter, int tnEntireexchange, string tcExchangecode, string tcStartclientnamefilter, string tcEndclientnamefilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosdemattransaction(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLClientFundRep
    {
        public BLLClientFundRep(Model.modUser CurrentUserObj) { }
        public string CreateDAT(System.Collections.Generic.List<string> lstFileName, System.Collections.Generic.List<string> lstFileData) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string CreateZip(System.Collections.Generic.List<string> arr) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientFund(string tcExch, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnFileGen, string tcFileName, int tnIgnoreFO, int tnLedgerBal, out string cMemberCode, out string datPath) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchange() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLClientLedger
    {
        public BLLClientLedger(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile BradeLinfindemexport(string lcFileName, System.DateTime tdStartdate, string tcBenholdingxmlfile, string tcExchangecode, System.DateTime tdVoucherdate, System.DateTime tdTodaydate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcDatacriteria, int tnClearstocks, int tnCollateraladd, int tnApplyhaircut, short tnConsideralldone, int tnScripvarmargin, System.Collections.Generic.List<string> fileName, ref int tnBatchnumber, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnIgnorecusaaccount, System.DateTime tdPayindate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile clifundsecflushout(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, string tcFinancialyear, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, string tcClientcode, string tcBranchcode, int tnIgnoreHaircut, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, System.DateTime tdPayindate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile findemexport(System.DateTime tdVoucherdate, System.DateTime tdStartdate, string lcFileName, string tcSeriescode, string tcSeriestag, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashbankcode, string tcExchangecode, int tnCqddno, System.DateTime tdTodaydate, System.DateTime tdPoadate, System.DateTime tdMarketDate, string tcDatacriteria, int tnClearstocks, int tnCollateralAdd, int tnApplyHaircut, bool IsBradeLin, int tnLowestratefirst, int tnConsideralldone, int tnScripvarmargin, int tnRtgsgeneratechequeno, int tnIgnoreinactive, string tcCliTransferfile, ref int tnBatchnumber, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnUppersideqty, int tnTransfertodefault, int tnIgnorecusaaccount, System.DateTime tdPayindate, int tnUsecommonsequence) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public double FinDemExportProgress(ref double TotalRecords) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile fundsecannexure(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, short tnConsideralldone, System.DateTime tdPayindate, int tnApplyhaircuttorelstock, int tnBatchnumber, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnIgnoreAdhoc, System.DateTime tdSettlementdate, int tnIgnorespanmaster) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile fundsecflushout(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, int tnClearstocks, int Collateraladd, double tnStocktimes, int tnEntirebank, string tcBankcode, short tnIgnorespanmaster, short tnIgnoreInstitution, int tnIngoreInactiveClient, short tnConsideralldone, int tnProcessall, int tnIncludeTurnover, System.DateTime tdIlliquiddate, int tnIgnoresebimtfclient, int tnTotaldays, int tnIgnoreProaccounts, int tnIgnoreSebimtfproduct, int tnPledgeignore, System.DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnIgnoreAdhoc, double tnMaximumretentionamount, int tnIgnorecusaaccount, int tnZeroAccount, System.DateTime tdSettlementdate, int tnOnlycreditaccount, double tnAdditionalpercentage, System.DateTime tdPayindate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientLedgerAndStockClearanceDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangeDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangeDetails(string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getLetterTheme(int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, string tcLedgerFilter, System.DateTime tdTodaydate, int tnAngleselection, string tcClientFilter, string tcCollateralFilter, string tcDbfalias, int tnScripvarmargin, int tnClearbalance, int tnEntireexchange, System.DateTime tdMarketdate, System.DateTime tdPoadate, System.DateTime tdMaxdate, int tnIgnoreIlliquid, double tnCloseout, double tnAdditionalmargin, string tcDatacriteria, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnIncludemargin, int tnExcludefo, int tnSetoff, string tcExchangecode, double interestAbove, int tnIgnoreHaircut, System.DateTime tdVoucherDate, short tnConsideralldone, int addCollateral, int benHolding, System.DateTime DematTranDate, ref string messageBody, int tnLowestratefirst, bool tlFinanceIncludemarginaccount, int tnApplyhaircuttorelstock, int tnPrintFinStat, int tnPrintDematStat, int tnBatchnumber, System.DateTime tdIlliquiddate, int tnIgnoreSebimtfproduct, int tnIncludepreviousyear, int tnIgnoreAdhoc, System.DateTime tdSettlementdate, int tnIgnorespanmaster) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSettlementmaster(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertClientTransfer(string p0, string fileName, string tcExchange, string tcSettlement, System.DateTime tdTransactionDate, int tnUniqueMenuID) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<string> lastchequenoAndShowCash(string tcAccounttype, string tcCashbankcode, string tcSeriescode, int tnVoucherno) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SebiReportSave(System.DateTime TransDate, System.DateTime PayinDate, string ModeofSettle, int TotalClient, string lcFileName, System.DateTime tdVoucherDate, string BatchNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLClientMasterExport
    {
        public BLLClientMasterExport(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile btstinfo(string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, ref string tcbtstfile, string tcVersionnumber, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirm, bool tlOmnesysfile, int tnIgnoreProvider) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile dealer2fapsw(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlyactiveclient, ref Model.clsZipFile tcdealerfile, string tcVersionnumber, bool tlOmnesysfile, string tcfilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile InvautoSqroffenabled(string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, ref string tcProductfile, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreProvider) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile InvclientParticipantcode(string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, ref string tcProductfile, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreProvider) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Invclientsegmentenabled(string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, ref string tcProductfile, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlymodified, int tnIgnoreprovider, int tnIncludeIPO) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Nowclearassign(string tcFilepath, int tnIgnorefirm, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAcrossdealer, bool tlOmnesysfile, ref string tcNowclexchange) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Nowinactiveclient(string tcFilepath, int tnIgnorefirm, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, bool tlOmnesysfile, ref string tcActivefile, ref string tcInactiveclient) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLClientwiseBrokerage
    {
        public BLLClientwiseBrokerage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBrokerage(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, int tnEntireproduct, string tcProductfilter, string lcReportOutput, string OptionType, string p27, string p28) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBrokerageDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientlisttable(int tnAngleselection, string lcFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getcompanylisttable(int tnAngleselection, string lcFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosFile(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcTransactiontype, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string lcFirmFilter, string lcProductFilter, string ctxtFileName, int tnCopies, string gcTelnoFen, string lcReportOutput, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportSelect, int tnEntireproduct, string tcProductfilter, string OptionType, string tcStartclientname, string tcEndclientname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLCollateralDet
    {
        public BLLCollateralDet(Model.modUser CurrentUserObj) { }
        public string CollateralDet() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLCourierRegister
    {
        public BLLCourierRegister(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCourierMasterSearch(string tcFilterString, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLCrossMonth
    {
        public BLLCrossMonth(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCorssMonthDosFile(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string p_XmlFileName, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcClientCode, string lcClientName, string OptionType, string tnReportOutput) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCrossmonth(int tnEntireDate, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, int tnPreviousyear, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string tcProductFilter, int tnInclstkprice, string tcSorting, string OptType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCrossMonthDetails(string _OptionType, ref int lnAllowOtherIncome) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExtraCharges(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, int tnEntireproduct, string tnProductcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExtraChargesDosFile(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcClientCode, string lcClientName, string OptionType, string tnReportOutput, int tnEntireproduct, string tnProductcode, string tcBookTypeName, string lcReportType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLDalvezoCMView
    {
        public BLLDalvezoCMView(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientDetailView(Model.ModClient client) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientView() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLDalvezoInterface
    {
        public BLLDalvezoInterface(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile DalvezoInterface(string tcFirmNumber, System.DateTime tdStartDate, System.DateTime tdEndDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ExportDalvezoInterface(string tcFirmNumber, System.DateTime tdStartDate, System.DateTime tdEndDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLDebitCreditNote
    {
        public BLLDebitCreditNote(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCashBankClient(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDebitCreditNoteDetails(string tcOpType, string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLDefaulterTag
    {
        public BLLDefaulterTag(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientdefaulter(System.DateTime dtTrDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string updateDefTag(System.Collections.Generic.List<string> lstDefaulter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLDelChk
    {
        public BLLDelChk(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDeliverybrokeragecheck(string tcSettlementfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLDematBal
    {
        public BLLDematBal(Model.modUser CurrentUserObj) { }
        public string getDematBal(string Exch, string grCode, System.DateTime startDate, int UseIntCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMarginDetails(string FileName, string tcBooktype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLDormantAcc
    {
        public BLLDormantAcc(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDormantaccountdetails(System.DateTime ldTranDate, int tnTotaldays, int tnIncludepreviousyear, string OptionType, ref string tcDormantAccfile, bool tldormant, bool p6) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateDormantAcc(string tcDormantAccfile, bool tldormant, string tcRemark) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLDuplicateEntryReports
    {
        public BLLDuplicateEntryReports(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile DuplicateEmail(string tcFirmfilter, int tnEntireFirm) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile DuplicateMobile(string tcFirmfilter, int tnEntireFirm) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAFLFileExport(System.DateTime tdTransactionDate, System.DateTime tdFinancialDate, string tcSegmenttype, string tcFileName, ref Model.clsZipFile tcOutputfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getHRRTReport(System.DateTime tdStartdate, System.DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMasterDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getomnyfileexp(System.DateTime tdTransactionDate, System.DateTime tdFinancialDate, string tcSegmenttype, string tcFileName, ref Model.clsZipFile tcOutputfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLExciseTaxPayable
    {
        public BLLExciseTaxPayable(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDetailsForExcise(string lcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLExportImportExcel
    {
        public BLLExportImportExcel(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ExportBankAccBal(System.DateTime tdTransactiondate, string tcXmlFile, string tccircularid, string tcDocpath, string tcoptiontype, string cscripcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLFinBalances
    {
        public BLLFinBalances(Model.modUser CurrentUserObj) { }
        public string getFinBal(string AccCode, System.DateTime startDate, int UseIntCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLFranchiseeMISRpt
    {
        public BLLFranchiseeMISRpt(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Fambreakupbrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Fambrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Familycrossmonth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMasterDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Robrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLFrontEndPreference
    {
        public BLLFrontEndPreference(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetFrontendTempData() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getInstrumentData() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.clsZipFile> getPreferenceData(Model.FEFilterParam oFEFilter, string fileName, bool applyForAllClient) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public List<clsZipFile> getPreferenceData(string fileName, Model.FEFilterParam oFEFilter, bool applyForAllClient) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertPreferenceDetails(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveData(Model.ModFEPreferenceDetails mTempSetting, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLGetTurnOver
    {
        public BLLGetTurnOver(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetTurnover(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string tcDbfalias, string tcTransactiontype, string OptType, string tcSorting, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype, string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTurnOverDosFile(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, int tnSebiturnover, int tnAdjustrefund, string p_XmlFileName, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string tcFirmFilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchFilter, string OptType, string tnReportOutput, string tcProductFilter, int tnEntireProduct, int tnIncludeotherincome, int tnTopXnumber, int tnMethodtype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLGlobalSettings
    {
        public BLLGlobalSettings(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetGlobalSelectionDetails(string selectionCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.clsZipFile> GetMarginDetails(string fileName, string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, short tnignoreswprovider) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetPeriodicity(int ctclSoftwareProvider) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertMarginDetails(string fileName, string tcOptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string QuickSave(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLGlobaloffset
    {
        public BLLGlobaloffset(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDataValidtion(int lnOrderPreference, string lcFirstExchange, string lcSecondExchange, string lcOffsetAc) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetGlobaloffset(System.Nullable<int> vRecordnumber, bool AllRecords, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetGlobalOffsetAccCriteria(string searchCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getHRTEntryDetails(System.Nullable<int> vRecordnumber, bool AllRecords, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOffSetAccDetails(string lcOffsetac, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOffsetDrCr() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateGlobaloffsetMaster(Model.GlobalOffsetMasterParam vGlobalOffsetMaster, string useraction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateHRTEntryDetails(Model.GlobalOffsetMasterParam vGlobalOffsetMaster, string useraction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLInterestCalc
    {
        public BLLInterestCalc(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientList() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientName(GetCtclTerminalMaster client) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getClientName(string lcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDetails(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getIntCalcBranch() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getIntCalcFirm() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getIntCalcProduct() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile InterestCalc(System.DateTime dtJournal, System.DateTime dtStartDate, System.DateTime dtEndDate, double lnInterestAmt, string lcSeriesCode, string lcAccountCode, int lnEntireBranch, string lcBranchCode, int lnSetOffExch, string lcExchCode, int lnExcludeDerivative, int lnEntireFirm, string lcFirmNum, int lnSetOffCashAcc, int lnEntireProduct, int lnProductCode, int lnCreditInterest, string lcNarr1, string lcNarr2, string lcNarr3, string lcNarr4, int lnIgnoreFamily, int lnFileGen, int lnProductInterest, string lcProductString, string lnInterestFreq, int lnIgnoreInactive, int lnclearbalance, int lnIgnoreMutualfund, string tcBlockomgeo, out Model.clsZipFile vFileDetail, string tccgstaccount, string tcsgstaccount, string tcigstaccount, string tcugstaccount, int tnapplygst, string tcProductcode, string tcClientFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcServicestate, string tcIncomeIntoffsetaccount, out Model.clsZipFile GstIntDet, out Model.clsZipFile JvImport, int tnreceiptonrealized, int tnMarkettype, int tnUsePaymentstop) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveIntCalc(Model.ModBreakupParamSC _Param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLIntroducerMISRpt
    {
        public BLLIntroducerMISRpt(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Introbreakupbrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Introbrokcompmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, double tnFirstbrok, double tnSecondbrok, double tnThirdbrok, double tnFourthbrok, double tnFifthbrok, double tnSixthbrok) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Introbrokmth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Introcrossmonth(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLLienFund
    {
        public BLLLienFund(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getLienFundTransfer(int lnEntireDate, System.DateTime ldStartDate, System.DateTime ldEndDate, string p3, string OptionName, int MissingPan, int tnAcrosssegment) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLNCDClientBen
    {
        public BLLNCDClientBen(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getNCDClientBen() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLNbfcExpo
    {
        public BLLNbfcExpo(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDosFile(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring, string p_XmlFileName, string ctxtFileName, int tnCopies, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNbfcDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNbfcscripDetails(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcMainstring, string tcSubstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLNetIncome
    {
        public BLLNetIncome(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBranchIncome(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNetIncomeDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLOurGainCalc
    {
        public BLLOurGainCalc(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getOurGainCalc(System.DateTime ldStartDate, System.DateTime ldEndDate, int lnReversal) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLOutSourceStatic
    {
        public BLLOutSourceStatic(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDate(string FOPayindate, System.DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFirm() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOutsourcefilewithnewformat(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdTodate, int tncommodity, string tcImportClientList, int tnBounceContract, string FileFormat) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOutSourceStatic(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdTodate, int tncommodity, string tcImportClientList) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLPLPeriodicalBalance
    {
        public BLLPLPeriodicalBalance(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBalanceSheet(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, ref string tcXMLFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getProfitloss(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, ref string tcXMLFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSchedule(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, ref string tcXMLFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLPOAInstructionInMatur
    {
        public BLLPOAInstructionInMatur(Model.modUser CurrentUserObj) { }
        public object getPoaInstructions(string tcXmlfile, string tcFilepath, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcDebitac) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLPaymentDetails
    {
        public BLLPaymentDetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Chequedetails(string tcStartchequeno, string tcEndchequeno, string tcExportcriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStartPhysicalno, string tcCashbankcode, string tcRtgsExportFormat, string tcAcceptedmode, Model.PaymentDetailsSC _PaymentDetailsSC, int tnchqprintforreversal, ref string p_error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Chequeexport(string lstDetailsFile, ref List<string> FilePath, ref string vBatchResult) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile createChequeZip(System.Collections.Generic.List<string> lstFiles) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCBCode(long tnBatchnumber) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getChequeDetails(string tcAcCode, string tcCheque, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getChequeDetails(System.DateTime ldStartDate, System.DateTime ldEndDate, string lcMainString, string lcOownCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile PaymentBatchReInitilizaion(int tnBatch, ref string tcXmlfilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public List<Model.clsZipFile> Print(System.Collections.Generic.List<Model.PaymentDetailsSC> lst, string tcLayout, bool tnIsPlainCheque, bool tnPrintBankDetails, bool tnPause, string tcBankCode, string p_OutputType, string ctxtFileName, int tnCopies, ref string lcResult) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetPaymentBatchReInitilizaion(string tcXmlfilename, int tnBatch) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLPaymentImport
    {
        public BLLPaymentImport(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getRecReqMIS(byte[] _RecMIS) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile PaymentImport(string mResult, string tcOptionName, ref int nBatchNo, string PayDetFileName, string icmainfilename, string tcPayxmlFile, bool tlReversepayment, bool tbFileterd) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLPercOfBrInRs
    {
        public BLLPercOfBrInRs(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Clientpiecomparision(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlypremium, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdStartSettledate, System.DateTime tdEndSettledate, string Option, int tnTopclients, string tcClientfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAllCriDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLPercOfExchTurn
    {
        public BLLPercOfExchTurn(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getPercOfExchTurn(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLPrePrintChequeSetup
    {
        public BLLPrePrintChequeSetup(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getChequeSetup(string tcBankCode, string tcBranchCode, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveChequeSetup(System.Collections.Generic.List<Model.PrePrintChequeSetupSC> lst, System.Collections.Generic.List<Model.PrePrintChequeSetupSC> lstBank, System.Collections.Generic.List<Model.PrePrintChequeSetupSC> lstBranch, bool isGlobalSetting) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLRakshak
    {
        public BLLRakshak(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientSnapShot(System.DateTime vTransactionDate, string vClientCode, string vBranchCode, bool vIncludespan, bool vUseFoQuery, string mRakshakUserName, string mRakshakPassword, string mRakshakDataString, ref string vError) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLSEBIMTFPos
    {
        public BLLSEBIMTFPos(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getProdDesc() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getScriptCode(string tcOptionType, System.DateTime tdtransdate, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SEBIMTFPos(string Exch, string GrCode, string grName, int Settlement, System.DateTime SaudaDate, string FileName, int prodCode, string ScriptCode, string tcOperation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLScripMaster
    {
        public BLLScripMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ImportPTSTInfo(string tcFilename, System.DateTime tdTransactionDate, System.Collections.Generic.List<Model.GetMarRiskMonitor> lstMarginOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLScriptmasterMiscellaneous
    {
        public BLLScriptmasterMiscellaneous(Model.modUser CurrentUserObj) { }
        public string ImportInactScrip(string tcFilename, string tcExch) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLSebiMTFshortfall
    {
        public BLLSebiMTFshortfall(Model.modUser CurrentUserObj) { }
        public string SaveSebiMTFshortfall(string tcXmlfile, System.DateTime tdTrandate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLSettlementDetails
    {
        public BLLSettlementDetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDataCategory() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSettlementDetails(string tcDateCategory, System.DateTime tdTransactionDate, string tcSegment) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSettlementDetails(string tcExchangecode, string tcBooktypecode, int tnSettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLShareRegPhy
    {
        public BLLShareRegPhy(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getPhysicalregister(System.DateTime tdStartDate, System.DateTime tdEndDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLShortMarginClient
    {
        public BLLShortMarginClient(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getShortMarginCli(System.DateTime ldStartDate, System.DateTime ldEndDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLSimplyBuySell
    {
        public BLLSimplyBuySell(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBuySell(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdLedgerdate, string Option) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLStateWiseStamp
    {
        public BLLStateWiseStamp(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getcommodityDet(string tcExch, string tcState, string tcSearchCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDisplayJvInvoicenumber(string tcState, string tcFromDate, string tcToDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getGenerateJvInvoicenumber(string tcState, string tcFromDate, string tcToDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getStatelookup() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getStateWiseStamp(string ExchCode, string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertUpdateComDet(System.Collections.Generic.List<Model.StateWiseStampSC> lstDetails) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetStateWiseStamp(System.Collections.Generic.List<Model.StateWiseStampSC> lstState, string ExchCode, string lClientDet) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLThirdPartyChq
    {
        public BLLThirdPartyChq(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getThirdPartychequedetails(System.DateTime ldStartDate, System.DateTime ldEndDate, int lnReversal) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLTrialBalance
    {
        public BLLTrialBalance(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCurForthDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string p5, string tcDbfalias, string tcMainstring, string tcSubstring, System.DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportType, string StatusOrder, int tnIncludeholidays, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getcurrentandfuturedrcr(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, System.DateTime tdLastdate, int tnIgnoreExchange, string tcSegmentselection, string tcFirmFilter, string tcProductfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchfilter, int tnEntireexchange, string tcExchangecode, string lcReportSelect, string lcBalCheck, int tnIncludeholidays, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string p5, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string tcProductcode, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string ChkBreakup, string lcReportType, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangewisedrcr(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, int tnIgnoreSubBrok, string tnReportOutput, string PreFinancialYear, bool p24) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangewisedrcrDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcFirstexchange, string tcSecondexchange, string tcThirdexchange, string tcFourthexchange, string tcFifthexchange, string tcSixthexchange, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string _ChkBreakup, string lcReportType, int tnIgnoreSubBrok, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getFinancialsummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, string p19, string lcReportSelect, string lcBalCheck, string OptType, int tnClubotheraccounts, int tnClubmarginaccounts, string PreFinancialYear, int tnIgnoreSubBroker, int p27) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getFinforsummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, System.DateTime tdCashBillDate, System.DateTime tdFoBillDate, string p20, string lcReportSelect, string lcBalCheck, string OptType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getFinsummaryDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, System.DateTime tdCashBillDate, System.DateTime tdFoBillDate, string gcTelnoFen, string lcReportSelect, string lcBalCheck, string lcReportNo, string lcReportType, string ctxtFilename, int tnCopies, bool gcSetupDate, bool gcSetupTime, string OptType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMultiFirmDosFile(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, string BalanceCheck, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string _ChkBreakup, string lcReportType, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMultiFirmTrial(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcDbfalias, string tcBackend, string tcHavingfilter, int tnGreaterthanzero, string tcMainstring, string tcSubstring, string tcProductfilter, string tcFirmFilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntirebranch, string tcBranchFilter, string tnReportOutput, string lcBalCheck, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTrialBalanceDetails(string OptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLUnRecoEntries
    {
        public BLLUnRecoEntries(Model.modUser CurrentUserObj) { }
        public string UnRecoEntries(string VoucherSer) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLUsedUnusedCheque
    {
        public BLLUsedUnusedCheque(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getusedunusedchequedetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getusedunusedDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLValtetoScheduler
    {
        public BLLValtetoScheduler() { }
        public BLLValtetoScheduler(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetFinishJobDetails(int jobFor) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getjobs(int jobFor) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOnlineOfflineData() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getScheduledJobLog() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getValtetoScheduler(string tcDatacriteria, string tcFirmfilter, System.DateTime tdPoadate, string tcStockfile, string tcPoafile, string tcFilepath, string tcFirmnumber, string tcFinancialyear, string tcExportdatafor, int tnPoaSeperateFile, int tnTodelben, int tnPoaseperatefile1, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnBranchsort, int tnEntirestock, int tnExternalpoa, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnNriclearstocks, int p23, int tnIgnoreprovider, int tnPersonalhaircut, int tnIncludemarginstock, int tnIscollateral, int tnCostaverageprice, int tnIgnoreSebimtfmarginstock, int tnStockbifurcation, int tnGlobalaverageprice, int tnPortfolioprice, int tnPoabankseperatefile, double tnPoabankhaircut, int tnClearstocksfornonpoa, int tnAboveage, int tnVaratcfhaircut, int tnPledgeinvocation, string tcExchangeoperation, System.DateTime tdTransactiondate, int tnIgnoreofferforbuy, System.DateTime tdTranminusdate, int tnPledgenosell, int tnIncludenonpoa, int tnIgnorecusastocks, double tnSarsforsalehaircut, System.DateTime tdEndTransactiondate, int tnIncludenonpoafreestocks, int tnIgnoreSebimtf, int tnOnlybencusaccount, int tnFastmethod) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertEquateSpanfiledetails(string[] fileName, string ExchangeCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile InsertJobDetails(string fileName, bool isDelete, int naspuniqueid) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BLLcreatejvformat
    {
        public BLLcreatejvformat(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile createjvformat(System.Collections.Generic.List<Model.ScReciptImport> mList2, string tcxmlfilename, string tcFilepath, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, double tnAmmount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BllAutoReconciliation
    {
        public BllAutoReconciliation(Model.modUser CurrentUserObj) { }
        public clsZipFile createReceiptImportFile(string fileName, string bankCode, string bankRecoType, System.DateTime shortDate, System.DateTime workingDate, int tnPurpose) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getBankCodeDetails(string bankRecoType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile GetBankRecoDetails(Model.AutoBankRecoParam autoBankParam, string bankRecoType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getJvDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public List<DateTime> getPayoutDateLimit(string exchangeCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertReconcileRecords(string fileName, string bankCode, string bankRecoType, int tnIgnorecheck, int naspuniqueid) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile JvSaveDetails(string FileName, string JvSeries, System.DateTime JvDate, string JvNumber, string JvExchange) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BllManualReconciliation
    {
        public BllManualReconciliation(Model.modUser CurrentUserObj) { }
        public clsZipFile getBankDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientSec(string tcBankCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile GetMannualRecoDetails(Model.MannualBankRecoParam MannualBankParam, string tcBankcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMonthYearDetails(int tnStartYear, int tnEndYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveMannualRecoDetails(string tcBankrecoxmlfile, string vBankCode, System.DateTime vClearenceDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BllManualTransEntryMTC
    {
        public BllManualTransEntryMTC(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile CompanyForExchange_Booktype(string tcExchangecode, string tcBooktypecode, int tnFullstkcode, string tcDbfalias, int tnIndexorder, int tnDatasessionid, string tcMainstring, int tnAngleselection) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public int getCheckLockStatus(string tcFieldname, string tcExchange, string tcBooktypecode, int tnVallan, string tcDbfalias, System.DateTime tdFinancedate, bool tlFinance) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientList(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientList(string ClientName, string BranchCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getClientNetRate(string tcExchcode, string tcExchangeoperation, string tcBooktypecode, int tnProductcode, string tcClientcode, string tcInternalclientcode, string tcScripcode, System.DateTime tdTransactiondate, string tcBuyselltype, double tnMarketrate, double tnStrikeprice, string tcInstrumenttype, double tnQuantity) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMasterDtls() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveManualTransEntry(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcManualEntryFile, string tcOperation, System.DateTime tdTransactiondate, string tcFilepath, string tcBooktype, int tnConvertqtystring, string tcMembercode, bool tlClienttoclient) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BllOutSourceStaticSummary
    {
        public BllOutSourceStaticSummary(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getOutSourceStaticSummary(string tcfirmnumber, System.DateTime tdFromdate, System.DateTime tdLessdate, string tcFileformat, int tnCommodity) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class GetExportSierraData
    {
        public GetExportSierraData(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Exportsierra(System.DateTime tdStartdate, System.DateTime tdEndDate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcOffsetaccount, int tnProductcode, string tcProducttype, string tcBackend, string tcXmlFilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class balLiquidation
    {
        public balLiquidation(Model.modUser CurrentUserObj) { }
        public string DeleteFooterDetail(string lcLayoutCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFooterDetail(string lcLayoutCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetLayoutName() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetLiqLayoutDetail() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetLiqLetterExtraDetails(System.DateTime tdStartDate, string tcLetterName, string tcUserState) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveFooterDetail(Model.Liquidation LiquidationSC) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateFooterDetail(Model.Liquidation LiquidationSC) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAMLProfileMaster
    {
        public bllAMLProfileMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getAMLDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetbllAMLLoad(System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetbllAMLProfileOpr(Model.GetAMLProfileCode vAMLParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAccountGroup
    {
        public bllAccountGroup(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile CheckGroupCodeDetails(string ActGroupCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetAccountGroupDetail(System.Nullable<int> RecordNum, bool AllRecords, string OptionType, ref int vCount, ref string[] RoleButtonArrey, ref Model.clsZipFile AccountGroup) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetAccountGroupMaster(Model.getAccountGroup vExchParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetActGroupUpdate(Model.getAccountGroup vActGrpParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetGroupComboDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAccountOpeningLetter
    {
        public bllAccountOpeningLetter(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetClientListTable(System.DateTime StartDate, System.DateTime EndDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDocument() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAccuredBrok
    {
        public bllAccuredBrok(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getAccruedrealized(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcDatacriteria, string tcExchangeoperation, int tnDifference, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllActualProLoss
    {
        public bllActualProLoss(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile BusinessVolume(string tcExchangeString, string tcProductString, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile DosBusinessVolume(int tnEntireexchange, int tnEntireProduct, string tcProductCode, string tcProdDesc, string tcExchangecode, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getActualProfitLoss(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, System.DateTime tdMarketdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosActualProfitLoss(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, System.DateTime tdMarketdate, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getInstitutionalMArketDiffr(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, float tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAdditionalInform
    {
        public bllAdditionalInform(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getAdditionalInformation(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getKRAAdditionalGrid() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAnalystMaster
    {
        public bllAnalystMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetAnalystMaster(System.Nullable<int> vRecordnumber, bool AllRecords, string vAnalystCode, string tcOptionType, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetScripAnalystMaster(System.Nullable<int> vRecordnumber, bool AllRecords, string vAnalystCode, string tcOptionType, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetAnalystMaster(Model.getAnalystMaster vAnalystParam, string UserAction, out string gMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetScripAnalyst(string tcOptionType, string tcAnalystcode, string tcScripcode, string tcCalltype, string tcBuysell, double tnStoploss, double tnTargetprice, System.DateTime tdStarttime, System.DateTime tdEndttime) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAntiMoneyLaundering
    {
        public bllAntiMoneyLaundering(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getAntiMoneyLaundering(System.DateTime tdTransactionDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAppWebConfig
    {
        public bllAppWebConfig(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetAppWebConfig(int nSoftwareType, string cKey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SetAppWebConfig(System.Collections.Generic.List<Model.SystemSupport.modAppWebConfig> UpdateDataSource) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAppendInformation
    {
        public bllAppendInformation(Model.modUser CurrentUserObj) { }
        public bool CreateFirm(Model.AppendInformationSC mAppendInformationSC) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFirmList() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveFirmList(Model.AppendInformationSC mData) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllArbitrageInterest
    {
        public bllArbitrageInterest(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Arbitrageinterest(out string CsvFileName, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, string tcFirmFilter, string tcClientfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Arbitrageinterest(int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, string tcFirmFilter, string tcClientfilter, ref string CsvFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getInstturnbrokerage(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllArbitrageSummary
    {
        public bllArbitrageSummary(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getArbitrageSummary(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDates(System.DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosArbitrageSmry(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, int tnFileType, int tncopies, string tcfilename, string OptionType, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAuditAcGeneralDtls
    {
        public bllAuditAcGeneralDtls(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getAuditAcGeneralDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, bool llCSVFile, ref Model.clsZipFile loUccDetails) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditBenMaster(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditBillSum(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditCashBank(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountFilter, int tnIgnoreacctopname, int tnAcctorOperator, int tnVoucher, string tcVoucherFrom, string tcVoucherTo, string tcOperation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditClientDpAccounts(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditClientList(int tnAngleselection, string tcFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditClientMaster(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditCollateralDetails(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, int tnCollType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditDeliveryDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditDemat(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountFilter, int tnIgnoreacctopname, int tnAcctorOperator, string tcExchangefilter, string tcBooktypefilter, string tcSettlementfilter, string tcOperation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditFatcaDetails(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditFirmBehaviour(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcAccountcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditFrontEndLimit(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditHavala(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditJobbingDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditJournal(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnOperator, string tcOperatorCode, int tnVoucher, string tcVoucherFrom, string tcVoucherTo, int tnVoucherDate, int tnSortingFilter, string tcOperation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditLockTable(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditMasterDtls() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditMFNotional(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditNoDelivery(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditOffOrderDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode, int tnIgnoreacctopname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditOpeningBal(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditPhyCertificate(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditSegActiveMaster(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditStateDtls(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditTerminalBrok(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditUserLogon(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcOperator) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditUserModification(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getHrtBlockAudit(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, string OptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAuditBranchMaster
    {
        public bllAuditBranchMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getAuditBranchMaster(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, int tnSelectioncriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditReceiptRequest(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, int tnEntireOperator) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuditTransactionChanges(System.DateTime vAuditStartDate, System.DateTime vAuditEndDate, int vOperator, string vAccountFilter, int vIgnoreAcctOpnName, int vAcctorOperator, string vExchangeFilter, string vBookTypeFilter, string vSettlementFilter, string vOperation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAuditClientBrokerage
    {
        public bllAuditClientBrokerage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getAuditClBrok(Model.AuditClBrokerageparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getusername() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAuditDailyHit
    {
        public bllAuditDailyHit(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile DailyHit(Model.modDailyHitParam DailyHitParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile EntireMenuOperatorLoaded(System.DateTime dtFromDate, System.DateTime dtToDate, string cSoftwareType, string cFiredFrom) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAutoBeneficiary
    {
        public bllAutoBeneficiary(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Autobenformula(int tnDatasessionid, int tnAngleselection, System.DateTime tdTransactiondate, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, string ExcelFileName, string tcXmlFile, int tnIgnorePartialdelivery, int tnPoaEffectivedate, System.DateTime tdPoaEffectivedate, double tnHaircut, int tnIgnorevalfactor, int StockValue, System.DateTime tdPoadate, int tnAddPurchasehaircut, int tnIgnoreOspurchases, double tnOssalesper, double tnIgnorePoaamount, System.DateTime tdSpandate, int tnTransfermodeclearance, double tnAdditionalfinper, double tnAdditionalspanper, int tnIgnoreSebiMTF, int tnPoaaccounttransfer, int tnIncludecashmargin) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Autobentransfer(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnAngleselection, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, string ExcelFileName, int tnPoaAccounttransfer, ref string vXmlFileName, int tnSipformula, string tcBranchxmlfile, int tnHoldLasclient, System.Collections.Generic.List<Model.getSettlementMaster> _SelSettle, int tnTransfermodeclearance, int tnPledgetransfer, bool tlIgnoreOtpMtfstatus) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveAutobentransfer(string tcXmlFilename, System.DateTime tdTransactiondate, string ExchBooktypeFilter, int tnPledgetransfer, string tcPledgeedpcode, string tcPledgeedpid, string tcEntrydoneat, int tnPoaaccounttransfer) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAutoBrTransTransfer
    {
        public bllAutoBrTransTransfer(Model.modUser CurrentUserObj) { }
        public string CheckActiveInactiveClients(string Clientcode, string Calledfrom) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile fngetclientnetrate(string lcFileName, string ReplaceCode, int ReplaceProdcutCode, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBrTrnClientlisttable(string tcCashstring, string tcFostring, string CalledFrom, string tcOption, System.DateTime tdTransactiondate, string lcFilter, int tnRecalculatebrokerage, Model.ModAutoBrTransTransfer loRow) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOFSTrntrfdet(System.Collections.Generic.List<Model.getSettlementMaster> mList, System.DateTime tdTransactiondate, string tcClientcode, string tcScripcode, string tcBuysell, string tcAllocationmethod) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTransactionDataforBrTransfer(string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcTerminalfilter, int tnInstitutionalmarker, string tcProductfilter, string tcTransactiontype, string tcTerminalcodefilter, string tchecklockstatus, string tcTradenumber, string tcTradesource, string tcCpCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setClienttradesforbrtrf(string lcFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateClDailytranedit(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcXmlfile, string tcTrantype, string tcClearexchcode, string tcClearbooktypecode, int tnClearsettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateOfsTrftran(System.Collections.Generic.List<Model.getSettlementMaster> mList, string tcXmlfile, string tcClientcode, string tcScripcode, System.DateTime tdTrandate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAutoCshBnk
    {
        public bllAutoCshBnk(Model.modUser CurrentUserObj) { }
        public string fnClientValidate(string p_str, string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getChequeDetails(string tcAcCode, string tcCheque, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientDetails(int tnRowHandle, string tcClientCode, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientFilter(int tnCorrelate, string tcSeriesBrCode, string tcSearchFilter, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMasterDetails(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateAutoCashBank(string p_ComionStr, string p_LoginDet, string p_Str, ref string p_msg) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAutoDematModification
    {
        public bllAutoDematModification(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile DirectClientDetails(string tcClientCode, string tcDircCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile DpCodedpIDDepository(string tcClientCode, string tcDpCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAutoDematModiCllist(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getParticularClientDetails(int vAngle, string vClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setClienttradesforModi(string lcFileName, string lcDematOptionType, string lcDematTransactionType, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAutoPayVoucher
    {
        public bllAutoPayVoucher(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile AutoPayVoucherDetails(out string FinUptoDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile payauto(System.DateTime tdVoucherdate, System.DateTime tdEffectivedate, System.DateTime tdLastdate, int tnDatasessionid, int tnIgnoreamount, string tcSeriescode, string tcBackend, int tnSeriescorrelate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, int tnSettleselect, int tnVoucherno, string tcCqddno, string tcClientcategory, string tcBankcode, int tnIncludefobal, string tcBranchFile, int tnClearbalance, int tnIncludemargin, int tnEntirebank, string tcClientbankcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashsettlementfilter, int tnEntireOperation, string tcOperationcode, int tnIgnoreAdhoc, int tnProducbreakup, out string lcFirstex, out string lcSecondex, int tnIgnoreNriclient, int tnNRILogic) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile payautoSave(System.DateTime tdVoucherdate, System.DateTime tdStartdate, string tcXmlFile, string tcSeriescode, string tcSeriestag, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcCashbankcode, string tcExchangecode, int tnCqddno, bool tlAutoBankpickup, int tnRtgsgeneratechequeno, string tcCliTransferfile, int tnProducbreakup, int tnPaymentpurpose) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAutoScheduler
    {
        public bllAutoScheduler(Model.modUser CurrentUserObj) { }
        public string InsertData(System.Collections.Generic.List<Model.ModelValtetoScheduler> lstDetails) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllAutoTransUpload
    {
        public bllAutoTransUpload(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile AtSystemSupportSetting(System.Collections.Generic.List<Model.modCheckSettingOption> settingoptions, bool FtpPath, bool Email, bool SeverMapPath, bool WCFDuplexService, bool WCFService, bool AppDependencies, bool PortNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string fn_getclientnetrate(string icexchcode, string icexchangeoperation, string icbooktypecode, double inproductcode, string icclientcode, string icinternalclientcode, string icscripcode, System.DateTime idtransactiondate, string icbuyselltype, double inmarketrate, double instrikeprice, string icinstrumenttype, double inquantity) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string fn_getScripName(string tcScripcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAuotTrdUpload(string FileName, string TrnDate, ref System.Collections.Generic.List<Model.ModAutoUploadResponse> loResponse, object p3) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSettlementMaster(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, ref System.Collections.Generic.List<Model.ModSettleExchMast> _clientList, ref bool SaveButton, string strRoleName, ref System.Collections.Generic.List<Model.SampleFiles> loSampleFiles) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public bool Tradeupload(string tcExchangecode, string tcBooktypecode, int tnVallan, string tcTradesxmlfile, string tcOperation, System.DateTime tdTransactiondate, string tcBooktype, string tcMembercode, bool tlClienttoclient) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile UpdateClientNameWithNetRate(string cFileName, string cOldClientCode, string cNewClientCode, string cExchCode, string cExchangeOperation, string cBooktypeCode, System.DateTime dTransactionDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBackOffice
    {
        public bllBackOffice(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBackOfficeI(string tcClientCode, string tcClientName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBackOfficeII(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBackOfficeIII(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBasicDataIV(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBrokerage(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientStatus(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGenOptionI(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGenOptionII(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGenOptionIII(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGenOptionIV(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGenOptionV(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGenOptionVI(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getJointHolder(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getReferenceMaster(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSmsInfo(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getUccDetails(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getUserDefine(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getUserDefineDetailII(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBankMaster
    {
        public bllBankMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBankmaster(out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBankMasterLoad(out int count, out System.Collections.Generic.List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBankSearch(string lcSearchFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNotesPrefix(out int count, out System.Collections.Generic.List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile GetNotesPrefix(Nullable<int> count, bool RoleButton, string RecordNum, out int AllRecords, out string[] tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetBankMaster(string Oowncode, string Fibsacct, string Address1, string Address2, string Address3, string City, int Pincode, int AccountNoLength, string RTGSBankName, string PaymentMode, string UserAction, string CODINBANKCODE, string CLIENCODE, int NMAPPING, int NDUALMAPPING, int NATOMBANK, string CATOMBANKCODE) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBankPledgeMaster
    {
        public bllBankPledgeMaster(Model.modUser CurrentUserObj) { }
        public string BankPledgeScripSave(string tcXmlFile, string tcPledgeeCode, string tcPledgeeName, int tnExchPledge) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string BankPledgeUpdateDelete(string tcOptionType, string tcPledgeCode, string tcPledgeName, double tnFunding, string tcAgreementNo, System.DateTime tdClosureDt, string tcDpCode, string tcDpId, int tnPreference, int tnExchange) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBankPledgeMaster(System.Nullable<int> vRecordnumber, bool AllRecords, out int vCount, bool SearchRecord, string lcPledgeCode, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBankPledgeScrip(string tcPledgeeCode, int tnExchPledge) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchBankPledgeMaster(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBankRecFile
    {
        public bllBankRecFile(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDetailsforBankRecFile() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBankRecoStatement
    {
        public bllBankRecoStatement(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBankreco(string tcBankcode, System.DateTime tdOpendate, int tnRecomade, string PreFinancialYear, int tnUsevaluedate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBankRecoClient(string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosBankreco(string tcBankcode, string tcBankName, System.DateTime tdOpendate, int tnRecomade, string tcfilename, int tncopies, int tnFileType, string tcFirmname, bool gcSetupDate, bool gcSetupTime, string PreFinancialYear, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBankRecoSummary
    {
        public bllBankRecoSummary(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ExportExcBankAccBal(System.DateTime tdTransactiondate, string tcXmlFile, string tccircularid, string tcDocpath, string tcoptiontype, string cscripcode, out Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBankrecoSummaryDetails(Model.ModBankSumParamSC _Param, ref string cFileName1, ref string cFilefinalsegregationalloc) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosBankrecoSummary(System.DateTime tdRecouptodate, int tnRecomade, int tnFileType, int tncopies, string tcFirmname, string tcfilename, ref string p_OutputType, int tnDaytodaypledge, string tcCommodityfirmnumber, string PreFinancialYear, int tnMg13varfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBankRecoVoucherDate
    {
        public bllBankRecoVoucherDate(Model.modUser CurrentUserObj) { }
        public string UpdateBankRecoVoucherDate(Model.BankRecoVoucherDateRequestSC objBankRecoVoucherDateRequestSC) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBasketBreakup
    {
        public bllBasketBreakup(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getArbitrialCloseOut(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstArbitrialCloseOut) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetAuditNotionalMF(System.DateTime tdFromDate, System.DateTime tdToDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBasketBreakup(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, System.DateTime OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBranchCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCommodityDelivery(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getHavalaCopy(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, ref string message) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNoDmtDelivery(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstNoDmtDelivery, System.DateTime tdTransDate, ref string message) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getProductStockMovement(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstProductStockMovement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getShortageTradeFile(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstShortageTrade) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSolvazaScrip(System.DateTime tdFromDate, System.DateTime tdToDate, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBenToClient
    {
        public bllBenToClient(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile bentoclientDetails(out string POADate, out string FinDrCr, System.DateTime TranDate, string Option) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile bentocliformula(System.DateTime tdFinupto, short tnIncludefobal, System.DateTime tdEffectivedate, int tnIgnorefirmnumber, int tnProductselection, int tnProductcode, int tnClearbalance, System.DateTime tdHoldingupto, double tnHaircut, System.DateTime tdPoadate, System.DateTime tdPayoutdate, string tcXmlFile, string tcReqXmlfile, string tcDematdetails, int tnIgnorevalfactor, double tnIgnoreamount, double tnStockholddr, string tcFirmFilter, bool tlRequested, string ExcelFileName, int tnExcludeMutualfund, int tnPoaEffectivedate, System.DateTime tdPoaEffectivedate, int tnIncludemargin, int tnIncludecollateral, int tnAddPurchasehaircut, int tnExcludespanfortimes, int tnOnlyFinance, int tnIgnorepursales, int tnValfactorfirst, int tnTransfermodeclearance, System.DateTime tdSpandate, bool tnCusaccount, string lcOptionName, int tnAscendingorder, int tnchkExcludeSEBIMTFLedger, int tnIncludecashmargin) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string bentocliinsert(string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdExecutiondate, string tcReasonfortransfer, System.DateTime tdTransferdate, string tcXmlFile, int tnMarformula, string tcOption, System.DateTime tdTodaydate, bool tlGeneratepledgerequest, bool tlGenerateonlyotp) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile bentoclimarginformula(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginfirm, string tcSeries, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, int tnDelayedpaycharges, int tnDpcharges, System.DateTime tdDpstartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnIgnoremaxlogic, int tnExcludepoa, string tcXmlFile, string tcReqXmlfile, bool tlRequested, string ExcelFileName, int tnSpanchargecode, int tnFuturereceipt, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnTransfermodeclearance, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBeneficaryCharges
    {
        public bllBeneficaryCharges(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile bllBenChargesFill(string pOptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile BookTypeCode(string ExchCode, string FirmNumber) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBeneficiaryDivAllocation
    {
        public bllBeneficiaryDivAllocation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDivAllocation(System.Collections.Generic.List<Model.BeneficiaryDivAllocationSC> mList, string tcScripcode, System.DateTime tdTransactiondt, double tnRatepershare, int tnDebitqtyforDiv, bool tlAllocatebyqty, string tcScripxmlfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDivPoolAllocation(string tcScripcode, System.DateTime tdTransactiondt, double tnRatepershare, System.DateTime tdEnddate, string tcScripxmlfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getipoallocation(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDp29file, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, bool IsNsdl, int IsDP28file) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetLastseriesnumber(string tcSeriescode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public int GetLockstatus(System.DateTime tdJvdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetMasterDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetMasterDetails(string tcSoftwareType, string tcOperator) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSearchClientlist(string tcFirmnumber, string tcFiltercond, string tcBranchFilter, string tcSubstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile JvExportforBenDiv(string tcXmlfilename, string tcScripcode, string tcScripname, string tcJvnumber, int tnUseseries, string tcDebitaccode, string tcExchCode, string tcNarraion1, string tcNarraion2, string tcNarraion3, string tcNarraion4, string tcSeriscode, string tcSeriestag, System.DateTime tdUpdatedt, System.DateTime tdJvDate, int tnMarkDebitqty, double tnRatepershare, bool tbBeneficiarydiv, bool lbScripimport, string tcTdsaccount, double tnTdsrate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string saveipoalloc(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcScripcode, string tcXmlFile, System.DateTime tdTransactiondt, double tnMarketrate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBeneficiaryHolding
    {
        public bllBeneficiaryHolding(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getbenaccount(System.DateTime tdStartdate, System.DateTime tdenddate, int tnPledgetminus1, string tcExchangeOperation, int tnIncludeOwnPoaccount, string lcFileName, int tnNewFormat, string tcExchangecode, System.DateTime tcEndDate, int tnIgnoreRemissier, int tnSingleproaccount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getbenfilexport(string tcFilepath, string tcxmlfilename, System.DateTime dtstartdate, out string tcexporfile, string tcOperation, string tcExchangecode, int tnOldformat, string lcFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetMasterDetails(string tcSoftwareType, string tcOperator) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getPOAtoNBFCExport(string tcCertificatesubject, string tcDpcode, int tnDirectexport, string tcFilepath, string tcBentopoolXmlfile, System.DateTime tdExecutiondate, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tcTransferreason, int tnPhysicaltransfer, string tcDepository, string tcTransfercriteria, string tcInstructiontype, int tnFreezerecords) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getStockAgeing(int tnEntireexchange, string tcExchange, System.DateTime tdHoldingdate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getStockAgeingDosfile(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, string tcFileName, int tnCopies, string p_OutputType, string tcBendpcodefilter, bool RunDate, bool RunTime, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBeneficiaryIDMap
    {
        public bllBeneficiaryIDMap(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getExchangesBranch() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetBeneFiciaryIDMap(string ExchangeCode, string BranchCode, string DPID, string DPCODE) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBeneficiaryMaster
    {
        public bllBeneficiaryMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile BeneficiaryMasterDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetBeneficiaryDetails(Model.BeneficiaryMasterParam vBeneficiaryMasterParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBeneficiaryMaster(System.Nullable<int> vRecordnumber, bool AllRecords, out int vCount, bool SearchRecord, string lcBendpid, string lcBendpcode, string tcOptionType, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchBeneficiaryMaster(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBeneficiaryPOAStock
    {
        public bllBeneficiaryPOAStock(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getAllCompanies() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBeneficiaryGrid(string tcExchangecode, string tcBendpcode, string tcBendpid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcStartcode, string tcEndcode, string tcBackend, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, int tnEntiredp, int tnEntiredate, int tnEntireclients, int tnLasclients, int tnLastvaluation, int tnIlliquidpickup, System.DateTime tdIlliquiddate, string tcPerPoastring, string ExcelFileName, int tnEntirescrips, string tcStartscripcode, string tcEndscripcode, int tnEntireproduct, string tcProductcode, int tnSebimtfclients) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBeneficiaryPOADosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string tcExchangecode, string tcBendpcode, string tcBendpid, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdMarketdate, string tcStartcode, string tcEndcode, string tcBackend, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireexchange, int tnEntiredp, int tnEntiredate, int tnEntireclients, int tnLasclients, int tnLastvaluation, int tnIlliquidpickup, System.DateTime tdIlliquiddate, string tcPerPoastring, Model.BeneficiaryPOAStockEntity o, int tnEntirescrips, string tcStartscripcode, string tcEndscripcode, int tnEntireproduct, string tcProductcode, int tnSebimtfclients) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBenMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientAccFilter(int tnAngleselection, string lcFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangeDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getProductMaster(string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBeneficiaryupload
    {
        public bllBeneficiaryupload(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile CheckClientcode(string tcClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string Executebentoclinsert(string tcXmlfile, System.Collections.Generic.List<Model.BenExchlist> _listExch) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBendpdet() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBeneficiarydet(string tcXmlfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getcompanydetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SaveInvalidBenficRecords(System.Collections.Generic.List<Model.Beneficiaryupload> objlstbenup, string lcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBenificiaryToPool
    {
        public bllBenificiaryToPool(Model.modUser CurrentUserObj) { }
        public List<Model.clsZipFile> ExportDeliveryPosition(string tcXmlfile, string tcDpCode, int tnSpeedeformat, int tnDirectexport, System.DateTime tdExecutiondate, int tnNsdledpm, string tcDepository, int tnTransnet, System.DateTime tdTransDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBeneficiaryToPool(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdHoldingupto, string tcDpid, int tnProductpickup, int tnNotionalentries, string tcDepository, string tcFilepath, System.DateTime tdTransactiondate, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, string ClientCategory, ref string tblInstruction, int tnIgnoreSpanclient, int tnOfferforbuy, string tcScripcode, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnIgnorePledgeqty, System.DateTime tdPledgedate, int tnCusaaccount, ref string extraOutput, int tnUccInstruction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBenToPoolExport(string ListFileName, string BentopoolFile, string serial, string tcCertificatesubject, string tcDpcode, int tnDirectexport, int tndatasessionid, System.DateTime tdExecutiondate, string tcOperation, string tcTransfercriteria, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tctransfer, int tnPhysicaltransfer, int tnOfferforbuy, int tnCusaaccount, ref string WarningMsg, string tcNseXmlfile, int tnEasiformat, int tnUccFormat, int tnBlockwithearlypayin) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDepositorName() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getDepositoryForDelPos() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNormalClients(string ClientCategory) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateSlipBookNumberUsed(int Used, string CBooktypeCode, int BookNumber, string slipBook, string ExchCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBillDataGeneration
    {
        public bllBillDataGeneration(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile CreateXMLfile(byte[] objByte) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void Execute_ContractNumber(System.Collections.Generic.List<Model.BillDataGenerationEntity> objBillDataGenerationEntity) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.String ExecuteProcedures(Model.BillDataGenerationEntity objBillDataGenerationEntity, bool p1) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBillPrefix(string _MainFilter, string _SubFilter, int _AngleSelection) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientInfo(string _Filter, int _AngleSelection) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getJVDetails(string _FilterCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSavedSettlements() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSelectionDetails(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSettlementMaster(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, ref int nCommodity) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBillFinancialDataCheck
    {
        public bllBillFinancialDataCheck(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile billplusfinance(System.DateTime dtStartDate, System.DateTime dtEndDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBillSummary
    {
        public bllBillSummary(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Billsummary(string tcBackend, int tnDatasessionid, string tcDbfalias, int tnIncludejv, int tnAngleselection, string tcBillsumfilter, string tcLedgersumfilter, System.DateTime tdLedgerdate, int tnClearbalance, System.DateTime tdTransactiondate, ref int nCclposting, bool p11) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile DosBillSum(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SaveSebimtfSaudaothertransfer(int tnProductcode, string tcSebimtfxmlfile, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, System.DateTime tdTransactiondate, int tnIgnoremargincheck, string tcProducttype, string tcCashsettlementfilter, bool tnSaveNormalTrade, System.DateTime tdPreviousdate, System.DateTime tdBankpreviousdate, int tnClearBalance, System.DateTime tdFinancedate, int tnIncludefo, int tnApplyelmonNormalstk, System.DateTime tdVardate, int tnIncludenormalstk, int tnIncludemarginac, System.DateTime tdSqoffdate, System.DateTime tdGlobalstartdate, System.DateTime tdFundedstockdate, System.DateTime tdSpandate, int tnIncludemarginbenstocks, System.DateTime tdPoadate, string tcSebimtfMainxmlfile, int tnStopfurthertransfer, int tnIncludenoneligible, string tcVoucherseries, System.DateTime tdVoucherdate, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, string tcSeriestag, string tcOffsettaccount, int tnSqoffsebimtffirst, int tnFundedstockatcost, int tnSebimtfinbothexchng, int tnIgnoreIntradayTrades, int tnMarksebimtffirst, int tnIncluderepledge, int tnCtclDefaultSquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SebimtfSaudaOthtransfer(int tnProductcode, string tcProducttype, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, int tnIgnoremargincheck, int tnSebimtfinboth, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SebimtfSaudatransfer(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, System.DateTime tdPreviousdate, System.DateTime tdBankpreviousdate, int tnClearBalance, System.DateTime tdFinancedate, int tnIncludefo, int tnApplyelmonNormalstk, System.DateTime tdVardate, int tnIncludenormalstk, int tnIncludemarginac, System.DateTime tdSqoffdate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSqExchangecode, string tcSqbooktypcode, int tnSqsettlement, System.DateTime tdGlobalstartdate, System.DateTime tdFundedstockdate, System.DateTime tdSpandate, int tnIncludemarginbenstocks, System.DateTime tdPoadate, int tnIncludenoneligible, int tnFundedstockatcost, int tnMarksebimtffirst, int tnSebimtfinbothexchng, int tnIncluderepledge, int tnCtclDefaultSquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1Sqbooktypcode, int tnT1Sqsettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBonusallocation
    {
        public bllBonusallocation(Model.modUser CurrentUserObj) { }
        public System.Object checkisincode(string tcisincode, string tcClientcode, string tcScripcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Object genBonusallocatesaved(string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode, System.DateTime tdTransactiondate, System.DateTime tdDematdate, string tcNewScripcode, string tcNewScripname, string tcNewIsincode, string strOption, double tnBonusRate, bool tblAllocatebyqty, bool tlPOAstock, bool tlOnlyPOA, string tcPOABooktypecode, System.DateTime tdEntrydate, int tnStartratio, int tnEndratio, int tnAvoidfraction, int tnOpenSettlement, System.DateTime tdPOADate, int tnFundedstock, string tcFundedstockExch, string tcFundedstockBooktype, int tnFundedstockVallan) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBonusallcdet(System.Collections.Generic.List<Model.BonusallocationSC> mList, string tcExchange, string tcBooktypecode, int tnSettlement, string tcscripcode, int tnStartratio, int tnEndration, System.DateTime tdUptodt, int tnAvoidfraction, string strOption, bool tlAllocatebyqty, bool tlPoastock, int tnPoolaccount, System.DateTime tdStartdate, System.DateTime tdEnddate, System.Collections.Generic.List<Model.ScripDataSC> mScriplist, bool tbOnlyPOA, int tnAngleselection, bool tlOnlyPool) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getLiquidbees(string tcXmlfilename, string tcExchange, string tcBooktypecode, int tnSettlement, string tcScripcode, System.DateTime tdUptodt) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetMasterdetforBonus() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getScripDemerger(System.Collections.Generic.List<Model.BonusallocationSC> mList, string tcScripcode, string tcExchange, string tcBooktypecode, int tnSettlement, System.DateTime tdUptodt, bool tlMaincompanyclosure, bool tlPoastock, bool tlOnlyPOA) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getScripDemergerSave(System.DateTime tdUpdate, string tcExchcode, string tcBooktypecode, string tcTranBooktypecode, int tnSettlement, string tcScripcode, string tcXmlfile, int tnMaincompanyclose, string tcPOABooktypecode, bool tlPoastock, System.DateTime tdEntrydate, bool tlOnlyPoastock, int tnOpensettlement, System.DateTime tdPOADate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Object saveLiquidbees(string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBranchCTCLlimit
    {
        public bllBranchCTCLlimit(Model.modUser CurrentUserObj) { }
        public string ExProcBranchCTCLimit(BranchCTCLimitParam vGetProcBranchCTCLimit, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBranchCTCLimit(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBranchMaster
    {
        public bllBranchMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetBranchMasterDetails(string OptionType, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetBranchMasterUpdate(Model.BranchMasterParam vBranchMasterParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBranchMasterView(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, out int vCount, bool SearchRecord, string lcOownCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBranchwise
    {
        public bllBranchwise(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBranchExpense(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string tcoptnname, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosBranchExpnFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, string tcFirmfilter, string ctxtFileName, int tnCopies, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcReportType, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExpenDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getJournalacctbifur(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcMainstring, string tcFirmfilter, string tcGroupcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBrokTally
    {
        public bllBrokTally(Model.modUser CurrentUserObj) { }
        public clsZipFile getAutobooktypetransfer(int tnAngleSelection, string tcMainDematsettlementfilter, string tcCashsettlementfilter, string tcNodelsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcExCashSettlementfilter, out string tcFileName1, out string tcFileName2, System.DateTime tdTransactionDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getBranchDetails(int tnOptionType, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getBrokTally(System.DateTime tdTransactiondate, string tcBillfilter, string tcLedgerfilter, string tcBranchfilter, int tnAngleselection, string tcCashfilter, string tcFofilter, int tnIncludecustodian) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getBrokTallyDosFile(Model.BrokTallyCriteria objBrokTallyCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetBrokTallyReportNameBll(Model.BrokTallyCriteria objBrokTallyCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getExchObligationData(System.Collections.Generic.List<string> loExchange, System.Collections.Generic.List<string> loSegmentPermitted, System.Collections.Generic.List<string> loExchangeOperation, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnIncludeCustodian, System.Collections.Generic.List<string> WapOperation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getExchObligationDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveAutobooktypetransfer(string tcDelFilename, string tcToBeDelFilename, System.DateTime tdExecutionDate, System.DateTime tdDoExecutionDate, System.DateTime tdTransactionDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBrokTypeChange
    {
        public bllBrokTypeChange(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile BrokTypeClientlist(string tcFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ClientCodeExist(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBrokCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBrokTypeData(string OptName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientNamelist(string tcFilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetExchangeList(string DirFileType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile InsertBrokTypeData(string tcfilename, string flag, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBrokerageSharing
    {
        public bllBrokerageSharing(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetBrokerageSharingBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetBrokerageSharingUpdate(Model.BrokerageSharingMasterParam vBrokerageSharingMasterParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBrokerageSharingView(System.Nullable<int> vRecordnumber, bool AllRecords, ref int vCount, bool SearchRecord, string lcOownCode, string tcOptionType, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosBrokerageSharing(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNRIFileExpClient(bool llUCCCategory, string tcFilterString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBrokerageVariation
    {
        public bllBrokerageVariation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBrokCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientBrokDetails(Model.modBrokerageVariation param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExtraChargesCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getproductCode(string tcOptionType, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveBrokVariatn(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveExtraVariatn(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBusinessIntel
    {
        public bllBusinessIntel(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetBusinessDetails(System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOrderamount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetPldgeUnPledgeDetails(System.DateTime tdTransdate, System.DateTime tdMarketdate, System.DateTime tdSpandate, double tnfundsrequire, int tnIncludemargin, int tnClearbal, int tnExcludeShort, System.DateTime tcTplus2Date, double tnUptoLedBal, int tnfutureflag, System.DateTime tdFuturedate, string tcPledgeCode, int tnIncludeCreditor, double tnUptoScripVal, int tnIncludeCashmargin, int tnIncludeExpPayout, string tcDPCode, string tcDpID, string OptionName, string tcNonSebiMTF, int tnPoaProcess, System.DateTime tdPoadate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPledgeCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetPledgeDetails(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPledgeDtlsDosfile(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcFileName, int tnCopies, string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getUnMarkPledgeStock(string tcPledgeCode, string tcScripCode, string tcincludemarginacc, string tcclearbalance) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveData(System.DateTime tdTransdate, System.DateTime tdMarketdate, System.DateTime tdSpandate, double tnfundsrequire, int tnIncludemargin, int tnClearbal, int tnExcludeShort, System.DateTime tcTplus2Date, double tnUptoLedBal, double tnBrFund, double tnStockValue, int tnfutureflag, System.DateTime tdFuturedate, string tcPledgeCode, int tnIncludeCreditor, double tnUptoScripVal, int tnIncludeCashmargin, int tnIncludeExpPayout, string tcDPCode, string tcDpID, string OptionName, string tcNonSebiMTF, int tnPoaProcess, System.DateTime tdPoadate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveModifyPledgeeCode(List<modUnMkPledgeStk> lstUnMkPledgeStk) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveUnMarkPledgeStock(List<modUnMkPledgeStk> lstUnMkPledgeStk) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile submodifyPledge(List<modUnMkPledgeStk> lstsubmodifypledge) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllBuyInReversal
    {
        public bllBuyInReversal(Model.modUser CurrentUserObj) { }
        public string SaveBuyinReversal(System.Collections.Generic.List<Model.BuyInReversal> listBuyinRev, Model.BuyInReversalparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCTCLTemplateMaster
    {
        public bllCTCLTemplateMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile fillBuySell() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCTCLTemplateInstrumentDet() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCTCLTemplateMasterGrid(out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> InstTempID, string InstTempCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCTCLTemplateMasterView(System.Nullable<int> vRecordnumber, bool AllRecords, string tcCalledFor, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getCTCLTempMasterSaveData(string vMasterGrid, string vMasterData, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LoadEquateData(string Segment, string Code, string Symbol, string Series, string InstrumntName, string ExpiryDate, string OptionType, int StrikePriceFrom, int StrikePriceTo, bool DateChange) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LoadExpiryDate(string Segmnet) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateInstruTempDetails(Model.InstruTempDetailsParams objInstruTempDetParams) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCTCLterminal
    {
        public bllCTCLterminal(Model.modUser CurrentUserObj) { }
        public string ExProcCTCLterminal(Model.CTCLterminalParam vGetProcCTCLtermParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCTCLterminal(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCTCLTerminalLoad(out int count, out System.Collections.Generic.List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetCTCLTerminalOpr(GetCtclTerminalMaster vCTCLParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosCTCLTerminal(string tcfilename, int tncopies, int tnFileType, string tcFirmname, out string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getWholeCTCLTerminal(string tcOptionName, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCWNonTradeDays
    {
        public bllCWNonTradeDays(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBranchCodeDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFranchiseeTurnover(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, string lcExchangefilter, int lnIncludePrevYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNonTradeDays(int lnEntiredate, System.DateTime ldStartdate, System.DateTime ldEnddate, int lnEntirebranch, string lcBranchcode, System.DateTime ldTodaydate, int tnAcrosssegment) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCarryForwardBrokerage
    {
        public bllCarryForwardBrokerage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetCarryForwardBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetCarryForwardBrokerageUpdate(Model.CarryForwardBrokerageParam vCarryForwardBrokerageParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCarryForwardBrokerageView(out int vCount, out System.Collections.Generic.List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosCarryForwardBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCashBankChkrMaker
    {
        public bllCashBankChkrMaker(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCashbankcheckermakerRefresh(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashBankChkrMakerDeatils() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosCashbankcheckermaker(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnFileType, int tncopies, string tcfilename, string tcVouchertyp, string PreFinancialYear, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCashBankLOGreg
    {
        public bllCashBankLOGreg(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCashBankLOGRegiDeatils() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashBankLOGReport(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashCankLOGregRefresh(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnAngleselection, string PreFinancialYear, bool p14) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateProcessCashbankLog(System.Collections.Generic.List<Model.GetCashBankDetail> selectItem, int BancrecoYN, int nchkEntNarr, string loNarration1, string loNarration2, string loNarration3, string loNarration4, string NPRODUCTCODE, System.Collections.Generic.List<Model.getSeriesmaster> PickupSearies, ref string LcFileNamePath) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCashBankPayDetails
    {
        public bllCashBankPayDetails(Model.modUser CurrentUserObj) { }
        public string CashBankProcedure(Model.CashBankParam vCashBankParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string fnVoucherClientValidate(string p_str, ref string p_msg, ref string lcCode, ref string AccBankDet, ref string GSTDet, bool VouIncFirst, string Mode, int ApplyGST, string ServiceSate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashBankEdit(string vVoucherNO, string Mode, string tcFinyear, ref string vCBDetail, ref string ContraDetail, ref string CheckerMaker, string p6) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashBankPayDetails(string vOpt, string Mode, ref string vCBDetail, ref bool AllowSplJv, ref string BankBalance, ref string DefBranch) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getJournalEdit(string vVoucherNO, string Mode, string InvoiceNo, string tcFinyear, ref string vJVDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getLastChqNoWithDRCR(string AccountCode, string SeriesCode, ref int LastChqNo, ref string BankBalance) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string JournalProcedure(Model.JournalParam vJournalParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Personalbalance(string vClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public double showCash(string tcCashbankcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCashBankRegi
    {
        public bllCashBankRegi(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getcashbankdetails(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, ref string p_OutputType, string p_XmlFileName, string lcDosFileName, int tnCopies, string ctxtFileName, int tncopgReportoutput, string tcPreFinYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getcashbankDos(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, string tcBranchcode, int tnProductcode, string p_OutputType, string p_XmlFileName, string lcDosFileName, int tnCopies, string tcCashbankName, int tncopgReportoutput, int tnEntireexchange, int tnEntirebranch, string TelnoFen, int tnEntFirm, string Firmname, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcproductDisp, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashBankRegi(int tnClientAngleselection, string OptionName, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getCashBankSummary(string p0, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, string tcOption, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string PreFinancialYear, out string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getCBankSummary(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getCBankSummaryDos(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, string tcBranchcode, int tnProductcode, string p_OutputType, string p_XmlFileName, string lcDosFileName, int tnCopies, string tcCashbankName, int tncopgReportoutput, int tnEntireexchange, int tnEntirebranch, string TelnoFen, int tnEntFirm, string Firmname, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcproductDisp, string tcPrOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateProcessGrid(System.Collections.Generic.List<Model.GetCashBankDetail> selectItem, int BancrecoYN, int nchkEntNarr, string ccboCbcode, string loNarration1, string loNarration2, string loNarration3, string loNarration4, string NPRODUCTCODE, bool RevDtEntDt, System.Collections.Generic.List<Model.getSeriesmaster> PickupSearies, ref string LcFileNamePath) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCashBankStatement
    {
        public bllCashBankStatement(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCashBankStatDetail(string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashBankStatRefresh(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOpeningbalance, string OptionTyp, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosCBankStatement(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOpeningbalance, string tcBankName, string OptionTyp, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCashCompanyMaster
    {
        public bllCashCompanyMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetCashCompanyMasterDetails(out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCashCompanyMasterDetails(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetCashCompanyMasterUpdate(Model.CashCompanyMasterParam vCashCompanyMasterParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCashCompanyMasterView(out int vCount, out int SearchRecNo, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCashCompanyMasterView(System.Nullable<int> vRecordnumber, bool AllRecords, ref int vCount, bool SearchRecord, string lcOownCode, string tcOptionType, ref int SearchRecNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosCashCompanyMaster(out string p_OutputType, string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcOrderBy, string lcStartCode, string lcEndCode, string lcStartName, string lcEndName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosCashCompanyMaster(string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcOrderBy, string lcStartCode, string lcEndCode, string lcStartName, string lcEndName, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchCashCompanyMaster(string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchCashCompanyMaster(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCashDerFinPortfolio
    {
        public bllCashDerFinPortfolio(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetCashDerFinPortfolio(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdFinancialstartdate, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend, string tcFirmfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCashEquivalents
    {
        public bllCashEquivalents(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getColCashEquilanDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCompanyDetails(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCashSegment
    {
        public bllCashSegment(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetStatusAndExchange(string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCashSegmentCumulative
    {
        public bllCashSegmentCumulative(Model.modUser CurrentUserObj) { }
        public string getAccountaddress(string tcMainstring, string tcAccountFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getActualprofitloss(Model.ModTurnoverSC _ActualprofitlossParam, string OptType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBillsummaryInformation(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, string MainString, System.DateTime tdStartDate, System.DateTime tdEndDate, string OptionType, int p10) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashCumulativeDetails(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, int EntireAccounts, string tnReportOutType, bool IncludeCharges, int tnExcludeOptionsbf, ref string tcOutputfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashPlustTransDetails(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, string tcFirmFilter, string tcProductfilter, string tcScripFilter, string OptType, ref string tcFullFilePath) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashSegmentClientList(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashSegmentClientPDFList(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter, ref Model.clsZipFile _ClientDet, ref string p_OutFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashSegmentCostBasis(int tnEntireExchange, string tcEXchangeCode, int tnEntirebooktype, string tcBooktypeCode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcClientfilter, string tcSubstring, string tchavingfilter, string tcFirmFilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcProductfilter, int tnShowpendingtrades) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashSegmentCostBasisDos(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashSegmentDosFile(string ClientCode, Model.CashSegmentClientEntitySC objCashSegmentFilterCriteria, Model.CashSegListParam _listParam, System.Collections.Generic.List<Model.getClientlisttable> _ClientList, string vClientListFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashSegmentFill(string _OptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDerBillBreakup(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientfilter, int tnIgnoreExtra, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, string tcProductfilter, string tcScripfilter, int tnExcludeOptionsbf) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosActualprofitloss(Model.ModTurnoverSC _ActualprofitlossParam, string tcfilename, int tncopies, int tnFileType, string OptType, out string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGlobalposadd(string tcXmlfile, string OptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getJobbingDelivery(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmFilter, string OptType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPortfolioDosFile(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcCriteria, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPortfolioposition(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, string tcBackend, string tcMainstring, string tcSubstring, string tcClientfilter, int tnMarkethistory, System.DateTime tdMarketdate, string tcFirmfilter, string OptType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTransactionDetailsDosFile(string ClientCode, Model.CashSegmentClientEntitySC objCashPlusFilterCriteria, Model.CashSegListParam _listParam, string tnReportOutType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCategoryMaster
    {
        public bllCategoryMaster(Model.modUser CurrentUserObj) { }
        public string ExProcCategoryMast(Model.CategoryParam vGetProcCategoryParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCategoryDetails(out System.Collections.Generic.List<string> RoleButton, string Option) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCategoryDetails(string Option, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertUpdateAppPerson(int Noptionprovider, string Cregionhead, string Crmchead, string Cceohead, string Cstockhead, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertUpdateChqRetMaster(string returncode, string statusI, string statusII, string statusIII, string Finalstatus, int DefaultStatus, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllChExecDate
    {
        public bllChExecDate(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetChangeExecdateDet(string tcDepository, string tcExchangecode, int tnEntireserialno, long tnStartserialno, long tnEndserialno, System.DateTime tdOldExecutiondate, int tnOnlybentoclient, int tnPledgeinstruction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public bool SaveChangeExecDate(System.DateTime tdNewExecutiondate, string FileName, int tnPledgeinstruction, string tcOptionType, string tcCurrentstatus) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCheckSettingOption
    {
        public bllCheckSettingOption(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCheckSettingOptions(System.Collections.Generic.List<Model.modCheckSettingOption> settingoptions, bool FtpPath, bool Email, bool SeverMapPath, bool WCFDuplexService, bool WCFService, bool AppDependencies, bool PortNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllChequeBookMaster
    {
        public bllChequeBookMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBankListSearch(string str2) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBankName() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetbllChqBookLoad(int? RecordNum, bool AllRecords, out int count, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getChequeDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getChequeDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetChqBookDetails(GetChequeBookMaster param, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getWholeChequeBookbll(string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllChqRetAuditDetails
    {
        public bllChqRetAuditDetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getChqRetAuditDetails(Model.modChqRetDetailsparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllChqRetDetails
    {
        public bllChqRetDetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getChqRetDetails(Model.modChqRetDetailsparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<string> getLastRowCbox() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getStatusMemoDetails(out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveChqRetDetails(System.Collections.Generic.List<Model.modChqRetDetails> list, Model.modChqRetDetailsparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClMktRateImp
    {
        public bllClMktRateImp(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetImportMktRate(string FileName, string lcCalledState, object p2, ref string lcMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSettlementMaster(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTranDate, string OptionCalled, ref System.Collections.Generic.List<Model.SampleFiles> loSampleFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCliUccDetails
    {
        public bllCliUccDetails(Model.modUser CurrentUserObj) { }
        public string GetNomineeUpdate(Model.CliNomineeDetailsParam vNomineeParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetUccDetails(System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetUccUpdate(Model.CliUccDetailsParam vUccParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCliaddmodification
    {
        public bllCliaddmodification(Model.modUser CurrentUserObj) { }
        public string GetAddressDetails(Model.CliAddModificationParam vAddressParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientAddress(System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSearchMaster(int tnAngleselection, string lcFilter, int tnOptionNo, string tcsubstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getstatecitylookup() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientAngle
    {
        public bllClientAngle(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientAngle(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, string tcNotionalfilter, bool tlIncludebf, bool tlOptionsatprevclose) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientBankAccounts
    {
        public bllClientBankAccounts(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBankNames() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientBankDetails(string strClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClients(int RecordNumber, string strClientCode, ref int TotalCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateBankDetails(Model.ClientBankDetails o, string strGridRows) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientBill
    {
        public bllClientBill(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientBill(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, ref System.Collections.Generic.List<Model.GetSebiRegJurisdiction> listSebiRegno, int tnIgnoreConfirm, ref string XmlFilename, int tnProductcode, bool CclpostingCheck) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientBillDosFile(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcClientcode, string tcClientFilter, string tcStartclientname, string tcEndclientname, bool tlStockexchange, string tcBillFilter, string tcDbillCashsettlementfilter, string tcDbillFosettlementfilter, string tcCbillCashsettlementfilter, string tcCbillFosettlementfilter, string ctxtFilename, int tnCopies, string gcTelnoFen, string lcReportSelect, bool gcSetupDate, bool gcSetupTime, string lcReportNo, string lcReportType, System.Collections.Generic.List<Model.NotionalProfitLossDerEntity> _listGetClientBillDerEntity, Model.NotionalPrfLossFilterCriteria objClientBillFilterCriteria, System.Collections.Generic.List<Model.GetClientBill> _listGetClientBill, int tnEntireDates, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnEntireAccounts, int tnIgnoreConfirm, string OptionType, int p36, int tnProductcode, bool tlPrintatho) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientList(int _Angleselection, string _Ordercriteria, string tcBillFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, bool tlPrintatho) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientBillZoom
    {
        public bllClientBillZoom(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Olebilldisplay(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndSettlement, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, int tnIgnoreexchange, bool tlJustdownload, bool tlFullscripname, string tcClientcode, string tcOperationtype, string tcFirmValue, out double BillZoomTotalDr, out double BillZoomTotalCr, out string BillZoomTotalNet, out string BookTypeName, out System.DateTime SettlementDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientCommItemModification
    {
        public bllClientCommItemModification(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetClientCommId(System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, ref int vCount, ref string[] p4) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientControl
    {
        public bllClientControl(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ClientControl(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, System.DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, System.DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, System.DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, ref string p_OutputType, int tnApprovedscrips, bool p32) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Clientcontrolbreakup(int tnAngleselection, string tcMainstring, string tcSubstring, string tcFirmFilter, System.DateTime tdPoadate, int tnProductgroup, string tcClientcode, string tcBranchcode, int tnIgnorecusaaccount, double tnAboveage, System.DateTime tdMarketdate, System.DateTime tdSpandate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ClientControlDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ClientControlExchPref() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.EmailParameter GetClientEmailDetails(string cClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosClientControl(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorefirmnumber, int tnIgnoresubbroker, System.DateTime tdSpandate, int tnApplycredit, int tnIncludebenbalance, System.DateTime tdPoadate, string tcFirmfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirstExch, string tcSecondExch, string tcThirdExch, string tcFourthExch, string tnOrderBy, int tnAscending, string tcFilterBy, string tcfilename, int tncopies, int tnFileType, string tcFirmname, string tcFamilyfilter, string tcSubgroupfilter, string tcTeamleaderfilter, string tcIntroducerfilter, string tcRelmanagerfilter, string tcDealerfilter, System.DateTime tdMarketdate, int tnUptodate, string PreFinancialYear, ref string p_OutputType, int tnApprovedscrips) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientGlobalOption
    {
        public bllClientGlobalOption(Model.modUser CurrentUserObj) { }
        public object getClientGlobalDetails(string OptionName, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public object getclientglobalupdate(Model.CliGlobalOptionParam vGlobalParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientIdModification
    {
        public bllClientIdModification(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Clientcodechange(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, int tnIgnoreInstitution, int tnFamilyinstmovement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Clientcodechangeexport(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcFilepath, string tcBooktype, string tcExchangeOperation, ref string tcClientcodeFiletoimport, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, int tnIgnoreInstitution, int tnFamilyinstmovement, string tcClichnXmlfile, string tcNExchangecode, string tcNBooktypecode, string tcNBooktype, int tnNSettlement, string tcNOddlotbooktypecode, string tcNOddlotBooktype, int tnNOddlotSettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Cpdeals(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcTradefile, int tnTerminalfile, string tcBooktype, string tcExchangeOperation, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, Model.FormTypeName _FormTypeName, int tnNewformat, string tcExTradefile, string tcT1booktypecode, int tnT1Settlement, string tcOddlotT1booktypecode, int tnT1OddlotSettlement, int tnCPMismatch) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientInformation
    {
        public bllClientInformation(Model.modUser CurrentUserObj) { }
        public string CheckDuplicateValue(string vDuplicateValue, string vCheckFor) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ClientMasterUpdate(string FileName, string UserAction, Boolean IsInstitutionMaster) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBankandDpDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBenMasterDetail(string cdpcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBillingDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBrokerageDetails(int RecordNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBrokerageIDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBrokerageIIDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBrokerageIIIDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCentralKycDetails(int RecordNo, string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientCodeTerm(string TerminalCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientMasterInfo(System.Nullable<int> CurrentRecord, ref string tcClientCode, ref int vCount, ref int CurrPos, string tcCallingfrom) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public int getClientMaxCount(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientSearchbyClientCode(string lcfilter, string lcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientSearchMaster(string lcfilter, string SingleClData) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDematDetails(string lcClientcode, Model.DPDetailsSC listDpDetails) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDirectClCodedet(string maincode, string directcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDuplicateDetails(string ClientCode, string TerminalCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDuplicatePan(string PanCardNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDuplicateTerminal(string ClientCode, string TerminalCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getEditRec(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExtraDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getFatcaDetails(int RecordNo, ref string Clientcode, string TabOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFirmBehviour() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGroupingDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGroupingDetails(int RecordNo, string Clientcode, string GrpCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGroupingMaster(string cBranchcode, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getIndClientDet(string tcClientcode, ref string Termcode, ref string Clientcode, ref string Branchcode, ref string CIvrcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getInstitutionParameterDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getISINCodebyScripCode(string lcfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getJointHolderDetail(int RecordNo, out string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getKRADetailsI(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getKRADetailsII(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getLabelidentifier() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMasterDetails(int _ChkCondition, string p1) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMinor(int RecordNo, ref string Clientcode, ref string ClientName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOtherDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOtherDetailsMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getRemisser1Code(string cBranchcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getRemissierDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getScanImage(string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSearchClientDtls(string lcfilter, string SingleClData) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSegmentProductDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSmsUserDefineDetails(int RecordNo, ref string Clientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getUserdefinedModirec(string tcClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateCluserdefined(string tcClientcode, Model.UserdefinedDetailsSC mUserDefine) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientMasterBrokerage
    {
        public bllClientMasterBrokerage(Model.modUser CurrentUserObj) { }
        public object GetBrokeCodeMaster(string Tablename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetBrokUpdate(Model.CliMasterParam vUccParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetChargeCodeMaster(string Tablename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public object GetClientBrokDetails(Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, string TableName, out int vCount, out string[] RoleButtonArrey, string brcode, string familycode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientOpeningDate
    {
        public bllClientOpeningDate(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetClientOpeningDate(System.DateTime ldStartDate, System.DateTime ldEndDate, string lcStatus, bool p3) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDormantSuspensionDetail(Model.DormantSuspensionDetail DormantSuspansionParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNavDetails(System.DateTime tdStartDate, System.DateTime tdEndDate, int tnOnlyTdaybalance, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetProbablespanDetails(System.DateTime tdStartdate, System.DateTime tdEndDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetRMClientDetails(string tcStatus, string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertNavDetails(System.Collections.Generic.List<Model.NAVRateUpdateSC> lstNav) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientQuery
    {
        public bllClientQuery(Model.modUser CurrentUserObj) { }
        public void ClientQuerySave(string lcFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientQryIndDet(string OptName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientQueryDetails(string countryname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Data.DataTable getQueryDetailstbl(byte[] listObj, int nchkbranch, string tcBranchcode, int nchkclientcode, string ctxtFromClient, string ctxtToClient, string cFirmnumber, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcImportclientlist, int tnEntireDate, System.DateTime lcStartDate, System.DateTime lcEndDate, string Option, ref string[] FileList, int tnEntirefamily, string tcStartfamilycode, string tcEndFamilycode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getQueryDetailsTest() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientRiskTemplate
    {
        public bllClientRiskTemplate(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientriskData(bool RecAddClient, int tnIgnoreswprovider) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientRiskDetails(System.Nullable<int> RecordNum, bool AllRecords, ref int count, bool RecAddClient) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientRiskDetailsBrowse() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientRiskTemplate(out int count, System.Nullable<int> RecordNum, bool AllRecords, out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientRiskTemplate(System.Nullable<int> RecordNum, bool AllRecords, ref int count, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFilterData(int tnignoreswprov) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetMarginType() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetRiskID() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetRiskTemplateCode(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetRiskTemplateDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetClientRiskDetails(string ClientCode, string Risktemplatecode, string RiskTemplateDetails, string squareofftime, string UserAction, string tcBranchfilter, string tcFamilyfilter, string tcRegionfilter, string tcZonalfilter, string tcDealerfilter, string tcSubfamilyfilter, string tcIntroducerfilter, string tcRelatioshipfilter, string tcTeamleaderfilter, string SaveFlag, int tnIgnoreswprovider, string filename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetClientRiskTemplate(int RiskTemplateID, string Risktemplatecode, string RiskTemplateDetails, string squareofftime, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientScripAdditionalMargin
    {
        public bllClientScripAdditionalMargin(Model.modUser CurrentUserObj) { }
        public string clScAdditionalMarginSave(string lcFileUploadName, string cUserState) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getbllClientAddMarginSearch(Nullable<int> vRecordnumber, string tcSubString, string ViewState, out int vCount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getbllClientAddMarView(Nullable<int> vRecordnumber, bool AllRecords, out int vCount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getbllEquateInstrumentCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientAddMarGrid(string ClientCode, string FirmDetails) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public bool getClientCheck(string tcTermcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientScripBrokerage
    {
        public bllClientScripBrokerage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetClientScripBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetClientScripBrokerageUpdate(Model.ClientScripBrokerageParam vClientScripBrokerageParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientScripBrokerageView(out int vCount, out System.Collections.Generic.List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcScripCode, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientScripCompany(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientScripnName(string tcSearchType, string tcSearchCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosClientScripBrokerage(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchClientScripBrokerage(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientSpanMargin
    {
        public bllClientSpanMargin(Model.modUser CurrentUserObj) { }
        public clsZipFile getClientSpanClientList(int _Angleselection, string _MainString, string _ClientCode, string _ScripCode, string tcExchange, bool _CheckLedgerBalance) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getClientSpanMargin(System.DateTime Transactiondate, int Angleselection, string Clientfilter, string Scripfilter, string Mainstring, System.DateTime Previousdate, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, bool tlBrowseData) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getSettleDtls(string tcExchange, System.DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getSpanMarginDosFile(string ClientCode, Model.ClientSpanMarginCriteria objClientSpanMarginCriteria, bool tlBrowseData) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientUpdationMaster
    {
        public bllClientUpdationMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile UpdateClientMaster(string tcFileName, string tcBulkUpdateOption, string p2) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientWiseDPCSummary
    {
        public bllClientWiseDPCSummary(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ClientDPCSummary(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnDatasessionid, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, int tnChargeabove, ref string cFileName, ref string CsvFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientList() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ImportJvProcess(Model.JvImportparam vJvImportparam, ref Model.clsZipFile SaveFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllClientdpidmaster
    {
        public bllClientdpidmaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetClientDMaster(string dpid) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientDPDetails(System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, ref int vCount, ref string[] p4) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDematDetails(string lcClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetdpidDetails(Model.ClientmasterSplitdpid vAddressParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getdpSearchMaster(int tnAngleselection, string lcFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCmsBank
    {
        public bllCmsBank(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile CMSBankData(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionName, ref int vCount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string DataModifyOperation(Model.modCMSBank mParams, string UserAction, string tcOptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBankCodeDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCMSBank(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionName, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetCmsBankDetails(Model.FullIntroducerMaster vExchParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCMSBankExcel(System.Nullable<int> vRecordnumber, string tcOptionType, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCodeChange
    {
        public bllCodeChange(Model.modUser CurrentUserObj) { }
        public string CheckActiveBranch(string lcBranchCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile FillBranchLookup() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCodeChangeConstraints() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetCodeChangeUpdate(Model.ModClientCodeChange vCodeChangeParam, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDetailsfromImport(string OptionName, List<Model.ModClientCodeChange> lstClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDetailsfromtblbrchreq(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getScripCode(string tcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile InsertCodeChange(string FileName, string optionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string[] RoleCheck(out string[] RoleButtonArrey, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchAccountTable(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCommoditySpecific
    {
        public bllCommoditySpecific(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetCommoditySpecificBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCommoditySpecificExtraDetail() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetCommoditySpecificUpdate(Model.CommoditySpecificParam vCommoditySpecificParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCommoditySpecificView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCommoditySpecificView(System.Nullable<int> vRecordnumber, bool AllRecords, ref int vCount, bool SearchRecord, string lcOownCode, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCommodityTurnOver
    {
        public bllCommodityTurnOver(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetCommodityTurnOverBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCommodityTurnOverExtraDetail() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetCommodityTurnOverUpdate(Model.CommodityTurnOverParam vCommodityTurnOverParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCommodityTurnOverView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCommodityTurnOverView(System.Nullable<int> vRecordnumber, bool AllRecords, ref int vCount, bool SearchRecord, string lcOownCode, string tcOptionType, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCompBookTyp
    {
        public bllCompBookTyp(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCourierGridDetails(string tcCourierCode, System.DateTime tdCourierdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCouriermaster(string tcOrdercriteria, string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCouriermasterdaytoday(string tcOrdercriteria, string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getScripCodedetails(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, out int Count, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getScripexbooktype(string tcScripcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertUpCorierDispatch(string CourierFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string Scripexbooktypeadd(string tcScripcode, string tcScripxmlfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ScripSearch(string tcmainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllConfirmStatement
    {
        public bllConfirmStatement(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getConfirmStatementDosFile(string ClientCode, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, Model.ConfirmStateFilterCriteria objConfirmStateFilterCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllConsolidatedScripBrokerage
    {
        public bllConsolidatedScripBrokerage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetConsolidatedScripBrkBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetConsolidatedScripBrokerageUpdate(Model.ConsolidatedScripBrkParam vConsolidatedScripBrkParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetConsolidatedScripView(System.Nullable<int> vRecordnumber, bool AllRecords, ref int vCount, bool SearchRecord, string lcOownCode, string tcOptionType, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllContractControl
    {
        public bllContractControl(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile SEBIMTF_Malphodo(Model.ModContractParam _param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SEBIMTF_MalphodoExport(Model.ModContractParam _param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Sebimtfctrl(Model.ModContractParam _param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Sebimtfctrlbreakup(Model.ModContractParam _param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllContractRegister
    {
        public bllContractRegister(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Contractregister(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOptiontyp) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Dematreversal(string tcInternalfilter, string tcDematsettlementfilter, string tcInternalcode, System.DateTime tdSettleTrDate, System.DateTime tdDematTrDate, System.DateTime tdPurcTrDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile DosNbfcctrl(int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnFileType, int tncopies, string tcfilename, int OrderBy, ref string p_OutputType, int tnTransfermodeclearance) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getbrokdatecompare(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getdosbrokdatecompare(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter, int tnFileType, int tncopies, string tcfilename, int OrderBy, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosContractregister(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, int OrderBy, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getZonalCompairDetail(string tcoption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Nbfcctrl(int tnClearbalance, int tnClearstocks, string tcFirmFilter, string tcPoaFirmnumber, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnTransfermodeclearance) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Provisionalauctiondr(int tnDratleastavg, string tcInternalsettlementfilter, string tcCashsettlementfilter, int tnMarkuppercentage, System.DateTime tdTransactiondate, int tnApplystdrate, int tnInternalshortage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveDematreversal(string tcXmlFilename, System.DateTime tdTransactiondate, string tcInternalcode, string tcRevExchange, string tcReverseBooktype, string tnRevSettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveProvauctiondr(string tcXmlFilename, string tcReversalbooktype, int tnRevStockexchange, System.DateTime tdReversalDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllContractSTPSetting
    {
        public bllContractSTPSetting(Model.modUser CurrentUserObj) { }
        public object GetContractStpDetails(Model.ClientContractSTPParam vAddressParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public object GetContractSTPDetails(Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllContracts
    {
        public bllContracts(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Contdigitalclifilter(System.DateTime tdTransactiondate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, string tcDigitalprovider, int tnPrintonlybounced, int tnPrintonlyFailures, string tcCashsettlementfilter, string tcFosettlementfilter, int tnIgnoreeconfirm, int tnIgnoreFamily, int tnMergecontract, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, string tcContractselfilter, int tnIgnoresubbroker, string tcFileLocation, int tnIgnoreinstitution, int tnSegment) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile derivativescontract(string tcExchangecode, string tcBooktypecode, string tcGroupName, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, string ReportType, System.Collections.Generic.List<Model.getSettlementMaster> _SelectedSettle, int tnIgnoreinstitution, out DataSet ds, out string vXmlFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile DigtalContractSave(System.Collections.Generic.List<Model.DigitalContract> _DigCont) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCALTATRAContractSpecification(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcScripmasterfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCorporateCtctlDealer
    {
        public bllCorporateCtctlDealer(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetBranchDealerCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCorporateCTCLDealer(out int count, out System.Collections.Generic.List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCorporateCTCLDealer(int? RecordNum, bool AllRecords, string tcOptionType, out int count, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetCorporateCTCLDealer(string CTCLGroupCode, string CTCLDealerCode, string CTCLCurrDealerCode, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCourierMaster
    {
        public bllCourierMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetCourierMaster(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetCourierMaster(Model.getCourierMaster vCourierParam, string UserAction, out string gMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCreateNewFinancialYear
    {
        public bllCreateNewFinancialYear(Model.modUser CurrentUserObj) { }
        public clsZipFile GetCreateNewFinancialYear() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Boolean GetTestConnection(string vUserName, string vPassword, string vServiceName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile SetNewFinancialYear(System.Collections.Generic.List<Model.SystemSupport.modCreateNewFinancialYear> vFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCreateSignature
    {
        public bllCreateSignature(Model.modUser CurrentUserObj) { }
        public string SaveActiveflag(string lcFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCreditDetails
    {
        public bllCreditDetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ExportCreditDetails(Model.CreditDetailsParam mMappingParamSC, string tcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCreditDetailsMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCtclTerminalMaster
    {
        public bllCtclTerminalMaster(Model.modUser CurrentUserObj) { }
        public string CtclTermMappingUpdate(string tcOptionType, string tcExchange, string tcTerminal, string tcTerminalID, string tcDealercode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetbllCtclTerminalLoad(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, ref int count, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientListSearch(int angle, string str2) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientName(GetCtclTerminalMaster client) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCTCLDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetCTCLTerminalOprbll(Model.GetCtclTerminalMaster vCTCLParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getWholeCTCLDetailsbll(string tcOptionName, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCustodialMarkUnmark
    {
        public bllCustodialMarkUnmark(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCustodialMarkupdetails(Model.modCustodialMarkUnmarkparam param, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveCustodialMark(System.Collections.Generic.List<Model.MarkUnmarkDetails> listMarkUnmark, Model.modCustodialMarkUnmarkparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCustodian
    {
        public bllCustodian(Model.modUser CurrentUserObj) { }
        public string ExProcCustdionMast(Model.CustodianParam vGetProcCustodianParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientList(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCustodian(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllCustodianDVPTradeBreakup
    {
        public bllCustodianDVPTradeBreakup(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getCustodialClientlisttable(string tcCashstring, string tcFostring, int tnclientcodeAngle, int tnScripCodeAngle) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetCustodialDVPBreakup(string Exchcode, string Groupcode, int Vallan, string ClientCode, string ScripCode, string Operation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDalbedor
    {
        public bllDalbedor(Model.modUser CurrentUserObj) { }
        public string bllGetData(System.DateTime startdate, System.DateTime enddate, string option) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDalvezoMenuLevelSecurity
    {
        public bllDalvezoMenuLevelSecurity(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDalvezoMenu() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateDalvezoMenuSecurity(string CfileName, string CroleID, string cSameAsUserName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDashBoard
    {
        public bllDashBoard(Model.modUser CurrentUserObj) { }
        public string GetCDSLClosingDate22(ref System.DateTime vClosingDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientImages(string vClientCode, int vFirmNo, string vDpBoid, string vSoftwareType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientInformation(string vClientCode, string Optype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientNotes(string vClientCode, string vSoftwareType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDashBoardSelectionCriteria(Model.modDashBoard vDashBoardCriteria, System.DateTime dTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDashBoradClientListTable(int nAngleSelection, string cOrderCriteria, string cMainString, string cSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMiscDetails(string tcClientCode, Model.MISCDetails MISCDataContext) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNSDLParam(string Clientcode, bool vIsFinanciaYear, bool vIsDpDetails, bool vIsHoldingDates, ref string vError) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile IVRLogDetails(System.DateTime tdStartDate, System.DateTime tdEndDate, string LDClientCode, string CDSLCode, string NSDLCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Nbfcctrl(int tnClearbalance, int tnClearstocks, string tcFirmFilter, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnTransfermodeclearance, string tcClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile NSDLClientInformation(string p_ClientCode, bool p_IsHolding, bool p_IsTransaction, bool p_IsLedgerBalance, bool p_IsInstruction, bool p_IsFees, bool p_IsSignature, bool p_IsDemat, bool p_IsRemat, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, bool vCDSLAllHolding, System.DateTime vCDSLFromDate, System.DateTime vCDSLToDate, ref byte[] vSignature, ref string vError) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile NSDLClientInstructions(string p_ClientCode, System.DateTime p_FromInstructionDate, System.DateTime p_ToInstructionDate, int p_FormSlipNo, int p_ToSlipNo, string p_SettlementNo, int p_InstructionsType, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, ref string vError) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile NSDLClientWiseHolding(System.DateTime p_HoldingDate, System.DateTime p_ClosingDate, string p_FromClientCode, string p_ToClientCode, string p_FinYear, bool p_Ledgerbal, bool p_NoHolding, bool IsNSDL, int vFirmNumber, string vDp_ID, ref string vError) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile NSDLClientWiseLedger(System.DateTime p_FromTransactionDate, System.DateTime p_ToTransactionDate, string p_FromClientCode, string p_ToClientCode, long p_SortOrder, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, ref string vError) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile NSDLClientWiseTransaction(System.DateTime p_FromTransactionDate, System.DateTime p_ToTransactionDate, string p_FromClientCode, string p_ToClientCode, int p_SortOrder, string p_FinYear, bool p_HoldingLedgerbal, bool p_NoHolding, bool IsNSDL, int vFirmNumber, string vDp_ID, ref string vError) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDealerMaster
    {
        public bllDealerMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDealerMasterDetails(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetDealerMasterUpdate(Model.DealerMasterParam vDealerMasterParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDealerMasterView(System.Nullable<int> vRecordnumber, bool AllRecords, out int vCount, bool SearchRecord, string lcOownCode, string lcOptionType, out int SearchRecNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchDealerMaster(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDebarredEntity
    {
        public bllDebarredEntity(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDebarredAccCriteria(string searchCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDebarredDetails(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDebarredEntity(out int vCount, out System.Collections.Generic.List<string> RoleButton, int? vRecordnumber, bool AllRecords, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateDebarredEntity(DebarredEntityParam vDebarredEntity, string useraction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDebtCredtAgeing
    {
        public bllDebtCredtAgeing(Model.modUser CurrentUserObj) { }
        public string DebtCrdtSave(string p_Str, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDebtCredtAnalysis(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, int tnAgeingasperLD, string tcFirmfilter, string tcActiveClients, ref string p_Error, out string lcXmlFileName, out System.Collections.Generic.List<string> RoleButton, out string tcSebiageingdate, string tcColumnHeader, int tnIncludepreviousyear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMasterDetails(out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMasterDetails(string Option) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDelSebiPayout
    {
        public bllDelSebiPayout(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile CompanyIssueDetails(System.Collections.Generic.List<Model.ScripIssueSizeSC> lstCompIssueDet, string tcExchangeCode, string tcMainfilename, long lnFilesize) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile companyIssueSizeforNSE(string tcfilename, string tcExchangeCode, string tcMainfilename, long lnFilesize) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile FOGetExchList() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientAnnexure(string tcExchange) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetFOContractMultiplier(string tcfilename, string tcExchangecode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSebiMtfdata(string tcExchange, string tcfilename, string tcOperation, out string cMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertSebiPayout(Model.DelSebiPayout listSeb) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<string> RoleCheck(ref string[] tcInstrole, string tcContractrole) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile UpdateCheckSQL(int CheckAccountGroup, int CheckAccount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateFirmName(string tcoldfirmname, string tcnewfirmname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDeleteDematDetail
    {
        public bllDeleteDematDetail(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ExpDelDetails(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName, System.DateTime tdStartdate, System.DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ExProcDeleteOpeningDet() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDelBill(System.DateTime tdStartdate, System.DateTime tdEnddate, string Option) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getLockDetail(System.DateTime tdFrom, System.DateTime tdTo, string Optionname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string updateLockUnlock(string tcLockUnlockfile, int chkDinCrit, System.DateTime dtCBRec, System.DateTime dtCBPay, System.DateTime DtJouEntry) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDeleteStockTransfer
    {
        public bllDeleteStockTransfer(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDeleteStockTransfer(int nAngleselection, string cDematsettlementfilter, System.DateTime dStartdate, System.DateTime dEnddate, string cScripfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setDeleteStockTransfer(string cTradexmlfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDeliveryBrokerage
    {
        public bllDeliveryBrokerage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDeliveryBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, string tcCalledFor, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetDeliveryBrokerageUpdate(Model.DeliveryBrokerageParam vDeliveryBrokerageParam, string UserAction, string lcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDeliveryBrokerageView(out int vCount, out double vMaxBrok, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDeliveryBrokerageView(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor, ref int vCount, ref double vMaxBrok, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosDeliveryBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosDeliveryBrokerage(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDeliveryRequest
    {
        public bllDeliveryRequest(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBranchList() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClient(out string ClientExistMessage, out string TransDateCheck, string ClientCode, string BranchCode, string OptionCalled) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClient(string ClientCode, string BranchCode, string OptionCalled, ref string ClientExistMessage, ref string TransDateCheck) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientList(string ClientName, string BranchCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDeliveryRequest(string ClientCode, System.DateTime transactiondate, string PanNumber, int tnEntirerefno, string tcReferencenumber) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDPCodes(string ClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.String InsertUpdateDeliveryRequest(byte[] deliveryParameter, Model.DeliveryRequestEntity deliveryRequest) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDematCharges
    {
        public bllDematCharges(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile bllBenChargesFill() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDematDetails
    {
        public bllDematDetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile DirectPayoutupload(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcPayinpayoutsettlementfilter, string tcExCashsettlementfilter, string tcDematdetails, string tcFilename, string tcFileDirectory, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdLedgerupto, string tcNodeliverysettlementfilter, string tcExchangeOperation, System.DateTime tdNextSettleDate, int tnSettlementtype, string tcMainFilename, System.DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientlisttable(string tcMainfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.ModDematDetails getClientmasterdetails(string tcExchangecode, string tcClientcode, int tnProductcode, string tcDepository, System.DateTime tdLedgerupto) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSharesDematDetails(Model.ScripWiseDematDetailsparam param, int tnAngleSelction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Payoutupload(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, string tcPayinpayoutsettlementfilter, string tcExCashsettlementfilter, string tcSource, string tcDematdetails, string tcFilename, string tcFileDirectory, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdLedgerupto, System.DateTime tdTransactiondate, System.DateTime tdTransactionplus2date, System.DateTime tdBuyindate, string tcPayoutallocation, string tcNodeliverysettlementfilter, int tnNextsalesdeliveryfirst, int tnTilldateholding, System.DateTime tdHoldingupto, int tnGrossPayin, bool DeleteDP89, int tnSettlementtype, string tcIgnorePayinpayoutsettlementfilter, int tnDp57enabled, int tnMultidp, string tcOddlotBooktypecode, int tnOddlotSettlement, int tnAdjustPledgeqty, System.DateTime tdPledgedate, string tcMainFilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SavePayoutupload(string tcSource, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDepository, System.DateTime tdTransactiondate, string tcPayoutxmlfile, int tnHoldalwaysclear, System.DateTime tdPayoutdate, string tcDematdetails, System.DateTime tdDeliveryoutdate, bool tlDirectupload, int tnBlockrecord) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDematShareDeletion
    {
        public bllDematShareDeletion(Model.modUser CurrentUserObj) { }
        public string CheckSettlementLockForDelete(System.Collections.Generic.List<Model.getSettlementMaster> tcSettlementfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientlisttable(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter, string OptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDematTransactionData(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus, string Option) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPhysicalSharesForDelete(string tcPhysicalsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SavePooltoPooltransfer(string tcXmlFilename, System.DateTime tdExecutiondate, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setDelteFileName(string lcFileName, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setPhysicaltradesfordelete(string tcXmlFilename, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDematshareInOutEdit
    {
        public bllDematshareInOutEdit(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDematShareEditionDet(Model.modDematshareInOutEdit param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDematShareEditionDetZoom(Model.DematshareInOutEditDet listDematEditition) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveDematShareEditionDet(Model.DematshareInOutEditDet listDematEdititionparam, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listDematEditition, Model.modDematshareInOutEdit param, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listdeleteditems) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDerivativeMVM
    {
        public bllDerivativeMVM(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetbllDerivativeMVMLoad(System.Nullable<int> RecordNum, bool AllRecords, string OptionName, string tcOptionType, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMVMDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSecurityName(string SecurityCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTelnoFen(string SearchFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetDerivativeMVMMarginOpr(string exchange, string securitycode, System.DateTime appdate, double margin, double AdditionalLong, double AdditionalShort, double SpecialLong, double SpecialShort, System.DateTime ExpiryDate, double ctxtASMmar, string OptionName, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDerivativesMarket
    {
        public bllDerivativesMarket(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile FillBrowseDetailsExchanges(string code) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getbllDerivativeDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string lcMainString, int tnFileType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getbllDerivativeSearch(string lcFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile GetbllInstrumentName() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangeSecurityCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchDerivativeMarket(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetbllDerivativeMarketOpr(string icinternalcode, string icscripname, string icscripcode, string icdemat, string icinstrutype, int inmultiplier, System.DateTime idexpirydate, int infoperiod, string iccashsearchcode, int inbaseunit, string icunitofmeasurement, string icunitoftrading, long intradeablelot, double inpricenumerator, double inpricedenominator, double inGeneralnumerator, double inGeneraldenominator, string icBloombergcode, string icCusipcode, string icSeedolcode, string icReuterscode, int inCommodityT2T, string icExcludeSTT, string icExchstockdetail, int inRssFee, int inagricommodity, string icnowcommoditygroup, int inphysical, string icshortscripname, string icexchangetoken, string icclearingcode, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDigitalContract
    {
        public bllDigitalContract(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile DigtalContract(System.Collections.Generic.List<Model.DigitalContract> _DigCont) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile DigtalContractSave(System.Collections.Generic.List<Model.DigitalContract> _DigCont) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDigitalContract(string Clientcode, System.DateTime StartDate, System.DateTime EndDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDigitalContractClient(System.DateTime StartDate, System.DateTime EndDate, string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDigitallySignedReports
    {
        public bllDigitallySignedReports(Model.modUser CurrentUserObj) { }
        public int CheckCommodityFirm() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile CombineDatFilesServ(System.Collections.Generic.List<Model.PDFStatus> pdfStatuslist, string RptLocation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getreportdetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getUserProfDownldLoctn() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDirectClientMaster
    {
        public bllDirectClientMaster(Model.modUser CurrentUserObj) { }
        public string ExProcDirectClientMast(Model.DirectClientMParam vGetProcsDirectclientParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDiectDPmaster(string DPMainString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDirectClientMasterDetails(out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosDirectClientMaster(out string p_OutputType, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosDirectClientMaster(string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetInstitutionalClient(string ClientMainString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetMainClient(string ClientMainString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDirectPayout
    {
        public bllDirectPayout(Model.modUser CurrentUserObj) { }
        public clsZipFile CtclExport(string tcExchange, string tcOperation, int tnchkSuccessflag) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ExportDirectpayout(Model.modDirectPayoutparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile ExportNotionalDemat(Model.modDirectPayoutparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAutobenformula(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBranchCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDirectPayoutddetails(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveDirectpayout(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDistinctValuation
    {
        public bllDistinctValuation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDistinctValuation(out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDistinctValuation(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpDelDistinctValuation(string UpdatingString, string ROWID) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDpMaster
    {
        public bllDpMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetBrokerAccCriteria(string searchCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBrokerDetails(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBrokerDetails(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDiectDPmaster(string DPMainString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDpAccCriteria(string searchCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDpDetails(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDpLookupDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDpMaster(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptiontype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetInternalCode(string InternalCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateBrokerMaster(Model.Paramaters.DpMasterParam vDpMaster, string useraction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateDpMaster(DpMasterParam vDpMaster, string useraction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllDuplicateID
    {
        public bllDuplicateID(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDuplicateID(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDuplicateIDDosFile(int tnAngleselection, int lnEntireBranch, string lcBranchcode, int lnEntireFamily, string lcFamily, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string p_xmlfile, string lctxtfilename, int tncopies, string tcBackend, string lctelnofen, string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllEarlyPayIn
    {
        public bllEarlyPayIn(Model.modUser CurrentUserObj) { }
        public List<clsZipFile> ExportEarlyPayin(string tcXmlfile, string tcDpCode, int tnSpeedeformat, int tnActualpayin, int tnDirectexport, System.DateTime tdExecutiondate, int tnNsdledpm, string tcDepository, int tnTransnet, System.DateTime tdPreviousexecutiondate, bool tlPrincipaltoearlypayin, string tcTransfercriteria, int tnPrefixformat, string tcTransferreasoncode, string tcTransferreason, int tnPhysicaltransfer, int tnEasiformat, int tnDailyscripmaster, System.DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetNotionalfile(string filename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllEffLedgerBal
    {
        public bllEffLedgerBal(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile EffectiveLedgerBal(string ClientCode, int lnSegment, string Segment, System.DateTime TransDate, int lnExportclearbalance, int lnForthadddr, string tcOption, string tcMainstring, int tnEntirecompanies, ref string tcFileName, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllElearning
    {
        public bllElearning(Model.modUser CurrentUserObj) { }
        public object jvforReversalfin(string tcXmlfile, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcDebitac, int tnSebimtfproduct) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllEmailFaxAutomate
    {
        public bllEmailFaxAutomate(Model.modUser CurrentUserObj) { }
        public string ClientEmailFaxSave(System.Collections.Generic.List<Model.EmailFaxAutomateSC> loemailfaxupdate, System.Collections.Generic.List<Model.EmailreportlookupSC> loemailfaxinsert, bool saveupdate, string clientcode, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string[] getEmailButtonEnDe(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getEmailFaxAutomate(string tcMainstringClient) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getEmailFaxAutomateGrid(string tcMainstring, bool DosReport, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, out string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllEmailLogReg
    {
        public bllEmailLogReg(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile dosEmailLogReg(Model.modSMSDetailReportparam vmodSMSDetailReportparam, ref string p_opType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getEmailregister(Model.modSMSDetailReportparam vmodSMSDetailReportparam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllEmployerMaster
    {
        public bllEmployerMaster(Model.modUser CurrentUserObj) { }
        public string ExProcEmpMast(Model.EmployerParam vGetProcEmpParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getEmployer(ref string[] RoleButtonArrey, string tcUseraction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllExcWiseSetupParam
    {
        public bllExcWiseSetupParam(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetExcWiseSetupParam(string ExchangeCode, string Operation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetExcWiseSetupParam(string CExchangeCode, string COperation, string CReinitializedContracton, string CReinitializedBill, string CMainMember, string CMembershipCode, string CAuthorizedSignatory1, string CAuthorizedSignatory2, string CSebiRegistrationNumber, double NServiceTax, double NDeliveryTurnoverTax, double NJobbingTurnoverTax, double NOtherCharges, string CStampOn, double NJobStampCharges, string CCarryForwardTaxes, string CServiceTaxHeader, string CTurnoverJobTaxHeader, string CTurnoverDelTaxHeader, string COtherHeader, string CStampHeader, string CNsdlClientId, string CRoundOffTax, string CFaYear, string CFuturesClearingCode, string CDadLaonRealized, string CNsdlDCcode, string CCDslDpId, string CCDslDpCode, string CBrokerageServTaxIncl, string CClubTrade, string CClubLevel, int NPrefTouse, string CParentBrokerClubTrade, double NDerivativesOtherCharges, double NDerivativesStampCharges, double NFuturesCharges, string COtherChargesInrs, string CStampChargesInrs, string CToChargesInrs, string CCBblDpId, string CEnableAddition, double NDeliveryStampCharges, string CContractBillCombine, string CAutoCreateSeries, string CToChargeOnStkPrem, string CPrintBalance, string CAutoCreateScrip, string CCdslPrincipalAccount, string CNsdlCmBpId, string COtherCmBpId, string CTaxesOnMarketRate, string CAllowCustodianMarkup, string CServiceTaxRegistrationNumber, string CEarlyPayInAccountNumber, string CInternalTerminal, string CIgnoreTaxesOnCloseOut, int NBatId, string CCdslClearingMemberId, double NSttexCashJob, double NSttexCashDel, double NSttexfutJob, string CSttCashDelHeader, string CSttCashJobHeader, string CSttDerJobHeader, string COddlotDelCharge, int NTMinus, string CGlobalMarginSeperate, string CMapInId, string CDirector1, string CDirector2, string CDirector3, string CDirector4, string CDirector5, string CAuthorizedSignatory3, string CAuthorizedSignatory4, double NJobStampOCharges, double NDeliveryStampOCharges, double NFuturesOwnCharges, string CIgnoreBillCharges, double NOptTot, string CBookEqualBrokerage, string CFMCMembership, string CTradingMemberExist, double NCessCharges, int NServTaxOnTurn, int NServTaxOnOthers, string CComplianceOfficer, string CComplianceEmailid, string CComplianceContact, string CExchangeEmailid, DateTime DVerifiedDate, int Nverified, double NVatCharges, string CVatHeader) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllExchOurComparision
    {
        public bllExchOurComparision(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ExchCompareDetails(Model.ExchOurComparisionParam ExchOurComparParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchOurCompareDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllExchangeBooktype
    {
        public bllExchangeBooktype(Model.modUser CurrentUserObj) { }
        public object GetExchangeBooktype(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetExchangeBooktypeDetails(Model.getExchangeBooktype vExchParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetExchComboDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllExchangeMaster
    {
        public bllExchangeMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ExchangeMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public object GetEmployeeMaster(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public object GetExchangeMaster(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetExchangeMasterDetail(Model.getExchangeMast vExchParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetEmpTargetMaster(Model.EmployeeTargetMaster vExchParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllExchangeParameterCkrMkr
    {
        public bllExchangeParameterCkrMkr(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetExchangeParameterCkrMkr(string vExchangecode, ref string mResult) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetExchangeParameterCode(string vCriteria, ref string mResult) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetExchangeParameterCkrMkr(List<Model.getExchangeParameterCheckerMaker> vExchangeParameterCkrMkrList, string vCnvrtFlds_02YN, string vCnvrtFlds_YN20, int naspuniqueid, ref string gMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllExchangeParameterList
    {
        public bllExchangeParameterList(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetExchangeCode(ref string mResult, string tcOptionType, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangeparameterchkmkr(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, string tcBackend, string tcDbfalias, string tcExchangecode, string tcOperation, string OptionCheck) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetExchangeParameter(Model.getExchangeParameterList vExchangeParameterList, ref string gMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllExchangeSpanMargin
    {
        public bllExchangeSpanMargin(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile FrrNowVarmargin(System.DateTime tdIlliquiddate, string tcScripmasterfile, string tcBsebhavcopycsvfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTransactiondateDetails(System.DateTime tdTransactiondate, string Option) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Importspanexchangemargin(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExchSpn, System.DateTime tdTransactiondate, ref string message) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile OddLotconversion(System.Collections.Generic.List<Model.getSettlementMaster> Param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveFrrNowVarmargin(System.DateTime tdTransct, string tcSaveFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.clsZipFile> SaveOddlotconversion(System.Collections.Generic.List<Model.getSettlementMaster> SaveParam, string FileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllFTBrokerageExport
    {
        public bllFTBrokerageExport(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetFTBrokerageExport(DateTime tdStartdate, DateTime tdEnddate, ref string lcBrokerageOutputFilename, int tnProducttype, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllFTDealerMasterExport
    {
        public bllFTDealerMasterExport(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Export(int tnEntireclients, string tcClientcode, int tnIgnoreInternetclients, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFilepath, string tcFilename, System.DateTime tdTodaydate, int tnExportactiveclients, int tnMapclientacrossdealers, string tcExportdatafor, string tcFirmfilter, int tnCntDealermapping, int tnIgnoreprovider, int tnDealerHomapping, string OptionTyp, int tnOnlyFileexport, string tcVersionnumber, int tnOnlymodified, int tncodefilter, out string tcExportPaths) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ExportClientAsianFiles(Model.ClientDealerMappingParamSC mMappingParamSC) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBTSTDetails(Model.ClientDealerMappingParamSC mMappingParamSC) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDealerclmapping(Model.ClientDealerMappingParamSC mMappingParamSC) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFTDealerMasters() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllFTPostionExport
    {
        public bllFTPostionExport(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile SEBIMTFposition(Model.FTPositionExportParam vParam, ref System.Collections.Generic.List<string[]> dataModelCollection, ref System.Collections.Generic.List<string> iList, ref Model.clsZipFile vSingleFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllFTPrefrenceRiskTempMaster
    {
        public bllFTPrefrenceRiskTempMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile CheckConcateString(string ConcateString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFTPrefrenceRiskTempMaster(out System.Collections.Generic.List<string> RoleButton, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFTPrefrenceRiskTempMaster(string tcOptionType, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetFTPrefrenceRiskTempMaster(ModFTPrefRiskTemplate vFTParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllFamilyMaster
    {
        public bllFamilyMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetBlankFamilySegmentActivation() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getfamily(string tcMainString, int tnAngleSelection, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFamilyDetails(System.Nullable<int> vRecordnumber, bool AllRecords, string vFamilyCode, bool IsLoadCountry, string tcOptionType, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getfamilyMasterSearch(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFamilyOtherDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFamilySegmentActivation(string vFamilyCode, int p1) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetFamilyDetails(Model.FullFamilyMaster vFamilyParam, string UserAction, ref string gMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllFinanceDematConfirmation
    {
        public bllFinanceDematConfirmation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Financedigitalclifilter(string tcClientFilter, int tnSortorder, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlyclients, int tnAngleselection, string tcClientnamefilter, string tcDigitalprovider, int tnMergeclientmargin, int tnPrintacctwithouttran, int tnIgnoreinactiveclient, string tcFileLocation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientEmailInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientFDInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularExchange, string tcExchangecode, string tcMainString, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientPrintInformation(string tcClientFilter, int tnSortOrder, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnOnlyClient, int tcAngleSelection, int tnParticularexchange, string tcExchangecode, int tnPrintacctwithouttran, int tnEconfirmFlag, int tnOnlyactiveclients) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFinanceDematConfDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllFinanceScreen
    {
        public bllFinanceScreen(Model.modUser CurrentUserObj) { }
        public clsZipFile getAccounts() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getAccountsAccCriteria(string strQuery) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getClientListDOS(string tcMainstring, FileDetailsFinStatement objFileDetailsFinStatement, FinancialGridFilter objFinancialGridFilter, FinanceFilterCriteria objFinanceFilterCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getClientListDOS(int tnAngleselection, string tcMainstring, Model.FileDetailsFinStatement objFileDetailsFinStatement, Model.FinancialGridFilter objFinancialGridFilter, Model.FinanceFilterCriteria objFinanceFilterCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getClientSubInfo(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcBackend) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getFinalSumAccCriteria(string strQuery) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetFinancialReportNameBll(Model.FinanceFilterCriteria objFinanceFilterCriteria, Model.FinancialGridFilter objFinanceGridCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getFinancialstatement(FinanceFilterCriteria objFinanceFilterCriteria, FinancialGridFilter objFinancialGridFilter, bool IsLedgerTableUsed) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getFinancialstatement(DateTime tdStartdate, DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnIgnorestartdate, int tnIgnoreExchange, int tnParticularexchange, string tcExchangecode, int tnParticularbranch, string tcBranchcode, string tcFirmFilter, int tnEconfirmFlag, int tnPrintacctwithouttran) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getFirmNumbers(string ClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getFirmWithoutCurrent() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getOpeningBalance(int tnAngleselection, Model.FinanceFilterCriteria objFinanceFilterCriteria, string _ClientCode, System.Collections.Generic.List<Model.AllCompanies> listFirmsWithoutCurrent, System.DateTime _StartDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getSelctDetails(string OptName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getSelectionDetails(ref string lcDrColorIndicator, ref string lcCrColorIndicator) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getSelectionDetailsForPrint() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllFirmIntialMarginExposureCalculation
    {
        public bllFirmIntialMarginExposureCalculation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile derpossummary(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnVallan, System.DateTime tdTransactiondate, string tcDbfalias, int tnAngleselection, string tcBackend, int tnOnlyfofa, System.DateTime tdFinancedate, int tnExcludebillspan, bool tlFamily, int tnOnlyviolation, double tnViolationamount, string tcOrderdataby, int tnIgnoresubbroker, int tnClienttrades, int tnFoStocks, int tnMarginstock, string tcSettlementfilter, int tnIlliquidpickup, System.DateTime tdIlliquiddate, int tnAllSms, int tnCorporateCollateralfactor, ref string vXmlFileName, int tnPickupltp, System.DateTime tdMarketdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile DosFONOPLFileCreation(string cZipFileName, string calledFor, int tnCopies, string CompName, string TranDate, string LedgerDate, string Exchange, string OutputFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile OmnenowRisklimitfile(string tcFilepath, string tcDeposxmlfile, string tcVersionnumber, bool tlOmnesysfile, string tcExchangeoperation, int tnIgnoreProvider, ref string tcRiskfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllFirmLvlSecurity
    {
        public bllFirmLvlSecurity(Model.modUser CurrentUserObj) { }
        public clsZipFile getDosInternetTradingvolume(int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnFileType, int tncopies, string tcfilename, int tnStrikepriceplusprem, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getInternetTradingvolume(int tnEntiredates, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcExchangefilter, int tnStrikepriceplusprem, string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMasterLabelidentifier() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string updateMasterlabel(string tcMstLblxmlfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllFoTradeconfirmation
    {
        public bllFoTradeconfirmation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile FoTradeconfirmation(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcTradefile, string tcBooktype, string tcExchangeOperation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllForm10DBVerification
    {
        public bllForm10DBVerification(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetFirmChangeAmountHistory(string FirmNumber, string FinancialYear, string SecondFimrnumber) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFirmMaster(out Model.clsZipFile ScripExcep, string lcException) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string LASClientAutoMarkup(string FirmNumber, string FinancialYear, string SecondFimrnumber) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile VerifyDetails(Model.Form10DBVerificationRequestSC objVerificationReq) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllGlobalCharges
    {
        public bllGlobalCharges(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getChargesMasterGrid() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getChargesUpdateGrid(string lcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetGlobalChargesDetails(System.Nullable<int> RecordNum, bool AllRecords, string lcClientCode, string tcOptionType, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetGlobalChargesUpdate(Model.getglobalcharges vGlobalParm, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllGraphicalRepresentation
    {
        public bllGraphicalRepresentation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getFirmTurnplusbrok(int tnAngleselection, int tnEntireExchange, string tcExchangeCode, int tnEntireBookType, string tcBookTypeCode, int tnStartSettlement, int tnEndSettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, string tcFirmFilter, int tnEntireproduct, string tcProductfilter, int tnTurnonStrike, string tcOptionType, ref string tcXMLFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllGroupMenuRoleUser
    {
        public bllGroupMenuRoleUser(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile AuditProfileDetails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetChatMessage(string tcMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getDisclaimer() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGroupApprovDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGroupDetails(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMenuRoleDetails(string tcGroupID) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getProfileDetails(string Appru, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getUserAprrovDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getUserGroupRoleDetails(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetUserLoginDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GroupAuditRepDetails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GroupProfileReportDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ProfileDetailsUpdate(string lcprofileid, string lcfaillogattempt, string lcpwdlifetime, string lcpwdreusetime, string lcpwdreusemax, string lcpwdlocktime, string lcpwdgracetime, string lcapproved, int lnminpswlength, string lcconcurrentsession, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateInsertGroup(string GroupMenuRole, string lcGroupID, string lcGroupName, string lcProfile, string lcSoftwareType, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdatePasswordExpired(string cConfirmPassword) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateUserApproval(string UserlvlAppro, string tcOptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile UserAuditRepDeatails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UserDetailsUpdate(string lcUserID, string lcUserName, string lcDepartment, string lcPassExpired, string lcPassword, string lcGroupID, string lcLock, string lcBranch, string lcPSID, string lcEmailID, string lcLoginStatus, string lcUserIDStatus, string ldFromDate, string ldToDate, string lcProfileName, string UserAction, string lcFirm, double lnMobile, string lcDormant, string ldDormantdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile UserLoginRepDetails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile UserReportDeatails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllHirerchymaster
    {
        public bllHirerchymaster(Model.modUser CurrentUserObj) { }
        public string AddHirerchyMaster(Model.ModHirerchyMaster param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetHierarchyDetails(System.Nullable<int> vRecordnumber, bool AllRecords, string OptionType, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetHirerchyDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetStateAccDetails(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, string tcOptionName, ref int count, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetStateGstAccDet(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile HierarchyExcelDet(string tcSearchKey, string tcsubstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveStateGstAcc(Model.modStateGstAcc param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllHoldingStatement
    {
        public bllHoldingStatement(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile DematTransactionReconciliation(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, string tcDematfilter, string Option) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetHoldingStatementDetails(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, string tcScripfilter, int tnIncludenotionalentries, int tnAngleSelection, string tcClientfilter, int tnchkIncomplete, string lcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllHolidayMaster
    {
        public bllHolidayMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetHoliday(int? RecordNum, bool AllRecords, string cALLEDfOR, string OptionName, ref int count, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getHolidayDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetHoliday(System.DateTime HoliDate, string HoliDesc, string HoliMarket, string UserAction, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllIBTLookup
    {
        public bllIBTLookup(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetIBTLookup() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateIBT(Model.ScIBTLookup vIBT) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllISINMaster
    {
        public bllISINMaster(Model.modUser CurrentUserObj) { }
        public string ExProcISINMast(Model.ISINMasterParam vGetProcISINMasterParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Getcompanylisttbl(int tnAngleselection, string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosISINMaster(string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetISINMasterDetails(string tcMainstring, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllIVRMaster
    {
        public bllIVRMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetIvrMasterDetails(string tcCommodityFirmFilter, ref string tcOutputFile, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllImportBankMICR
    {
        public bllImportBankMICR(Model.modUser CurrentUserObj) { }
        public string GetImportHairCut(string tcFilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllImportDPCDetails
    {
        public bllImportDPCDetails(Model.modUser CurrentUserObj) { }
        public string GetImportDPCDetails(string tcFilename, string tcOptionName, string tcExch, System.DateTime tdDateTime, ref Model.clsZipFile BadFile, string tcMainFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllImportExchange
    {
        public bllImportExchange(Model.modUser CurrentUserObj) { }
        public string BFTrans(string Exch, string GroupCode, int Vallan, double PrevSett, int nMethodType, int UseIntCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile FileImpExpstat(int tnTrandatechk, System.DateTime tdStartdate, System.DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.clsZipFile> focloseout(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listFoclose, System.DateTime Dtransaction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile GetCALTATRAContract(List<ExchSpanMarginSC> lstCALTATRAContract) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCloseOutTranDate(System.DateTime tdTransactiondate, string OptionName, out System.Collections.Generic.List<Model.ModSettleExchMast> _clientList) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetExchangeDetails(string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.clsZipFile> getExpoDemattrans(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem, ref string WarningMsg) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getImportExchangeTransdate(System.DateTime tdTransactiondate, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.clsZipFile> getPledgeSetup(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem, string OptionName, ref string WarningMsg) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ImportBenTransction(System.DateTime tdTransDate, System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ImportExchange(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName, out string stErrorMsg) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ImportExposureMargin(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, System.DateTime tdTransactiondate, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ImportIlliquid(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName, System.DateTime dtTransaction, out string stErrorMsg) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ImportNavDetails(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName, out string stErrorMsg) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ImportPoolTransction(System.DateTime tdTransDate, System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ImportSettleMast(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string prodCodeUpdate(string lcExch, string lcGroupCode, string lcVallan, string lcOperation, string lcNewFile, int lnFileType, string OptionName, string lcmainfilename, string lcGroupName, System.DateTime tdTranDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile TerminalUpdate(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllImportHairCut
    {
        public bllImportHairCut(Model.modUser CurrentUserObj) { }
        public string CheckTradeRole(string strRoleName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Exportpaymentreverse(string tcPaymentfile, string tcDebitAc, string tcJvseriescode, string tcReceiptseriescode, System.DateTime tdTransactiondate, System.DateTime tdJvdate, string tcJvnarrationcode, string tcJvnarration1, string tcJvnarration2, string tcJvnarration3, string tcJvnarration4, System.DateTime tdRecdate, string tcRecNarrationcode, string tcRecnarration1, string tcRecnarration2, string tcRecnarration3, string tcRecnarration4) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Ftodinvar(string tcFilename, string tcOperation, double tnAddpercentage, int tnAddVarToCurrent) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getARBDLConversion(string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcFiletoimport, System.DateTime tdPayoutDate, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public List<Model.clsZipFile> getArbitrageClients(int tnAngleSelection, System.DateTime tdCloseoutdate, string tcFohavingfilter, string tcExchangecode, string tcBooktypecode, int tnSettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBenInformation(System.DateTime tdBenStkDate, int tnAngleSelection, string tcFiletoimport, int tnBenexchange, string tcFirmfilter, string vOptionType, string tcExchange, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public List<Model.clsZipFile> getClearingMembers(int tnSimplymergefile, System.DateTime tdCloseoutdate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcPs03file, string tcPs04file) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDpDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangeMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExtBankFileInterface(string tcFilename, string tcSeries, string tcBankcode, string tcExchange, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, int tnAngleselection, int tnIgnoreThirdpartychq, string tcFiletype, string tcBanktype, int tnProductcode, string tcFiletoimport, ref Model.clsZipFile vFileDetail, string tcMainFilename, int tnAccountnumberpluscode, int tnPurpose) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getFirmMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getFOBanScripExport(string tcMarketfile, string tcBannedfile, string tcOperation, System.DateTime tdTransactiondate, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getImportEKYC(Model.getEKYCImport vgetEKYCImport, string tcModified, string tcCalledFrom) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetImportHairCut(string tcFilename, string tcExchange, DateTime tdTransactionDate, int tnImpTZScrip, string lcmainfilename, int tnApprovedScrip, int tnmutualver, int inapplytopledgescrips) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getImpotSpiceReversal(string tcFilename, string tcOptionType, string tcExchange, string tcOperation, string tcSegmentPer, long tnSpanShot, DateTime tdTransDt) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetMasterDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMemberShipCode(string tcExchange, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNSEPrnFile(string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, string tcFiletype, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcCdslFiletoimport, string tcNsdlFiletoImport, ref Model.clsZipFile vFileDetail, System.DateTime tdPayoutdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNSESqOffConversion(string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, ref string tcFileimport, ref Model.clsZipFile vFileDetail, int tnIgnoreStt) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getPOARegistration(string tcExchange, string tcDpId, string tcPOAId, string tcSpicePOAFile, ref Model.clsZipFile vFileDetail, string tcOptionType, string tcDDPIclient) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getRCBCLMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getRCBDLConversion(string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcFiletoimport, ref Model.clsZipFile vFileDetail, System.DateTime tdPayoutdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSeriesBankDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Omnenowderivativesbanned(string tcMarketfile, string tcBannedfile, string tcOperation, ref string tcBannedscrips, System.DateTime tdTransactiondate, ref string tcUnbannedscrips, bool tlOmnesysfile, string tcExchangecode, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ReversePaymentdet(string tcPaymentfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateReversalPayReq(string tcPaymentreversal) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllImportMarginStatement
    {
        public bllImportMarginStatement(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetCALTATRAContract(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcScripmasterfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangeDetails(string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetImportMarginStatement(string tcFilename, string tcOptionName, System.DateTime tdTransactionDate, System.Collections.Generic.List<Model.GetMarRiskMonitor> lstMarginOption, string tdBenDPID, string strSegment, string strExchange, int iIsMutual, string lcmainfilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getImportPinDtls(string tcFilename, string tcOptionName, string lcmainfilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetOpenPositionLimit(string tcOptionName, string tcTransDate, string tcExchange, string tcFilename, string tcFileName1, string tcFileName2) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile InsertDebarredEntiry(string tcFilename, string tcOptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllImportPcMargin
    {
        public bllImportPcMargin(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getExchDetails(System.DateTime tdTrandate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGridData(string Exchange, string Operator, System.DateTime tdTransactiondate, short tnAngleSelection, int tnApplyreversemargin, ref string CsvFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public bool SaveImportpcmargin(System.Collections.Generic.List<Model.ModImportPcMargin> Exchlist, string tcFileName, System.DateTime tdTrandate, ref Model.clsZipFile mcCollatfile, ref Model.clsZipFile mcSpanlevied) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllImportPhysicalClient
    {
        public bllImportPhysicalClient(Model.modUser CurrentUserObj) { }
        public List<Model.clsZipFile> Bankmapping(string tcFilename, string tcFirmnumber, string tcOdinResponsefile, int tnIncludedormant, string tcFormOption, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlymodified) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getFirmforODIN() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetImportPhysicalClient(string tcFilename, string tcfirmname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOdin2faexport(string tcFirmnumber, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnVendornumber, int tnLoginLevel) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOdinwebcontactlist(string tcfirmnumber, string tcContactfile, string tcBlankemailaddress, string tcBlankmobilenumber, DateTime tdDateofbirth, int tnEntiredate, DateTime tdStartdate, DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllInsertStockTransfer
    {
        public bllInsertStockTransfer(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getInsertStockDetails(Model.InsertStockTransferparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveInsertStockDetails(System.Collections.Generic.List<Model.InsertStockDetails> lstInsertStockDetails, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listallocategrid, Model.InsertStockTransferparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllInspOfBooks
    {
        public bllInspOfBooks(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientDetails(int tnRowHandle, string tcClientCode, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientDetails(System.DateTime FromDate, System.DateTime ToDate, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllInstitutionalsumm
    {
        public bllInstitutionalsumm(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Checkinstclient(string tcclientcode, string tcExch, string tcFamilyfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ExContractPrint(System.Collections.Generic.List<Model.Institutionalsumm> _ListContract, System.DateTime tdTrandate, int tnInstrateupdate, string tcOutput, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcScripfilter, int tnPrintbouncedcontract, string tcClientfilter, int tnOnlyfailures, int tnSortorder, int tnNewFormat, int tnUseStrikeprice, string tcOptionname, ref string lcXmlFile, bool tblasttradedt, int tnNoofCopies, int tnGSTContract, string tcBuysellindicator, int tnEnableclearcorp, int tnentireproduct, int tnproductcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ExecuteProcFoRestoremarket(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, string tcBuySell, int tninstitutionmarker, double tnStrikePrice, string tcOptiontype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ExProcCashRestoremarket(string tcExchcode, string tcBooktype, string tcBooktypecode, int tnVallan, string tcClientcode, string tcScripcode, string tcBuySell, int tninstitutionlot, int tninstitutionmarker, int tnBlockdeal, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ExProcCashTurnbrok(string tcExchcode, string tcBooktype, string tcBooktypecode, int tnVallan, System.DateTime tdTrandate, int tnOptionpremiumcheck, int tnIgnorecustodiantrad, int tnManualoverride, int tnOnlyInst, int tnOnlyFamily, string tcStartfamily, int tnOnlyClient, string tcStartClient, int tnOnlyScrip, string tcStartscrip, int tnInstitutionalmarket, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ExProcDataUpdation(string tcfilename, string tcExchcode, string tcgroupcode, int tnvallan, System.DateTime tdSaudadate, string tcScripcode, string tcScripname, string tcBuysell, string tcSaudatype, string tcOperation, int tnProduct, int tnSubProduct, string tcOldClientid, int tnBlockdeal, int tnAllturnbrokY, System.Collections.Generic.List<Model.OrderTradeDet> mCashrestlist, bool tbCashsegment, int tnOldinstmrk, bool tbRunTurnoverBrokerage, bool tbTurnAutoreinitialize, string tcClearexchcode, string tcClearbooktypecode, string tcClearbooktype, int tnClearvallan) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ExProcinstunmark(System.Collections.Generic.List<Model.Institutionalsumm> mTradeList) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ExProcTurnbrokrestoremktproc(string tcOption, string tcxmlfile, System.DateTime tdTrandate, int tnOptionpremiumcheck, int tnIgnorecustodiantrad, int tnManualoverride, int tnOnlyInst, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBatch() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBlockOmgeoCl(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdtrandate, string tcExchangeOperation, ref string tcBlockOmgeo, ref Model.clsZipFile vFileDetail, int tnBlockfile, int tnMenuUniqueID, string tcCashsettlementfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBse6a7afile(string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdtrandate, string tcExchangeOperation, string tcOddlotbooktypecode, int tnOddlotsettlement, string tcResponsefile, out string tcBSE6a7afile, out Model.clsZipFile vFileDetail, bool IsZoomCall, string[] tcZoomMenuDetails, string tcT1booktypecode, int tnT1Settlement, string tcOddlotT1booktypecode, int tnT1OddlotSettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBulkbrokeragedet(string tcXmlfilename, double tnBrokerage, string tcBroktype, string tcOptionname, string tcBrokcode, System.DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public List<string> getCheckrole(string tcInstrole, string tcContractrole) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientlist() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public int GetContractCancel(System.Collections.Generic.List<Model.Institutionalsumm> mcontractCancelled, int tnZoomMenuUniqueID) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCumuClienttraddet(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstmark, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Getcustmrkup(string tcClientfilter, System.DateTime tdTransactiondate, string tcCashclientfilter, string tcTrantype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Getdefaultdownload() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFilepath(string tcfinancialyear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFirmbehaviour() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGstvalues(string tcClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getinstfamily(string tcExchgroupvallan, System.DateTime tdTransactiondate, string tcFamily, string lcOption, string lcClientlistoption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getInstitutionalsumm(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, System.DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetInstnetrate(string tcExchangecode, string tcBooktypecode, string tcNewClientCode, string tcScripCode, string tcBuySell, double tnMarket, int tnQuantity, System.DateTime tdtrandate, int tnProduct) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getLotbrok(string tcXmlfile, double tnBrokerageamount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetOmgeoBreak(string tcExchangecode, string tcBookType, string tcBooktypecode, int tnSettlement, System.DateTime TdTrandate, string tcFilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetOmgeolevelrecdetails(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getorderandtrade(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstMark, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, int tnProductcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getorderwisedet(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcClientCode, string tcScripCode, int tnBlockdeal, int tnInstitutionallot, string tcBuySell, double tnStrikeprice, string tcOptiontype, bool tbCashSegment, string tcMenuOptiontype, out string tcXMLFileName, int tnProductcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getProduct() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSTClient(string tcCashsettlementfilter, string tcExCashsettlementfilter, string tcClientfilter, System.DateTime tdTransactiondate, string tcFileformat, int tnBatchno, string tcExportforprovider, string tcfilepathforFT, string tcfilepathforNSDL, string tcfilepathforNSEIT, bool tbCashsegment, System.Collections.Generic.List<Model.Institutionalsumm> mlist, ref int tnFTcount, ref int tnNSDLcount, ref int tnNSEITcount, ref Model.clsZipFile tcFTfilename, ref Model.clsZipFile tcNSDLfilename, ref Model.clsZipFile tcNSEITfilename, int tnSinglestp, int tnNewformat) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setLotbrok(string tcXmlfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateBulkbrokerage(string tcXmlfilename, System.DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateOmgeoblock(System.Collections.Generic.List<Model.Institutionalsumm> mList, System.DateTime tdTransactionDate, int tnMenuUniqueID) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdtCustMrksum(string tcFilename, string tcSaudaType, System.DateTime TdTrandate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllInstrumentCharges
    {
        public bllInstrumentCharges(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetIntruCharge(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, ref int vCount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LoadExchInstru() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveInstrumentDetails(Model.modInstruChargesParam modInstruCharge, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllInstrumentMaster
    {
        public bllInstrumentMaster(Model.modUser CurrentUserObj) { }
        public string ExProcInstrumentMast(Model.InstrumentMaterParam vGetProcsInstruMastParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getChequeBounceBoxMaster(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosInstMast(string tcfilename, int tncopies, int tnFileType, string tcFirmname, out string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getHSNDetails(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getInstrumentDetails(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertHSNDetails(double nHSNCode, double nSACCode, double nCGSTPercent, double nSGSTPercent, double nIGSTPercent, double nUGSTPercent, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertUpdateChqBox(string cboxseries, int nboxfull, int ntotalentriesallowed, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllInstutionalXLSConfirmation
    {
        public bllInstutionalXLSConfirmation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getFIIXLSFamilyMaster(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.clsZipFile> Instexcelreport(System.Collections.Generic.List<Model.getFIIXLSClientDetail> vFIISelected, System.DateTime tdTransactiondate, int tnAnglselection, string tcContractselfilter, string tcFamilyfilter, string tcCashclientfilter, string tcfoclientfilter, string tcFromEmailId, string tcSubject, string tcEmailBody, bool tlSendMail, bool ClubExcel, string tcToEmailId) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile InstXLSGetClient(string tcClientFilter, System.DateTime tdTransactiondate, int tnAnglselection, string tcContractselfilter, string tcCashclientfilter, string tcfoclientfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllInterSettlementTransfer
    {
        public bllInterSettlementTransfer(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetExchanges() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllInterestRate
    {
        public bllInterestRate(Model.modUser CurrentUserObj) { }
        public string UpdateInterestRate(string tcFilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllInternalCloseOut
    {
        public bllInternalCloseOut(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getInternalCloseOutDetails(Model.modInternalCloseOutparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveinternalCloseOut(System.Collections.Generic.List<Model.InternalCloseOutDetails> listinternalCloseOut, Model.modInternalCloseOutparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllIntersettlementOrder
    {
        public bllIntersettlementOrder(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getInterSettleDelivery(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreArstatus, System.DateTime tdExecutiondate, string tcDepository, int tnAcrossExchange) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Intersettlementinstruction(string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdExecutiondate, string tcDematLesssettlementfilter, int tnCdslGrossPayin, int tnNsdlGrosspayin, int tnBenTransfer, int tnPoaTransfer) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllIntialMarginStatement
    {
        public bllIntialMarginStatement(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientList(int _Angleselection, string _Ordercriteria, string _Fostring, string _StartClientCode, string _EndClientCode, string _StartClientName, string _EndClientName, string _ClientFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosInitialmargin(Model.InitialMarginParam tcInitialMarginParam, string tcfilename, int tncopies, int tnFileType, string OptionTyp, ref string p_OutputType, int p6) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchProductDetails(System.DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LoadIntiakMarginGrid(Model.InitialMarginParam tcInitialMarginParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllIntraDayPayout
    {
        public bllIntraDayPayout(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetBankChqDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetIntraDayPayRelease(string tcClientcode, string tcFormStatus) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetIntraDayVerification() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string IntraDaySave(string _XmlDocument, ref int tnBatchNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ProcessFilePayImport(string FileName, System.DateTime tdVoucherDate, string tcExchangeCode, ref string Directrypath) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllIntroducerMaster
    {
        public bllIntroducerMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetIntroducerMaster(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, out int vCount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetIntroducerMaster(Model.FullIntroducerMaster vIntroducerParam, string UserAction, ref string gMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllInvestorGroupMaster
    {
        public bllInvestorGroupMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getInvestorDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetInvestorGroup(out int count, out System.Collections.Generic.List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile GetInvestorGroup(int? RecordNum, bool AllRecords, string tcOptionType, out int count, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetInvestorGroup(string InvestorGroupID, string InvestorGroupName, string Address, string City, int Pincode, string State, string Country, string Telephone, string Fax, string EmailID, string PanGir, string Mobile, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllJournalRegister
    {
        public bllJournalRegister(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDosReportJournalvoucher(string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getJournalRegister(string tcOptionType, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getJournalvoucherRefresh(string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getJVSeries(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllJournalVoucher
    {
        public bllJournalVoucher(Model.modUser CurrentUserObj) { }
        public int FillTotalParam() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ReinitializeJournalVoucher(string VoucherType, string tnReInitilization) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllKRADetails
    {
        public bllKRADetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getKRALookup() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllLDClassLibrary
    {
        public bllLDClassLibrary(Model.modUser CurrentUserObj) { }
        public string CommonRolesDetails(string RoleButton, string AddRole, string EditRole, ref string[] DeleteRole) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string DeleteLayout(Model.LetterLayout layout) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string DeleteLayout(string layout) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile DownloadFileBll(string FileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void DuplClientChqNo(string CashBank, string ChequeNo, string VoucherNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void DuplicateChequeNo(string CashBank, string ChequeNo, string VoucherNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ExecuteGetLayout(string reportCode, string reportName, string cSoftwaretype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ExecuteGetLayoutLetter(string reportCode, string reportName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile FiletoClszip(string mZipFileLocation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getAdvanceSelection() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.getFirmTurnplusbrok> getChartData(string vFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getDepository(string Dpcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetExchangeDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getExchfilename(string tcExchange, System.DateTime tdTransactiondate, string tcFileType, string tcBooktypecode, string tcBankcode, string tcBankfileformat, int tnSettlement, out string tcFileFormat) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFirmDetailsBll(out string p_Error, out string p_DllVersion, out string ReportURI, out string ChatURI, out string tcBrokerName, out string RegAdd1, out string RegAdd2, out string RegAdd3, out string CorrAdd1, out string CorrAdd2, out string CorrAdd3, out bool DuplexEnable, out bool MultiLogin, out int NetTCPPort) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getKycDoc(string ClientCode, string FileType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public byte[] GetLayoutStream(string reportCode, string reportName, string cSoftwaretype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetLayoutStreamLetter(string reportCode, string reportName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetNewVersionNo(string vApplicationName, string vVersionFolderName, string DevDllVer, string vCurrentVersionNo, out string vVersionZipName, out int vNoOfFilesInZip) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public object getPrintingChargesMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getprintingchrgdet(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcCgstchargecode, string tcSgstchargecode, string tcIgstchargecode, string tcUgstchargecode, string tcExchangecode, string tcBooktypecode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<string> GetRolesDetails(string AddRole, string EditRole, string DeleteRole) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public byte[] getSampleFiles(string cFileType, string cInternalFileFormat) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getstockexhcangecode(string tcOperationtype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public object getSubFinClientlisttable(System.DateTime tdStartDate, System.DateTime tdEndDate, string tcClientCode, string tcClientcodefilter, System.Collections.Generic.List<Model.getSubFinClientlisttable> lstCliImp, string PreFinancialYear, string tcProductfilter, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, string lcDownloadDir) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public byte[] GetVoucherSignature(string vVoucherNO) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertEmailLog(string filePath, string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertPrintingCharges(string tcClientCode, string tcReportCode, System.DateTime tdDateofPrint, int tnNoofCopies) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void Logout(string cOperator) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void OptionHistory(string MainMenu, string MenuName, int nAspUniqueid, string p3, string p4, string p5, int p6, bool p7, int p8) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void OptionHistoryBase(string vMenuName, string vState) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveDefSetting(Model.LayoutSC mParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveLaoyout(string path) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveLaoyoutGrid(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveMailBody(string MailBody, string reportCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Sebiblocknewpurchase(string tcFirmfilter, string lcXmlFileName, string OptionName, int tnIgnoreprovider, System.DateTime tdFinancedate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateLayout(string path) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile updateprintingchqdet(string tcxmlfilename, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, string tcExchcode, string tcBooktype, string tcCgstchargecode, string tcSgstchargecode, string tcIgstchargecode, string tcUgstchargecode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMakerChecker
    {
        public bllMakerChecker(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile PaymentCheckerMaker(System.DateTime tdEffectiveDate, System.DateTime tdLastDate, int IncludeFO, int ThisrPartyCheque, string OptioName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string PaymentCheckerMakerDelete(string[] p0) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string PaymentMakerCheckerSave(string FileName, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMakerCheckerClearance
    {
        public bllMakerCheckerClearance(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getJVCheckerMakerData(Model.modMakerCheckerClearanceparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertMakerChecker(int indeleteanswer, string icjvdetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMarRiskMonitor
    {
        public bllMarRiskMonitor(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile CreateTable() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile GetDates(DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public DataSet GetMarginMonitorDates(DateTime tdStartDate, DateTime tdEndDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile MarginFundingriskfactor(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string lcXmlFileName, string tcFinancialyear, string OptionType, int tnFuturereceipt, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, int tnTransfermodeclearance, int tnIgnoreAdhoc, ref string p_Error, ref Model.clsZipFile ExpFileDet, bool tlCallingfromDashBoard, string tcClientcode, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, ref string lcExpXmlFileName, int tnIgnoreCashVarmargin, int tnExcludeSebimtfledgerbalance) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMarginMoney
    {
        public bllMarginMoney(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetExchangeDetails(System.DateTime ldTranDate, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangefilename(System.Collections.Generic.List<Model.getExchangemaster> lolist, System.DateTime tdTransactiondate, string tcFileType, string tcBooktypecode, string tcBankcode, string tcBankfileformat) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public bool globalmarginsave(System.DateTime tdTransactiondate, string tcXmlmarginfile, string tcMarginbreakupXmlfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile globalposmargincalc(System.DateTime tdMarketdate, int tnDatasessionid, string tcNsefocode, string tcMcxcurcode, string tcNsecurcode, string tcBsefocode, System.DateTime tdIllstartdate, System.DateTime tdTransactiondate, System.DateTime tdFinancedate, int tnSettlement, string tcBackend, int tnBenstocks, int tnLasPoastock, System.DateTime tdPoadate, System.DateTime tdBentopooldate, System.DateTime tdBentopoolenddate, string tcXmlmarginfile, int tnEnablerules, string tcFilepath, int tnPoamovement, string tcMcxfocode, int tnEntireclients, string tcBsecurcode, int tnClearbalance, int tnMasterstockposition, int tnBentopoolactualcr, System.DateTime tdMtmfinancedate, string tcMcxcomexchange, string tcNcdexcomexchange, string tcNmceexchange, int tnApplybouncedebit, System.DateTime tdMargincrdate, ref string CsvFileName, ref Model.clsZipFile mPOAStock, ref Model.clsZipFile mCollateralII, ref Model.clsZipFile mBentoClient, ref Model.clsZipFile mCollateral, ref Model.clsZipFile mDemat, ref string vXmlFileName, int tnIgnorespan, int tnFamilymargincredit, int tnPersonalpoastocks, int tnExcludecashmargin, System.DateTime tdMargincr1date, int tnNetMtmcredit, int tnExcludeSebimtf, string tcIcexexchangecode, System.DateTime tdTplus1date, int tnApplyCommoditylogic, string tcBsecomexchange, string tcNsecomexchange, int tnIgnorecusaaccount, string tcBsecashexchange, string tcNsecashexchange, int tnPledgeinvocation, System.DateTime tdMtmplus2financedate, int tnIncludet1credit, System.DateTime tdTranminus2date, System.DateTime tdTranminus1date, System.DateTime tdTranminus3date, int tnFullEarlypayincredit, int tnExcludefomargin, int tnIgnoremarginbenefit) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Margin(string tdTransactiondate, int tnEntireclients, ref string NcdxHeader, ref string tcXmlmarginfile, ref string Icexheader, ref string NmceHeader, System.Collections.Generic.List<Model.getExchangemaster> loExchGrd) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile marginexport(string tcMtmrepxmlfile, string tcNsefoxmlfile, string tcNsecurxmlfile, string tcMcxcurxmlfile, string tcBsefxmlfile, string tcMcxfoxmlfile, string tcNsemarginfile, string tcNsecurmarginfile, string tcMcxcurmarginfile, string tcBsefmarginfile, string tcNseexchange, string tcNsecurexchange, string tcMcxcurexchange, string tcBsefexchange, System.DateTime tdTransactiondate, string tcMcxcapexchange, string tcMcxcapmarginfile, int tnDatasessionid, string tcFilepath, string tcBackend, string tcBsecurxmlfile, string tcBsecurcode, string tcBsecurmarginfile, string tcMcxcomexchange, string tcMcxcommarginfile, string tcMcxcomxmlfile, string tcNcdexexchange, string tcNcdexmarginfile, string tcNcdexxmlfile, string tcNmceexchange, string tcNmceexchangefile, string tcNmcexmlfile, string NcdxHeader, string tcIcexexchange, string tcIcexexchangefile, string Icexheader, string NmceHeader, int tnEntireclients, int tnSettlement, int tnIncludecollformtm, string tcNsecomexchange, string tcNsecomexchangefile, string tcBsecomexchange, string tcBsecomexchangefile, string tcNsecashexchange, string tcNsecashexchangefile, string tcBsecashexchange, string tcBsecashexchangefile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMarginStatus
    {
        public bllMarginStatus(Model.modUser CurrentUserObj) { }
        public System.Collections.Generic.List<string> GetDataMarginexcircallPDF(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, string reportTypeName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnIgnorecusaaccount, System.DateTime tdBentopoolenddate, int tnIncludelasclientstock, int tnSegment, int tnPersonalvalfactor, int tnUseAgreementNumber) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetMarginEmailDetails(System.DateTime tdTransDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile Marginclientdigitallist(System.DateTime tdTransactiondate, System.DateTime tdTranlessdate, int tnAngleselection, int tnDatasessionid, string tcClientfilter, string tcClientnamefilter, int tnExcludeeconfirm, string tcDigitalprovider, string tcFilepath, string ExistingZipFileName, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, System.DateTime tdVardate, int tnSegment) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile MarginClientList(System.DateTime tdTodaydate, System.DateTime tdTranlessdate, int tnAngleNumber, string tcClientfilter, string tcClientNameFilter, int tnExcludeeconfirm, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, System.DateTime tdVardate, int tnSegment, ref int dataSessionId) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Margincsvexport(int tnDatasessionid, string tcBackend, System.DateTime tdEnddate, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, System.DateTime tdMarketdate, System.DateTime tdVardate, string tcFilepath, ref string tcCsvfile, int tnScripvarmargin) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Marginexcircall(int tnLatestcircular, System.DateTime tdEnddate, string tcMainstring, string tcSubstring, string tcClispecfilter, System.DateTime tdTodaydate, System.DateTime tdBentopooldate, int tnAngleselection, string tcClientfilter, int tnIncludePoastocks, int tnScripvarmargin, int tnPersonalstocks, System.DateTime tdT1receiptsdate, int tnClearbalance, int tnEntireexchange, string tcExchangetype, System.DateTime tdMarketdate, System.DateTime tdVardate, int tnMasterstock, string tcClientNameFilter, int tnExcludeeconfirm, string FileMiddleName, int tnCustomreport, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tnBenToPoolActual, int tnIgnorecusaaccount, System.DateTime tdBentopoolenddate, int tnIncludelasclientstock, ref System.Collections.Generic.List<string> vXmlFileName, ref Model.clsZipFile ClientDet, ref string loCompanyDetails, int tnSegment, int tnPersonalvalfactor, int tnUseAgreementNumber) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile MarginStatusDeclarationDet(ref string DownLoadLocation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMarketRate
    {
        public bllMarketRate(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getMarketRate(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcScripfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile RefreshMisMarketRateSc(out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SaveMarketRate(System.Collections.Generic.List<Model.NBFCValData> lstMisMarketRateData) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMastDetSynchronization
    {
        public bllMastDetSynchronization(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getFirm() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.modMastDetSynch GetSynchDetails(string tcCompFilter, int tcncliadddet, int tcncliuccdet, int tcncliemaildet, int tcncliuserdeffield, int tcnclicontropt, int tcncliremissierdet) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMasterCreation
    {
        public bllMasterCreation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientCount(System.Nullable<int> CurrentRecord, bool AllRecords, ref int Count) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientMaster(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMasterFileTransmission
    {
        public bllMasterFileTransmission(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetMasterFileTransmissionUpdate(Model.MasterFileTransmissionPara vMasterFileTransmissionPara) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMaxPosLmt
    {
        public bllMaxPosLmt(Model.modUser CurrentUserObj) { }
        public System.Collections.Generic.List<Model.clsZipFile> Offlinenettoonline(Model.FTMobileTrading _Ftmobiletrading, string tcFirmfilter, ref Model.clsZipFile lozip, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcVersioncontrol, int tnConverttoonline, int tnOnlymodified, int tcTempid, string tcFilename, int tcTempid2, int tcTempid3) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string TransferMaxPosLmt(string tcFileName, string tcFirm) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMenuLvlSecurity
    {
        public bllMenuLvlSecurity(Model.modUser CurrentUserObj) { }
        public string ExProcMenuLvlSec(byte[] RoleList, string UserAction, string lcUsername, string lcPassword, string lcConfPassword, string lcProfile, string icpasswordexpire, string iclocked, string icadmin, string lcResetPass, string lcMobile, string lcEmailId) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getBackImgColr(out string mBackground, out string mForeground, out byte[] vWallpaper, out byte[] MyLogo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMenuDetaila(bool tilemasterForm) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getRoleGridDetails(string lcRole, string OpType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getUserDetails(string lcRole) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateInsertMenus(string UserMenu, string lcoperatorName, string lcFirm, string OptionType, string tcoptionname, int allowclient, int allowusr2save, int regloginno, string regedno, string deviceinfo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateMenusTiles(string tcXmlfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateTilesThm(System.Collections.Generic.Dictionary<string, byte[]> _Param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMilesSoftwareExport
    {
        public bllMilesSoftwareExport(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientListTable(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter, int tnOnlynbfc) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPortfolioexport(System.DateTime tdStartDate, System.DateTime tdEndDate, string tcClientFilter, string tcSegment, int tnAngleSelection, bool ShowDataGrid, int tnEntireProduct, string tcProduct, int tnTerminalExport, ref Model.clsZipFile _FileExport, int tnOnlynbfc, int tnEntirebranch, string tcBranchfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPortfolioexport(out Model.clsZipFile _FileExport, System.DateTime tdStartDate, System.DateTime tdEndDate, string tcClientFilter, string tcSegment, int tnAngleSelection, bool ShowDataGrid, int tnEntireProduct, string tcProduct, int tnTerminalExport, int tnOnlynbfc, int tnEntirebranch, string tcBranchfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPortfolioProduct() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMutualFund
    {
        public bllMutualFund(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getMutFundNotRegister() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllMutualTradesUpload
    {
        public bllMutualTradesUpload(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getExchangeBooktypeDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMutualTrades(string tcFirmnumber, System.Collections.Generic.List<Model.getSettlementMaster> _objSelectionDetail, System.DateTime ldTransactiondate, string tcImportFile, string tcRedmptionFile, int lnProvisiontrade, int lnallotmenttrade) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNBFCPoaClientSlipBMast
    {
        public bllNBFCPoaClientSlipBMast(Model.modUser CurrentUserObj) { }
        public string ExProcNbfcpoaSlipMast(getNBFCpoaslipParam vGetProcsNbfcpoaParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientMaster(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNBFCPoaClientSlipBookMaster(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNBFCValuation
    {
        public bllNBFCValuation(Model.modUser CurrentUserObj) { }
        public clsZipFile ExportSEBIMTFDetails(int tnProductcode, string tcProducttype, DateTime tdTransactiondate, string tcOperation, string tcXmlFilename, double tnTotalfundsrequired, string tcBuyExchangecode, string tcBuyBooktypecode, int tnBuySettlement, string tcSecOperation, string tcBuySecExchangecode, string tcBuySecBooktypecode, int tnBuySecSettlement, DateTime tdMarketdate, int tnApplyelmrate, int tnNewformat, DateTime tdFinancedate, ref Model.clsZipFile loGrid, DateTime tdFinanceplusdate, int tnIncluderepledgestocks, int tnActualLedgermethod, string tcSqExchangecode, string tcSqBooktypecode, int tnSqSettlement, int tnIgnorePrevioustrades, DateTime tdPreviousdate, int tnPartialsquareoff, int tnUseAgreementnumber, string tcT1Booktypecode, int tnT1Settlement, string tcT1SqBooktypecode, int tnT1SqSettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getProductMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getSEBIMTFDetails(int tnProductcode, string tcProducttype, DateTime tdTransactiondate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcSecExchangecode, string tcSecBooktypecode, int tnSecSettlement, string tcBuyExchangecode, string tcBuyBooktypecode, int tnBuySettlement, string tcSecBuyExchangecode, string tcSecBuyBooktypecode, int tnSecBuySettlement, int tnIgnorePrevioustrades, DateTime tdPreviousdate, int tnPartialsquareoff, string tcT1Booktypecode, int tnT1Settlement, string tcT1SqBooktypecode, int tnT1SqSettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSebiMtfSqrOff(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, System.DateTime tdLedgerdate, int tnOnlyproductcr, string OptionName, int tnMtfvalfactor, double tnManualvalfactor, System.DateTime tdPreviousDt) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSEBQtrlySummary(int tnConsiderassettle, int tnIgnoreinstitution, int tnIgnoreSubbroker, int tnIgnoreclientwithzero) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getStrikePriceDtls(string tcExchangeCode, string tcBookType, int tnSettlement, string tcCompCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile MarketRateFile(System.Collections.Generic.List<Model.NBFCValData> lstMisMarketRateData) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string NBFCFile(string XmlFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile NonEligibleScrips(out string tcOutputfile, out Model.clsZipFile vFileDetail, int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnOdinfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile NonEligibleScrips(int tnProductcode, string tcProducttype, System.DateTime tdTransactiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, ref string tcOutputfile, int tnOdinfile, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile RefreshMisMarketRate(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile RefreshNBFCVal(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile RefreshStrikePrice(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, string tcNotionalfilter, bool tlIncludebf, ref string[] RoleButtonArrey, bool tlOptionsatprevclose) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveStrikePrice(System.DateTime tdTransactiondate, string tXmlFilename, double tnBonusmultiplier, double tnReductionvalue, string tcExchangeOperation, double tnHavalarate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile setSebiMtfSqrOff(string tcFileName, string tcExchangecode, string tcBooktypecode, string tcExchangeOperation, string tcBooktype, string tcProducttype, System.DateTime tdTransactiondate, int tnSettlement, int tnProductcode, string tcSqExchangecode, string tcSqExchangeOperation) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNBFCtoPOA
    {
        public bllNBFCtoPOA(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBentoBendetails(System.Collections.Generic.List<Model.BranchHoldDetails> filterBranchcode, Model.modNBFCtoPOAparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNBFCtoPOAdetails(Model.modNBFCtoPOAparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveBentoBen(string fileName, bool tlProductwiseentry) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveNBFCtoPOA(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNBFCtoSecurities
    {
        public bllNBFCtoSecurities(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getNBFCtoSecuritiesDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNBFCtoSecuritiesDetailsFilter(string firm) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNBFCtoSecuritybll(Model.ModNBFCtoSecurities nbfc) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSecuritytoNBFC(Model.ModNBFCtoSecurities nbfc) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertNBFCtoSecuritybll(string icimportfile, string icnbfcfile, string icsecuritiesfile, string icfiledirectory, string icnbfcvoucherseries, string icnbfcexchange, double innbfcvoucherno, System.DateTime idnbfcvoucherdate, string icnbfccashbank, string icnbfcchequenumber, string icnbfcnarrationline1, string icnbfcnarrationline2, string icnbfcnarrationline3, string icnbfcnarrationline4, string icsecuritiesfirmnumber, string icsecuritiesvoucherseries, string icsecuritiesexchange, double insecuritiesvoucherno, System.DateTime idsecuritiesvoucherdate, string icsecuritiescashbank, string icsecuritiesnarrationline1, string icsecuritiesnarrationline2, string icsecuritiesnarrationline3, string icsecuritiesnarrationline4, string icexportbankformat, string icnbfcshortcode, string icnbfcbankaccountnumber, string icnbfcbankbranch, string icsecuritiesbankaccountnumber, string icnbfctransfer, long NNbfcBreakupValue, long NNbfcMinimumBalance, string tcOption, int tnPurpose, int tnautomarkbankreco) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string showDD(string tcAccounttype, string tcCashbankcode, string tcSeriescode, int tnVoucherno, ref string chequeno, ref double cashamount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNEATreaminal
    {
        public bllNEATreaminal(Model.modUser CurrentUserObj) { }
        public string ExProcNeatMast(NEATerminalParam vGetProcNeatParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNEATeminalreg(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNSEBooktypetransfer
    {
        public bllNSEBooktypetransfer(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile BseAuctionFileTransfer(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcAuctionfile, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, int tnSelfAuction, int tnAutobreakup, int tnChargeServicetax, int tnAspermarkup, int tnAddDollar, ref System.DateTime opdate, ref string tcFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile BseNseScripcreation(string tcBSEFilename, string tcNSEfilename, string OptionName, DateTime dtTransDate, string tcBseNsecombinefile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetAutoStrikemodification(System.DateTime tdTransactiondate, string tcExistingpositionfile, string tcAdjustedpositionfile, string tcSymbol, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcParentbroker) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetObreTroLienDetails(string tcFilename, string OptionName, System.DateTime dtTrans, string tcpledgeedpid, string tcpledgeedpcode, int lnclearingtype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile NseAuctionFileTransfer(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcAuctionfile, string tcReportfile, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, double tnPenaltyamount, int tnCsvfile, int tnFtpfileselection, double tnSttcharges, ref string tcFileName, ref System.DateTime opdate, int tnAddDollar, string tcFobgfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string TransferNSEbooktype(string tcFilename, string tcExch, string tcExchOperation, int tnCorporateaction, string OptionName, string tcBooktype, DateTime dtTrans, ref List<Model.BookTypeTransfer> lstBSEScripDet, string tcSegment) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNarrationMaster
    {
        public bllNarrationMaster(Model.modUser CurrentUserObj) { }
        public string ExProcNarrtionMast(Model.NarrationParam vGetProcsNarrationMastParam, string UserAction, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getChqbouncemaster(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosNarrMast(string tcfilename, int tncopies, int tnFileType, string tcFirmname, out string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNarrtionMasterDetails(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNbfcLetters
    {
        public bllNbfcLetters(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetFirmNumber() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNoDeliveryMarking
    {
        public bllNoDeliveryMarking(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile NoDelGridData(string ExchBookTypeSettle, int tnAngleSelection, string tcOptionName, System.DateTime vTransactionDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateDelMark(string NoDelivery, string tcOptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNormalBrokerage
    {
        public bllNormalBrokerage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDosNormalBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosNormalBrokerage(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNormalBrokerageBrowse(int tnAngelSelection, string tcMainstring, string tcSubstring, string tcOptionType, string tcCalledFor, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetNormalBrokerageUpdate(Model.NormalBrokerageParam vNormalBrokerageParam, string UserAction, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNormalBrokerageView(out int vCount, out double vMaxBrok, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNormalBrokerageView(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string lcOptionType, string lcCalledFor, ref int vCount, ref double vMaxBrok, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNormalInterDepository
    {
        public bllNormalInterDepository(Model.modUser CurrentUserObj) { }
        public string ExportNotionalTransfer(string tcXmlfile, System.DateTime tdExecutiondate, int tnDirectexport, int tnTransnet, int tnSettlementPocket, string tcDepository, string tcOperation, string tcExchangecode, int tnSettlement, string tcGroupCode, string tcDpCode, string tcFiletoimport, out Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getNotionalTransfer(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcRcbdlfile, System.DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, out string tcFiletoimport, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, System.DateTime tdExecutiondate, string tcFiletype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getNotionalTransferDosFile(string tcDepository, string tcAddress, string tcDpId, string tcFileName, string tcExchange, string tcBookType, int tnSettlement, string tcCMBPID, System.DateTime tdExecutionDate, string tcOutputFileName, int tnNoOfCopies, int tnExtraBlankLine, string tcAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNotesPrefixMaster
    {
        public bllNotesPrefixMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getNotesDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNotesPrefix(int? RecordNum, bool AllRecords, string tcOptionType, ref int count, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSettlementDetails(string tcExchangecode, string tcBooktypecode, int tnSettlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetNotesPrefix(string exchange, string booktype, string groupcode, int settlement, string billprefix, string contprefix, string deliprefix, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNotionalProfitLossDer
    {
        public bllNotionalProfitLossDer(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientList(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnPrintbouncedContract, int tnOnlyFailure, int tnMergedContract, System.DateTime tdTransDate, ref string tcFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCollateralStatement(int tnAngleselection, string tcClientfilter, string tcStartclientname, string tcEndclientname, System.DateTime tdStartTransactiondate, System.DateTime tdEndTransactiondate, string tcStatus, string tcExchangecode, string tcStartclientcode, string tcEndclientcode, string tcFileName, int tnNoOfCopies, int tnPageSkip, string tcReportselect) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCompanyList(int _Angleselection, string _Substring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCompanyList(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetConfirmReportNameBll(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getContConfPDFClientList(int _Angleselection, string _Ordercriteria, string _Cashstring, string _Fostring, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, int tnPrintbouncedContract, int tnOnlyFailure, int tnMergedContract, System.DateTime tdTransDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDematClientList(int _Angleselection, string _Ordercriteria, string _Mainstring, string _Substring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDematpluspledgeholding(int tnAngleselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcStartclientnamefilter, string tcEndclientnamefilter, string tcStartclientcode, string tcEndclientcode, int tnPickupLtp, System.DateTime tdMarketdate, int tnProductbreakup) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNotionalProfitLoss(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, bool tlIncludebf, bool tlOptionsatprevclose, bool IsSMS) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNotionalProfitLossDosFile(string Clientcodes, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetNotionalReportNameBll(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getScripMaster(string tcMainString, string tcClientorScrip) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getShareIODematDosFile(string Clientcodes, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllNotionalProfitLossSummary
    {
        public bllNotionalProfitLossSummary(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getNotionalProfitLossSummary(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOdinVarMargin
    {
        public bllOdinVarMargin(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile OdinMarginDataView(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, ref int vcount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string odinMarginSave(Model.modOdionVarMarginParam Modvarmarginparam, string cCalledFor) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOfflineOrderEntry
    {
        public bllOfflineOrderEntry(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile RefereshData(System.DateTime previuosDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOffsetDrCr
    {
        public bllOffsetDrCr(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ClientDatatable(string ctxtOffsetac, string SubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ExchangeMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.clsZipFile> ExecYearSpanreverse(out System.Collections.Generic.List<string> lstError, Model.OffDeCrExeParm vGetOffDeCrExeParm, System.Collections.Generic.List<Model.getSettlementMaster> _lstSettel) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOffsetDrCrDetails(string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string NilBrokerage(string NilBrokerage1) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.OffDeCrExeParm> Offsetdrcrexepr(System.Collections.Generic.List<Model.OffDeCrExeParm> vGetOffDeCrExeParm) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SebiMtfOffsetdrcr(Model.OffDeCrExeParm vGetOffDeCrExeParm, ref Model.clsZipFile tcOutputfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SebiMtfOffsetdrcr(out Model.clsZipFile tcOutputfile, Model.OffDeCrExeParm vGetOffDeCrExeParm) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SPBulkVouchDel(string tcStarVou, string tcEndVou, string Option) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOnlineOfflineBrokerageSave
    {
        public bllOnlineOfflineBrokerageSave(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getSelectionDetails(out string[] RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOnlineReports
    {
        public bllOnlineReports(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getPreFinancialYear(string tcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOpeningBalances
    {
        public bllOpeningBalances(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDosOpbalMaster(string ccboExch, string ccboBranch, string tcfilename, int tncopies, int tnFileType, int nchkentExch, int nchkentBranch, string tcFirmname, out string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOpeningBalances(string tcBranchcode, string tcExchangecode, string tcProductCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getOpeningBalDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string OpningBalSave(string loOpBal, bool DrCREqual, string ccboBranch, string ccboExch, string CSEGMENTPERMITTED, string FinStartdate, int tnProductcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOpeningStock
    {
        public bllOpeningStock(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getOpeningStockdetails(Model.modOpeningStockparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOperaoterwiseProfileSetting
    {
        public bllOperaoterwiseProfileSetting(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getOperatorWiseProfileSetting() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getProCliDtls(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveOperatorWiseProfileSetting(Model.ModOperatorWiseProfileSetting param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOperatorWiseSecurity
    {
        public bllOperatorWiseSecurity(Model.modUser CurrentUserObj) { }
        public clsZipFile getOperatorWiseDetail(string OptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getOperatorWiseSecurity(string Coperator, string OptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveOperatorWiseSecurity(string tcFilename, string OptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOptionWriterBrokerage
    {
        public bllOptionWriterBrokerage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBSETranBasicDtlsBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosOptionWriterBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetOptionWriterBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetOptionWriterBrokerageUpdate(Model.OptionWriterBrokerageParam vOptionWriterBrokerageParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetOptionWriterBrokerageView(out int vCount, out System.Collections.Generic.List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOrderAssistCharges
    {
        public bllOrderAssistCharges(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getOrderAssistcharges(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, int tnInclstkprice) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile OrdAssistChrgDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllOrderPassonVariation
    {
        public bllOrderPassonVariation(Model.modUser CurrentUserObj) { }
        public string BulkRemiOrdUpload(string lcFileName, string tcmainfilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Remissierorderpasson() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string RemissierOrderUpload(string lcFileName, string tcmainfilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPOABeneficiaryStock
    {
        public bllPOABeneficiaryStock(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDPIDdetails(string lcOptionName, ref string FilePath, ref string FilePathMargPledge) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile PoaBenimpo(System.DateTime tdValuedate, string tcDepository, string tcFilename, string tcPoacode, string strOptionName, string strPOAFileType, int inignoreholidays, int innsdledpm, string lccmainfilename, int lnPersonalFee, string cMarginFileName, string tcMailMarginFileName, int inintraday, int nIgnoreinactive, ref string output, int inindp37file, int nIgnorenonpoa, int inIncludesaturday, int SpeedECSV, int SHCILNSDLPledge) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile setPOAStockinTransit(Model.POAStockinTransit poaStockintransit, out bool POAinTransitValue) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPOAIDMaster
    {
        public bllPOAIDMaster(Model.modUser CurrentUserObj) { }
        public string GetPOAIDDetails(Model.POAIDMasterEntity vPOAIdParam, string UserAction, string OptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPOAIdDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetPOAIdMaster(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetSubProductDetails(Model.SubProductMasterSC vSubProductParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSubProductMaster(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSubProductMaster(out int count, out string[] RoleButton, System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPOAPayin
    {
        public bllPOAPayin(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getcompaylist(int tnAngleselection, System.DateTime tdTransaction, string tcMainstring, string tcSubstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile poaExport(int tnDatasessionid, string tcCertificateSubject, string tcDpid, long tnChequeno, int tnLasclients, string tcBackend, int tnHoldingbalance, string tcPoaFile, System.DateTime tdExecutiondate, int tnSpicePoa, string tcFilepath, int tnMultidp, int tnDirectexport, int tnNsdledpm, int tnSettlementPocket, string tcTransferto, string tcDepository, int tnPrefixformat, int tnReasoncode, string tcReasondesc, int tnPhysicaltransfer, string tcPoadpid, string tcPoadpcode, string tcPrefix, int tnBatchnumber, int tnOfferforbuy, int tnDireExpLDDp, System.DateTime tdPoadate, string tcOption, out string WarningMsg, int tnEasiformat, int tnNonpoastocks, int tnTransnetformat, int tnEdisnsdlearlypayin, int tnDirectAPI, int tnMarketHoursPayin, out Model.clsZipFile loGrid, string tcExchangeOperation, string tcDdpiPoaid, string tcDdpiPoacode, int tnUccCompulsory) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile POAPayinDetails(System.DateTime TranDate, string tcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile poatomarketinstruction(int tnDatasessionid, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, System.DateTime tdPoadate, string tcDpid, int tnProductpickup, string tcDepository, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorenbfcfirm, string tcNbfcFirmnumber, int tnOnlylasclient, int tnSpicepoa, int tnCheckholding, int multiDP, string tcResponseFile, int tnPoainNbfc, string tcSecuritiesFirmnumber, string OptionName, int tnOfferforbuy, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcOperation, int tnIgnoreSpanclient, System.DateTime tdTransactiondate, string tcScripfilter, string tcPoadpid, string tcPoadpcode, int tnOnlyFinance, System.DateTime tdFinancedate, int tnUseallPoaid, string tcEarlyPayinsettlement, int tnNonpoastocks, int tnUsedeemedpayin, int tnUseonlyunpledge, int tnChecksegment, int tnMarketHoursPayin, int tnOtprejectedrecords, System.DateTime tdOtpdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setPoastkupdate(string tcPoaxmlfile, System.DateTime tdPoadate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPOAtoBen
    {
        public bllPOAtoBen(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDospoatobeninstruction(out string p_OutputType, string tcdwFilename, System.DateTime tdPoadate, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcBendpcode, int tnFileType, int tncopies, string tcfilename, int tnExtraLine) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile poatobendetails(out string NextTrdDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Poatobenexport(out string WarningMsg, string tcCertificateSubject, string tcDpid, string tcDepository, string tcPoadepository, string tcPoaXmlfile, System.DateTime tdExecutiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnSpicePoa, long tnChequeno, string tcPoadpid, int tnDirectexport, int tnNsdledpm, string tcDpcode, int tnSettlementPocket, string tcLastExportedFile, string tcReasoncode, string tcReasondesc, int tnPhysicaltransfer, int tnPrefixformat, string tcPrefix, string tcPoadpcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile poatobeninstruction(out string XmlFileName, int tnDatasessionid, System.DateTime tdPoadate, string tcDpid, int tnProductpickup, string tcDepository, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, int tnBenapprovedscrips, int tnIlliquidscrips, string tcBendpid, string tcBendpcode, System.DateTime tdMarketdate, System.DateTime tdIlldate, string tcExchangecode, string tcBooktypecode, int tnSebimtfapprovedscrips, int tnOnlySebimtfclients, int tnOnlyApprovedScrips, int tnAngleselection, string ImportfileName, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, int tnPeakshortage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile poatobenmarginshortfall(string tcPoaxmlfile, System.DateTime tdPoadate, int tnSpanshortfall, int tnpeakshortage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile poatobenSms(string tcPoabenXmlfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPaymentDetail
    {
        public bllPaymentDetail(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetClientDebarred(string tcClientcode, ref bool ReplyMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getGridData(System.DateTime FrmDate, System.DateTime ToDate, string PendingStatus, string tcMainString, string ExcelName, int tnEntirerefno, string tcReferencenumber, string tcClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetPaymentrelease(string tcClientcode, string tcPannumber, string tcFormStatus) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string PaymentReq_Save(string _XmlDocument, string tcEntryDoneAt, string tcRequestedBy, string UserAction, string OptionCalled) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SavePendingtoInProcess() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile UpdateChangePay(string cFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile UpdateQuery(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPaymentDetermination
    {
        public bllPaymentDetermination(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBranchCodes() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetExceptionalDealerBranch(out int count, out System.Collections.Generic.List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetExceptionalDealerBranch(int? RecordNum, bool AllRecords, string tcOptionType, out int count, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetPaymentDetermination(out int count, out System.Collections.Generic.List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile GetPaymentDetermination(int? RecordNum, bool AllRecords, string tcOptionType, out int count, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPaymentDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getPaymentDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPaymentSearch(string lcSearchFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetExceptionalDealerBranch(string FromBranch, string ToBranch, DateTime ValidityDate, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetPaymentDetermiantion(string BranchHOCode, string BankCode, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetPaymentDetermination(string BranchHOCode, string BankCode, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPaymentDeterminationReport
    {
        public bllPaymentDeterminationReport(Model.modUser CurrentUserObj) { }
        public string GetDate(System.DateTime tdTransactiondate, ref string mResult, ref string FOPayindate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.DefaultBankDetails> getLastChqNo(System.Collections.Generic.List<Model.DefaultBankDetails> lotrfBank) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getPayDetLastChqNo(System.Collections.Generic.List<Model.DefaultBankDetails> listBank) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getRTGSLastCheqNo() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile PaymentDeterminationDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile Paytoreleasenormal(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginfirm, string tcSeries, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, int tnDelayedpaycharges, int tnDpcharges, System.DateTime tdDpstartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnIgnoremaxlogic, int tnRtgsgeneratechequeno, string tcRtgsseries, int tnExcludepoa, System.Collections.Generic.List<Model.DefaultBankDetails> loDefBank, System.Collections.Generic.List<Model.DefaultBankDetails> loTrsBank, string CsvFileName, int tnOnlyIntraday, int tnSpanchargecode, int tnFuturereceipt, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnTransfermodeclearance, int tnIgnoreAdhoc, int tnIgnorecusaaccount, int tnage, int tnIgnoreNriclient, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreCashVarmargin, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile Paytoreleasesave(string tcPayxmlfile, string tcExchangecode, System.DateTime tdVoucherdate, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, int tnRtgsgeneratechequeno, int tnUseCommonsequence, int tnPurpose, bool lbFiltered) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPaymentReqImport
    {
        public bllPaymentReqImport(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getPaymentRequestImport(string tcFilename, int tnIgnorepay, string lcmainfilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPaymentRequest
    {
        public bllPaymentRequest(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile LD_MELVATORPayProcessDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_Payrequest(string tcFirmselection, string tcFinancialyear, string tcCodeSelection, string tcPaycategory, string tcProducts, string tcBranch, int tnBranch, string tcNBFC, int tnIntraday, int tnIncludeMargin, int tnIgnoreSubBroker, ref string p_Error, ref string p_Date) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile PaymentRequest_Britevan(out System.Collections.Generic.List<double> tnLastReqAmtToken, string tcClientCode, int tnIntraday, int IncludeMarginAc) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile PaymentRequest_Britevan_ClientList(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile PayReqLoad() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string Payupdate(string lcuploadFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setPaymentRequestModi(string lcuploadFileName, int ProductCode, string tcEntryDoneAt, string OptionCalled) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPledgeCharges
    {
        public bllPledgeCharges(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ExProcPldgeeCharges(Model.WriteOffExProcParam vGetWriteOffExProcExeParm) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPledgeChargesDetail(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPledgeeMaster
    {
        public bllPledgeeMaster(Model.modUser CurrentUserObj) { }
        public string GetPledgeeDetails(Model.SCGetPledgeeMaster vPledgeeParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPledgeeDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetPledgeeMaster(System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPoacategory
    {
        public bllPoacategory(Model.modUser CurrentUserObj) { }
        public string ExProcPoacatMast(Model.PoacategoryParam vGetProcPoacatParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getContentBranchFamily(int? vRecordnumber, bool AllRecords, bool Combo, ref int Count) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPoacategory(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPoolDetails
    {
        public bllPoolDetails(Model.modUser CurrentUserObj) { }
        public clsZipFile getPoolDetails(Model.PoolDetailsparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getPoolDetailsDosfile(Model.PoolDetailsparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPortfolioPosition
    {
        public bllPortfolioPosition(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getExchangeCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Myportfoliotransfer(int tnTrfsettlement, int tnOnlyPortclient, string tcExportcriteria, string tcExchangecode, string tcMethod, int tnInternalcodecompare, bool tlOnlyFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPositionLimit
    {
        public bllPositionLimit(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetExchange() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetPositionLimitlst(string ldExchange, System.DateTime ldExpirydate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdatePosLimit(string tcFileName, System.DateTime tdTrandate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPositionNetOffsetSplit
    {
        public bllPositionNetOffsetSplit(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile cashplusfonetoutstandingposition(Model.ModNetPosParam _param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPositionSquareOff
    {
        public bllPositionSquareOff(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile AutoPositionSquareoff(System.DateTime tdTrandate, System.DateTime tdMarketdate, double tnMinbrokerage, double tnBrokpercent, double tnBelowmktpercent, string tcSqoffmethod, int tnMinSquareoffdebit, int tnPreviousyear, int tnIgnoresebimtf, int tnSebimtfproductcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string AutoPositionSquareOffSave(System.DateTime tdDfTranDate, double tnMinBrok, double tnBrokPercentage, double tnSquareOFFValue, double tnBelowMktPercentage, string tcSquareOFFMethod, int tnIgnoreAmount, string lcXmlFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Autoposreconcile(System.DateTime tdTrandate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getproduct() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertTransitFunds(string fileName, System.DateTime fundDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile PositionSquareOff(System.DateTime tdCurrentDate, System.DateTime tdMarketdate, System.DateTime tdIlliquiddate, System.DateTime tdPoadate, int tnpreviousyear, int tnIgnoresebimtf, int tnSebimtfproductcode, int tnOnlySebimtf) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPostingAccountDetails
    {
        public bllPostingAccountDetails(Model.modUser CurrentUserObj) { }
        public string GetPostAccountDtlUpdate(Model.PostingAccountDetailSC vPostingAccountDetailSC, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetPostingAccount(System.Nullable<int> vRecordnumber, bool AllRecords, ref int vCount, bool SearchRecord, string lcChargeCode, string lcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetPostingAccountDetail(string tcCallModule, out string vCBDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPostingAutoSubscriptionCharges
    {
        public bllPostingAutoSubscriptionCharges(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Subscriptionchargesstatus(System.DateTime tdTransactiondate, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, string tcOptiontyp, int tnOnlyError, int tnAddmethod, string tcSelection) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPostingHoldstockholiday
    {
        public bllPostingHoldstockholiday(Model.modUser CurrentUserObj) { }
        public string SaveAutoholdtransfer(string tcXmlFilename, System.DateTime tdTransactiondate, bool tbtransferholdtoBen, System.DateTime tdExecutiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPrePrintedBillSetup
    {
        public bllPrePrintedBillSetup(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBillSetup(string tcExchCode, string tcBranchCode, string OptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBranchCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBranchCodeCash() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveBillSetup(System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lst, System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lstExch, System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lstBranch, bool isGlobalSetting) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveBillSetupCash(System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lst, System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lstExch, System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lstBranch, bool isGlobalSetting) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPrePrintedChqSetupWin
    {
        public bllPrePrintedChqSetupWin(Model.modUser CurrentUserObj) { }
        public string BranchOptProfileUpdate(Model.BranchOperatorProfileParam vBranchOperatorProfileParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBranchOptProfile(string tcOperator, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBrOprProfileBasicDtls() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCBCodeWin() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getChequeSetupWin(string tcBankCode, string tcBranchCode, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveChequeSetupWin(PrePrintedChqWinSC lst, System.Collections.Generic.List<PrePrintedChqWinSC> lstBank, System.Collections.Generic.List<PrePrintedChqWinSC> lstBranch, bool ChkGlobalSetting) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPrePrintedCommonContract
    {
        public bllPrePrintedCommonContract(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBranchCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getContractSetup(string tcExchCode, string tcBranchCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangeBranchCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveContractCALTATRASetup(List<Model.PrePrintedCommonContractMCXSC> lst, List<Model.PrePrintedCommonContractMCXSC> lstExch, List<Model.PrePrintedCommonContractMCXSC> lstBranch, bool isMergeContractSetting) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveContractNSDXSetup(List<Model.PrePrintedCommonContractNCDEXSC> lst, List<Model.PrePrintedCommonContractNCDEXSC> lstExch, List<Model.PrePrintedCommonContractNCDEXSC> lstBranch, bool isMergeContractSetting) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveContractSetup(System.Collections.Generic.List<Model.PrePrintedCommonContractSC> lst, System.Collections.Generic.List<Model.PrePrintedCommonContractSC> lstExch, System.Collections.Generic.List<Model.PrePrintedCommonContractSC> lstBranch, bool isMergeContractSetting) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllPrintingcharges
    {
        public bllPrintingcharges(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile updatepaymententries(string tcxmlfilename, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, string tcReceiptseriescode, string tcbankcode, string tcChequenumber, ref string vFileName, ref string tcRecfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllProductMaster
    {
        public bllProductMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetFullProductMaster(System.Nullable<int> vRecordnumber, bool AllRecords, string vProductCode, string tcOptionType, ref int vCount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetProductMaster(Model.GetProductMaster vProductParam, string UserAction, ref string gMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllProspClientMast
    {
        public bllProspClientMast(Model.modUser CurrentUserObj) { }
        public string ExProcProsClientMast(Model.ProspClientMastParam vGetProcPrClientParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getProspClientDetails(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllQueryFIIConfDetails
    {
        public bllQueryFIIConfDetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetQueryFIICheckGet_Details(string tcClientCode, string tcSegment, int tnFormatNumber, string tcUserState, out int tnNextFormatNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetQueryFIIConfMasterUpdate(Model.QueryFIIConfDetailsParam vQueryFIIConfParam, string filePath, string fileName, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetQueryFIIConfMasterView(System.Nullable<int> vRecordnumber, bool AllRecords, out int vCount, bool SearchRecord, string lcOownCode, string lcSegment, int lnFormatNumber, string tcOptionType, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchQueryFIIConfMaster(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllRTGSBankMaster
    {
        public bllRTGSBankMaster(Model.modUser CurrentUserObj) { }
        public clsZipFile getBankSearch(string lcSearchFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getRTGSBankDosFile(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getRTGSBankDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetRTGSBankMaster(out int count, out System.Collections.Generic.List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile GetRTGSBankMaster(int? RecordNum, bool AllRecords, string tcOptionType, out int count, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetRTGSBankMaster(string RTGSBankName, string IFSCCode, string Branch, string City, string State, string RTGSBankAddress, string MICRcode, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllRakshakAct
    {
        public bllRakshakAct(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getFirmDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SaveRakshakDetails(System.Collections.Generic.List<Model.RakshakActSC> lstRakshak) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllReceiptRequest
    {
        public bllReceiptRequest(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ChangeDeliveryStatus(string FileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBankAccount(string ClientCode, out string ClientName, out string PanNo, out string Branchcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientReceiptRequestDetails(string ClientCode, int token) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getImage(string ClientCode, int token) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetReceiptRequest(System.DateTime fromdate, System.DateTime todate, string tcReceiptstatus, string OptionType, string NoofRec, string tcMainString, string ExcelFileName, int tnEntirerefno, string tcReferencenumber, int nUniqAspID) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetReceiptRequestInitialData(System.DateTime From, System.DateTime To, string tcReceiptstatus) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public int SetReceiptRequest(string FileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllReciptExsiting
    {
        public bllReciptExsiting(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getReciptExsitingDetails(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertUpdateReceipt(string tcCode, string tcDesc, int tnreprocess, int tnhoreprocess, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllReferenceMaster
    {
        public bllReferenceMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GenerateStateList() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetAddProof() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDesignation() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFatcaMasters() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetOccupation() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetReferenceMaster(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, ref int vCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetReferenceMaster(Model.getReferenceMaster vReferenceMasterParam, string UserAction, ref string gMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllRegionalMaster
    {
        public bllRegionalMaster(Model.modUser CurrentUserObj) { }
        public string ExProcRegionalMast(Model.RegionalMasterParam vGetProcRegionalParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getRegionalDetails(out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getZonalCode(out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllRelRiskFact
    {
        public bllRelRiskFact(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDates(System.DateTime tdTransactiondate, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getExchangeDetails(System.DateTime tdTransactiondate, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getFormAssignSetting(System.DateTime tdTransactiondate, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public object GetStockLimit(string tcFirmnumber, string tcFilename, System.DateTime tdStartdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile RelRiskFact(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmFilter1, int tnBalancemargin, int tnProductgroup, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, string p_Opt, int tnDelayedpaycharges, int tnDpCharges, System.DateTime tdDpStartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnExcludepoa, string tcFinancialYear, ref string lcXmlFileName, int tnLoginFirm, int tnSpanchargecode, int tnFuturereceipt, System.DateTime tdSpandate, int tnIgnorecusaaccount, int tnIgnorePoabenefitflag, int tnage, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile RelRiskFactBreakup(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, string tcClientcode, string tcBranchcode, System.DateTime tdCommoditydate, string tcComFirmnumber, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdSpandate, int tnIgnorecusaaccount, int tnAboveage, int tnIgnorePoabenefitflag, System.DateTime tdPoadate, int tnIgnoreFundedstocks) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllRelationshipMaster
    {
        public bllRelationshipMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetRelationshipMaster(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, ref int vCount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetRelationshipMaster(Model.GetRelationshipMaster vRelationshipMasterParam, string UserAction, ref string gMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllRenbevexFrontendpref
    {
        public bllRenbevexFrontendpref(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getExchRule(int tnctclsoftware, string lcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile GetExportedClforFrontendPref(int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, string tcComFirmnumber, string tcPeriodicityfilter, string tcVersionControl, int tnTemplateselection) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getrelifrontendprf(string tcPeriodicity, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireFamily, string tcFamilyfilter, int tnEntiredealer, string tcDealerfilter, int tnEntireteam, string tcTeamfilter, int tnEntireintroducer, string tcIntrofilter, int tnEntireRelationship, string tcRelationfilter, int tnEntiresubfamily, string tcSubfamilyfilter, int tnSoftwareprovider, int tnTemplateselection) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateFrontendpre(string tcFilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllRequestProcessMaster
    {
        public bllRequestProcessMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetData() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertRequestprocMas(Model.ProcessMasterSC _lstobj, string tcFirmNumber, string useraction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string[] RoleCheck(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllResetSession
    {
        public bllResetSession(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDetail() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDetail(string tcChargeCode, double lnRecNo, string tcCalledFor, out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string saveResetSession(string tcOperator) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllRiskProfileMaster
    {
        public bllRiskProfileMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetRiskProfile(int? RecordNum, bool AllRecords, string tcCalledFor, ref int count, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getRiskProfileDosFile(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetRiskProfile(int RiskProfileCode, double BHairCutlevel1, double BHairCutlevel2, double BHairCutlevel3, double AHairCutlevel1, double AHairCutlevel2, double AHairCutlevel3, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSMS
    {
        public bllSMS(Model.modUser CurrentUserObj) { }
        public string bllSMSSENDZIP(int ReportCode, string FileName, ref List<Model.SMSSEND> UpdateList, ref string Errorlist, object p4) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void SendEmailBll(Model.EmailParameter _EmailParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSMSDetailReport
    {
        public bllSMSDetailReport(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile DosSMSDetails(Model.modSMSDetailReportparam vmodSMSDetailReportparam, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBranchCode(string CalledFrom) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getclientlist() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSMSDetails(Model.modSMSDetailReportparam vmodSMSDetailReportparam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSMSuseddefinedmesseage
    {
        public bllSMSuseddefinedmesseage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getSMSUseddefinedmessage(string OptionTyp) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SMSuseddefinedSave(string SaveFileName, string OptTyp) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSTTAnnexurePrintOut
    {
        public bllSTTAnnexurePrintOut(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getSttClientSearch(int tnAngleSelection, string tcFilterString, int tnIgnoreconfirm) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllScanUploadDetails
    {
        public bllScanUploadDetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetScanImageDetails(Model.getClientListCrietria objGetClientListCrietria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getScanImageUpload(string Clientcode, string DocumentID) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getScanUpload(Model.getClientListCrietria objGetClientListCrietria, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetScanUploadMasters(int tnAngleSelection, string tcMainString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllScripChargesException
    {
        public bllScripChargesException(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetScripChgsException(System.Nullable<int> vRecordnumber, bool AllRecords, ref int vCount, bool SearchRecord, string lcExchCode, string lcScripCode, System.DateTime ldStart_date, string tcOptionType, string tcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetScripChgsExceptionUpdate(Model.ScripChgsExceptionParam vScripChgsExceptionParam, string UserAction, string tcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchScripChgsException(string lcSearchstring, string lcSubString, string tcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllScripSpecificValuation
    {
        public bllScripSpecificValuation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getScripvaluation(Model.ScripSpecificValuationParam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ImportScripFile(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string Saveclientscripval(System.Collections.Generic.List<Model.ScripValuationGrid> listScrip) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllScripWiseMarkupDelivery
    {
        public bllScripWiseMarkupDelivery(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientlisttable(string tcCashstring, string tcFostring, int tnclientcodeAngle, int tnScripCodeAngle, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNoDeliveryInformation(string SettlementFilter, string OptionName, string FilterString, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetXMLFileName(string FileName, string RateOfAmount, string FilterCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSearchData
    {
        public bllSearchData(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getSeachDetail(string lcfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSearchDetails
    {
        public bllSearchDetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile CashBankPay(string vFilter, string vBranchCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSecondHolder
    {
        public bllSecondHolder(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getsecondholder(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSegmentClosure
    {
        public bllSegmentClosure(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetClientListTable(System.DateTime startDate, System.DateTime endDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSegmentClosureDocument() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSendEmail
    {
        public bllSendEmail(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientdetails(string Calledfrom, string lcBranchfilter, string lcFamilyfilter, string lcClientfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getClientFiltereddetails(string lcBranchfilter, string lcFamilyfilter, string lcClientfilter, System.Collections.Generic.List<Model.SendEmailClientDetails> listClients) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getreportdetails(string CalledFrom) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getReportwiseBody(string RptCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveMailBody(System.Collections.Generic.List<Model.ReportDetailsEmailSend> listreports) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Data.DataTable SendDueDateEmail(System.Collections.Generic.List<Model.SendEmailClientDetails> listClients, string lcBranchfilter, string lcFamilyfilter, string lcClientfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string Serverfileupload(string tcSourcefile, string tcFilename, Model.modSendEmail param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllService1
    {
        public bllService1(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile AuditBranchMaster(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, string tcDatastring, int tnSelectioncriteria, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Auditdatabase(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Auditmenu(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnSelectioncriteria, string tcOperator, string tcFirmnumber, string tcFinancialyear, string tcDatastring, string p_UserName, string p_Password, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string AutoCashBank(string p_ComionStr, string p_LoginDet, string p_Str, string p_UserName, string p_Password, string lcDataString, string tcFirmnumber, string tcFinancialyear, ref string p_msg) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.DateTime GetCorrectDate(System.DateTime p_tdTransactiondate, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDebtCredtAnalysis(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, ref string p_Error, int tnIncludepreviousyear, ref Model.clsZipFile ExportFile, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, ref Model.clsZipFile GridData, ref string tcCashpayindate, ref string tcFopayindate, int tnIncludesetupaccount, int tnAgeingonTransactiondate, ref string tcSebiageingdate, string tcBeneficiarydpid, string tcBeneficiarydpcode, ref string tcSebiageingdateMalphodo, ref string tcCashpayindateMalphodo, ref string tcFopayindateMalphodo, ref string tcMalphodoExpFile, string tcColumnHeader, string tcClientcode, int tnTplus2days, int tnCreatedate, int tnTransfermodeclearance, int tnAgeinginallbucket) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getFirmRights(ref string LoginDateTime, ref Model.clsZipFile clsDisclaimer, ref bool OleClass, ref string EmployeeID, ref string Employeepass, ref string HOLoginIpFilter, ref string PassGrace, ref System.Collections.Generic.List<Model.tblld> tblOTPDet, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSettlementmaster(int tnDatasessionid, int tnAngleselection, string tcDatacriteria, string p_UserName, string p_Password, string tcDatastring, string tcFirmnumber, string tcFinancialyear, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getsetupparameters(int tnDatasessionid, int tnAngleselection, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_AgeingResults(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, ref string p_Error, int tnIncludepreviousyear, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, int tnIncludesetupaccount, int tnAgeingonTransactiondate, string tcBeneficiarydpid, string tcBeneficiarydpcode, string tcColumnHeader, string tcClientcode, int tnTplus2days, int tnCreatedate, int tnTransfermodeclearance, int tnAgeinginallbucket) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_AutoPSGLInterface(string p_Str, string tcFinancialyear, string srvSendEmailDet, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_AutoScheduler(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmnumber, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcMainstring, string tcSubstring, int tnIgnoreexchange, string tchavingfilter, string tcTransactiontype, bool tlIgnorebroughtforward, string tcClientmasterfilter, int tnIgnoreExtra, string tcDatastring, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnAmount, string tcDbfalias, int tnEntiredate, int tnEntirebranch, string tcBranchcode, string tcSegment, System.DateTime tdTodaydate, int tnSebiturnover, int tnAdjustrefund, string cLdParam1, string cLdParam2, string tcRkDataString, System.DateTime tdAsOnDate, string tcExchange, bool tbTradeOnsameTerm, string tcLocalOutPutDirectory, string tcCalledFrom, string tcRkBranchCode, string tcComputerName, string tcQuerySelection, bool tbTurnOnStrkPrice, bool tbEntireExchange, string tcScripCode, string tcSegmentType, string tcExpiryDate, string tcStrikePrice, string tcOptionType, string tcUserid, string tcUserpass, string tcFinancialyear, string tcOptionName, string tcOperationType, string tcFilePath, int tnCommodity, string tcStockOutputFilename, string tcPositionfile, int tnProductcontrol, int tnEntirecompanies, System.DateTime tdPoadate, bool tlMarginacrosscompanies, bool tlPoastockacrosscompanies, int tnListboxitem, string tcSelectedFirmnumber, bool tlIgnoreprodr, string tcExportdatafor, int tnIgnoresales, int tnVarmargin, int tnDealermaster, int tnDealerFrontendcode, string tcVersioncontrol, int tnRegionsorting, int tnEntirestock, int tnTodelbenefit, int tnHaircut, int tnProductwise, int tnchkPoa, string tcExchOperation, string tcBooktype, string tcGroupcode, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, int tnBalancemargin, int tnProductgroup, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, ref string P_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_Clientinactive(int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntirebranch, string tcBranchcode, string tcSegment, System.DateTime tdTodaydate, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string tcColCaption, string tcOperationType, string tcFilePath, ref string p_Error, int tnAcrosssegment) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string LD_DebtCrdtSave(string p_Str, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_MarginFundingBreakup(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, int tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string tcClientcode, string tcBranchcode, string lcXmlFileName, System.DateTime tdSpandate, int tnTransfermodeclearance, int tnIgnorecusaaccount, int tnAboveage, int tnIgnorePoabenefitflag, System.DateTime tdPoadate, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_MarginFundingriskfactor(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatastring, string tcUserid, string tcUserpass, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginFirmSetting, string lcXmlFileName, string tcFinancialyear, string OptionType, int tnFuturereceipt, ref string p_Error, ref Model.clsZipFile ExpFileDet, string tcFormulatype, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, int tnTransfermodeclearance, System.DateTime tdTransactiondate, int tnIgnoreAdhoc, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, double tnOssalespercent, string tcOption, int tnIgnoreCashVarmargin) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_MarginFundingriskfactorExport(string FileName, string tcFirmFilter, string tcFormulatype, System.DateTime tdTransactiondate, double tnOssalespercent, string tcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string LD_MarginFundingSave(System.DateTime tdStartdate, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string lcXmlFileName, int tnProductgroup, string tcOptionType, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string LD_PayrequestSave(string p_ComionStr, string p_Str, string lcDataString, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_PositionFileExport(string tcDataString, string tcUserid, string tcUserpass, string tcDataCriteria, string tcFirmFilter, System.DateTime tdPOAdate, string tcStockfile, string tcPOAFile, string tcFilePath, string tcFirmnumber, string tcFinancialYear, string tcExportdatafor, int tnPoaSeperateFile, int tnTodelben, int tnPoaseperatefile1, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnBranchsort, int tnEntirestock, string tcStockOutputFilename, string tcPoaOutputFilename, int tnExternalpoa, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnIpaddress, string tcAppType, ref string p_Error, ref Model.clsZipFile toGridVal, int tnLoginFirm, int tnSoftwareprovider, int tnActiveclients, int tnNricfs, int tnHasindicator, int tnProductcontrol, string tcBookType, string tcClientFilter, string tcExchangeCode, int tnIgnoreprovider, string tcSelectedFirms, int tnIgnoreFirm, bool tlMarginacrosscompanies, bool tlPoastockacrosscompanies, bool tlIgnoreprodr, int tnNriclearstocks, int tnIgnorePoabenefitflag, int tnPersonalhaircut, int tnIncludemarginstock, int tnIscollateral, int tnProductenabled, int tnCostaverageprice, int tnIgnoreSebimtfmarginstock, int tnIncludeSebimtfmarginstock, int tnSeperateT1stock, int tnStockbifurcation, int tnGlobalaverageprice, int tnPortfolioprice, int tnPoabankseperatefile, double tnPoabankhaircut, int tnClearstocksfornonpoa, int tnAboveage, int tnVaratcfhaircut, int tnPledgeinvocation, System.DateTime tdTransactiondate, int tnIgnoreofferforbuy, System.DateTime tdTranminusdate, int tnPledgenosell, int tnIncludenonpoa, int tnIgnorecusastocks, int tnIgnoreSebimtf, int tnOnlydefaultproduct, int tnIgnorenriclients, double tnSarsforsalehaircut, System.DateTime tdEndTransactiondate, int tnIncludenonpoafreestocks, int tnProductbreakup, int tnGlobalnetaverage, int tnDeliveryAveragePrice, int tnOnlybencusaccount, int Tplus5stockenabled, int tnFastmethod) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_PSGLInterface_2(string p_Str, string tcFinancialyear, out object AbstractEmailDetails, string srvSendEmailDet, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string LD_SetJob(string tcJobName, string tcJobUrl, string tcStartDate, string tcHour, string tcMinuts, string tcUserid, string tcUserpass, string tcDatastring, string Freq) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_TradingStatistics(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnDatasessionid, string tcBackend, string tcSegment, string tcMainstring, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string tcColCaption, string tcOperationType, string tcFilePath, int tnAcrosssegment, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Malphodo(int tnDatasessionid, System.DateTime tdTransactiondate, string tcDatacriteria, int tnTotaldays1, int tnTotaldays2, int tnTotaldays3, string tcDbfalias, int tnAngleselection, double tnAmount, string tcBackend, int tnIgnorefirmnumber, string tcMainstring, string tcSubstring, int tnTotaldays4, int tnTotaldays5, int tnTotaldays6, int tnTotaldays7, int tnTotaldays8, int tnTotaldays9, int tnTotaldays10, int tnTotaldays11, int tnTotaldays12, System.DateTime tdMarketDate, System.DateTime tdPoadate, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, int tnAgeingasperLD, string tcOption, string tcBranchcode, string tcProductcode, string tcSegment, string lcXmlFileName, string tcFirmfilter, ref string p_Error, int tnIncludepreviousyear, ref Model.clsZipFile ExportFile, int tnIgnorebounced, int tnSebiAgeing, int tnExcludeInstitution, int tnonlyReconciledentries, int tnTerminalcodejoin, ref Model.clsZipFile GridData, ref string tcCashpayindate, ref string tcFopayindate, int tnIncludesetupaccount, int tnAgeingonTransactiondate, ref string tcSebiageingdate, string tcBeneficiarydpid, string tcBeneficiarydpcode, ref string tcSebiageingdateMalphodo, ref string tcCashpayindateMalphodo, ref string tcFopayindateMalphodo, ref string tcMalphodoExpFile, string tcColumnHeader, string tcClientcode, int tnTplus2days, int tnCreatedate, int tnDefSqOff) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Manualposition(string tcDatacriteria, string tcFirmfilter, System.DateTime tdPoadate, string tcFirstexfile, string tcSecondexfile, string tcExportdatafor, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnIpaddress, int tnLoginFirm, int tnSoftwareprovider, int tnActiveclients, int tnNricfs, int tnNriclearstocks, int tnIgnorePoabenefitflag, int tnIgnoreprovider, int tnPersonalhaircut, int tnIncludemarginstock, int tnIgnoreSebimtfmarginstock, int tnClearstocksfornonpoa, int tnAboveage, string tcExchangecode, string tcBooktypecode, string tcExchangeoperation, int tnDealermaster, int tnDealerfrontcode, int tnIgnoreofferforbuy, out Model.clsZipFile toGridVal, int tnIgnoreSebimtf) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSetelmentMaster
    {
        public bllSetelmentMaster(Model.modUser CurrentUserObj) { }
        public string ExProcSettleMast(Model.SettelmentParam vGetProcSettleParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getClearingExchdet(string tcExchange, string tcBooktypecode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getDosReportSettelmentMaster(string tcExchange, string tcBooktype, int tnFileType, int tncopies, string tcfilename, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getSettelmentMasterDetails(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSettelmentClose
    {
        public bllSettelmentClose(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getExchangeBookTypeDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSettlement(Model.SettlementClose o, ref string tcExportfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSetupAccountsMaster
    {
        public bllSetupAccountsMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDosSetupAccountsMaster(string lcMainString, string tcfilename, int tncopies, int tnFileType, string tcFirmname, out string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetSetupAccountMasterUpdate(Model.SetupAccountsParam vSetupAccountsParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSetupAccountsDetails(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSetupAccountsMaster(System.Nullable<int> vRecordnumber, bool AllRecords, out int vCount, bool SearchRecord, string lcOownCode, string tcOptionType, out string CsvFileName, out int SearchRecNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSetupBankUniqueNo() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchSetupAccountMaster(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSetupDividendReferenceMaster
    {
        public bllSetupDividendReferenceMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetSetupDividendReferenceDetails(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSetupDividendReferenceMaster(System.Nullable<int> vRecordnumber, bool AllRecords, out int vCount, bool SearchRecord, string lcOownCode, string tcOptionType, out int SearchRecNo) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetSetupDividendReferenceUpdate(object vSetupDividendReferenceParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SearchSetupDividendReference(string lcSearchstring, string lcSubString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public int ValidateBrokerageSettNoAsync(int tnSettnoSearch) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public bool ValidateDividendAgreement(string lcMainCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public bool ValidateDividendReferenceRemoval(string lcMainCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ValidateExchangeCsvDuplicate(string lcScripcode, string lcExchangeCode, string tcSeriesCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public bool ValidateExchangeRemoval(string lcScripcode, string lcMaincode, string lcSettlementNo, string lcExchangeCode, string tcSeriesCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSetupParameters
    {
        public bllSetupParameters(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetSetupParameters(System.Nullable<int> RecordNum, bool AllRecords, out int count, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetSetupParameters(string CBackupDrive, string CRunDate, string CRunTime, string CHelpOn, string CCity, string CJurisdiction, string CContractBillHeader, string CTradeTimePrint, System.DateTime DFinancialStartDate, System.DateTime DFinancialEndDate, string CPrt80132, System.DateTime DLDStartDate, System.DateTime DLDEndDate, string CDosPrintout, string CFaYear, string CPangir, string CLastPage, string CFinStatement1, string CFinStatement2, string CFinStatement3, string CFinStatement4, string CFinStatement5, string CSpecial, string CASPEmail, string CNewVersion, string CFinStatement6, string CFinStatement7, string CFinStatement8, string CDMarkSame, string CRoundOffNetAmount, string CTurnOverBrokJV, string CExcludeAuction, string CContractGenerationAttend, string CHDFCepay, string CIgnoreProDR, string CMarginAcrossCompanies, string CHyperThreadedMode, string CWebsite, string CAllowSpecialJV, string CPoaStockAcrossCompanies, string CPartnerShipFirm, string CLDCdslBackOffice, string CLDNsdlBackOffice, string CBillAbove10000, string CDemStatement1, string CDemStatement2, string CDemStatement3, string CDemStatement4, string CProductSeperateBrokerage, double NNbfcNetWorth, int NNbfcClientLimit, long NNbfcMinimumBalance, long NNbfcBreakupValue, string CNFDStartTime, string CNFDEndTime, System.DateTime DGlobalStartDate, System.DateTime DGlobalEndDate, string CAsianSegmentAccount, string CChangeMasterAcctPosting, string CMaintainScripwiseCharges, string CEmailId, string CInstitutionBrokerCode, string CSTPPathForFT, string CSTPPathForNsdl, string CStpPathForNseIT, string CCountryNname, int NAllowMultiLogin, int NAllowSingleSession, int NAllowSingleSignOn, int NSMSProvider, string CAsianFOSegmentAccount, string CAsianCurSegmentAccount, string CKraCompanyCode, string CMarStatement1, string CMarStatement2, string CMarStatement3, string CMarStatement4, string CMarStatement5, string COmgeoBrokerAcronym, string CSTPPathForDerFT, string CSTPPathForDerNsdl, string CSTPPathForDerNseIT, string CSTPPathForOmgeoCash, string CSTPPathForOmgeoDer, string COmgeoMachineID, string CNsdlKRACompanyCode, string CDotExKRACompanyCode, string CPathForCams, string Description, string Ccinnumber, string CDelRequestEndTime, string CChequePath, string CNeftPath, string CTransferPath, string cFicode, string cRegioncode, string cBranchcode, string cIpvorgcode, string cEmpCode, double NSEBIMTFNETWORTH, int naspuniqueid, string CIGNOREPANVERIFICATION, string strPledgeRequestTime, string strPledgeReqendTime, int NALTERNETSMSPROVIDER, System.DateTime DITRSTARTCASHDATE, System.DateTime DITRENDCASHDATE, System.DateTime DITRSTARTFODATE, System.DateTime DITRENDFODATE, System.DateTime DITRCASHMARKETDATE, System.DateTime DITRFOMARKETDATE, string strUccregdcutoffTime, string CLDCCMBACKOFFICE) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllShortageAllocation
    {
        public bllShortageAllocation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ExportIntMktShort(string FileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getInterMktShort(out System.Collections.Generic.List<string> RoleButton, string SettlementFilter, string Exchange, string BookType, int Settlement) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getInterMktShort(string SettlementFilter, string Exchange, string BookType, int Settlement, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetInternalCode(string InternalCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetShortageXMLFile(string FileName, string FilePath, string FilterCriteria, string tcInternalcode, System.DateTime tdPayoutdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile InternalMarketShortage(string SettlementFilter, string Exchange, string BookType, int Settlement, int AllowReduction, string InternalCode, string tcProductfilter, System.DateTime tdMarketdate, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllShortageDelivery
    {
        public bllShortageDelivery(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getExchProbableBreak(Model.ShortageDeliveryEntity param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getProbableBreak(Model.ShortageDeliveryEntity param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getProbableShortage(Model.ShortageDeliveryEntity param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getProbableShortDosFile(Model.ShortageDeliveryEntity objShortageDeliveryEntity) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSettlementDetails(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getShortageDelivery(int tnAngleselection, int tnDatasessionid, string tcBackEnd, string tcMainstring, string tcSubstring, int tnOnlymismatch, string tcShortagecriteria, string tcExchangecode, string tcBooktypecode, int tnStartsettlement, string tcNodelfilter, string tcPhysicalfilter, string tcDematfilter, string tcSettlementfilter, string tcExcelFileName, string tcFirmFilter, string tcProductfilter, System.DateTime tdMarketdate, bool p18) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string getShortageDeliveryRpt(object AngleSelection, int p1, string p2, string p3, string p4, int p5, object TransactionType, object ExchangeCode, object BookType, object Settlement, object NodelFilter, object PhysicalFilter, object DematFilter, object SettlementFilter, string Empty, string tcProductfilter, System.DateTime tdMarketdate, Model.ShortageDeliveryEntity entity) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getShortDeliveryDosFile(Model.ShortageDeliveryEntity objShortageDeliveryEntity) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSlipBookMaster
    {
        public bllSlipBookMaster(Model.modUser CurrentUserObj) { }
        public string ExProcSlipBookMast(Model.slipbookdetailsParam vGetProcSlipBookExeParm, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosSlipMaster(string ccboDepository, string ccboDepositoryBooktype, string tcfilename, int tncopies, int tnFileType, int nchkentDepo, int nchkentSliptype, string tcFirmname, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNBFCPoaClientSlipBookMaster(out System.Collections.Generic.List<string> RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getslipbook(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSmsCharges
    {
        public bllSmsCharges(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GenerateSmsCharges(System.DateTime tdJournaldate, string tcSpecialjv, string tcSeriescode, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcCreditAccount, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, int tnFilegeneration) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMasterDtls() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSmsClientDtls(string tcMainString) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSoftwareBehaviour
    {
        public bllSoftwareBehaviour(Model.modUser CurrentUserObj) { }
        public string CheckSwBehaviourRole(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSotwareBehaviour(int? RecordNum, bool AllRecords, out int count) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetSoftwareBehaviour(int PanCompulsory, int ThirdPartyCheque, int CheckDuplicateReceiptCheque, int CurrencyMinimum, int DerivativesMinimum, double IncDecMarketRate, double IncDecBrokerage, double IncDecNetrate, int HtmlPassword, int TurnBrokMinimum, int UsePanAsPassword, int InstitutionRateUpdate, int DisAllowCashInstrate, int DisAllowFoInstrate, int FlashZeroBrokerage, int BseAutoCustodian, int RunTurnForInstitution, int ClientExternalInterface, int RestrictAcctAccess, int ChkMakerReceiptAtho, int ChkMakerPaymentAtho, int StateStampCharges, int GraceOnRunning, double MaxBrokAllowed, int CheckerAllowDelete, int DratLeastAvg, double ProMarkUp, int IncludeBF, int PanConfirmation, int InclGlobBrok, int FoAllowNegative, int GenerateClientCode, string FinanceDrColorIndicator, string FinanceCrColorIndicator, int PanCategoryWise, int PrintReceiptVoucher, int PrintPaymentVoucher, int PrintJournalVoucher, int ChkMakerJournalAtho, int ExchangeLogoOptional, int GenerateFamilyCode, string HostName, string LoginUser, string LoginPassword, int PortNumber, int SplitSpanMVM, int IgnorePostingOfCharges, int IgnoreFirmName, int KycNumberOfDays, int CCMCheckerMaker, int DaysBeforeValidity, int RunSepForMut, string SMTPServer, string SMTPLoginName, string SMTPLoginPassword, int SMTPPortNumber, double UnrealizedCredit, int ContractAutoSequenceNumber, int UseInLDFTPTransfer, double GlobalBenToPoolChg, double OFFMarketChg, double IntSettleChg, string PANVerifAddr, int GlobalProductCharge, int Jvsegment, int nAllowOtherIncomeinmis, string HostName1, string LoginUser1, string LoginPassword1, int PortNumber1, int nTplus2ageing, double nTdspercentage, DateTime dClientValidCutoffdate, int nCclposting, int nSPLCLICustodian, string Cqrcodeprovider, int nMultiDPOTP, int NMFSTTDISPLAY, int NGLOBALSUBPOSTING, int NRUNLOTFORINSTITUTION) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSpanInterestCalculation
    {
        public bllSpanInterestCalculation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile SpanIntCalFillDetails(string tcOptionType, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SpaninterestcalculationCSV(string CsvFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSpanPenaltyJV
    {
        public bllSpanPenaltyJV(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getAccountDetails(Model.AccountDetailsReqParams objAccountDetailsReq, string AccountType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSettlementMaster(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile UpdateSpanPenalty(Model.SpanPenaltyJVRequestSC objSpanPenaltyJVRequest, System.DateTime dtTransDate, string strOptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSpanPickupMaster
    {
        public bllSpanPickupMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ChargeCodeSearch(string tcmainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSpanPickup(string tcChargeCode, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSpanPickUpDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ModifySpanData(System.Collections.Generic.List<Model.SpanPickup> _lstSpanData, string UserOperation, string oldChargCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SpanPickupData(System.Nullable<int> vRecordnumber, bool AllRecords, ref int vCount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SpanPickupExcel(System.Nullable<int> p0, bool p1, ref int vCount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSpanShortfallMasterDetails
    {
        public bllSpanShortfallMasterDetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Chargecodedet(string tcChargeCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDetail(string tcChargeCode, double lnRecNo, string tcCalledFor, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetSpanshortper(Model.ShortFallMasterSC _List, string tcUseraction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSpecialTermsConditionBrokerage
    {
        public bllSpecialTermsConditionBrokerage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getSpecialBrokOtherDtls(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetSpecialTermCondBrokerageUpdate(System.Collections.Generic.List<Model.SpecialTermsConditionBrokParam> vSpecialTermsConditionBrokParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSpecialTermsBrokDetails(string lcClientCode, string tcMainString, string tcSubString, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void SpecialBrokDele(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, int tnProductcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSqOffCtclTerminal
    {
        public bllSqOffCtclTerminal(Model.modUser CurrentUserObj) { }
        public string ExProcSqOffTermMast(Model.SqOffCtclTerminalParam vGetProcSqOffTermParam, string OptionTyp) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSqOffCtclTerminalDetails(string Optiontyp, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllStateSuperSaver
    {
        public bllStateSuperSaver(Model.modUser CurrentUserObj) { }
        public object getSYDALIASuperSaver(int tnSelection, System.DateTime tdStartdt, System.DateTime tdEnddt) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllStockLimit
    {
        public bllStockLimit(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ExportInspBookofAccounts(System.Collections.Generic.List<Model.InspBookofAcctsSC> _listBookAc, ref string tcBookAcFile, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getInspBookofAccounts(System.DateTime tdStartDate, System.DateTime tdEndDate, string PreFinancialYear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getStockLimitDetails(System.DateTime tdTransactionDate, ref string tcXmlFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllStockRecoBenToDel
    {
        public bllStockRecoBenToDel(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDosStockValuation(int tnAngleselection, System.DateTime tdHoldingupto, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, out string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getStockValuation(int tnAngleselection, System.DateTime tdHoldingupto) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Stockreco(System.DateTime tdPayindate, int tnAngleselection, System.DateTime tdAuctionPayindate, System.DateTime tdCloseoutdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile StockrecoBreakup(System.DateTime tdPayindate, int tnAngleselection, string tcClientcode, string tcBranchcode, string tcScripcode, System.DateTime tdAuctionPayindate, System.DateTime tdCloseoutdate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllStockReg
    {
        public bllStockReg(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile BranchMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ClientList(string lcFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile DPIDMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile StockRegister() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSubBrokVariation
    {
        public bllSubBrokVariation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getSubBrokFillMaster(string Cbranchcode, string lcFilter, string Criteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSubBrokMasterDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetSubBrokVariation(Model.SubBrokerageDetailSC vUccParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetSubBrokVarUpdate(Model.SubBrokerageDetailSC vUccParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSubGroupMaster
    {
        public bllSubGroupMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetSubfamily(int tnAngleselection, string tcMainString, string cOutputFileName, int NoOfCopies, string tcCompnayName, string cAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSubGroupMaster(System.Nullable<int> vRecordnumber, bool AllRecords, string vSubGroupCode, bool IsLoadCountry, string tcOptionType, out int vCount, out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSubGroupMasterSearch(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetSubGroupMaster(Model.FullFamilyMaster vSubGroupParam, string UserAction, out string gMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSubScrpChg
    {
        public bllSubScrpChg(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile FillSubscriptionCharges() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getlookup() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSubScrpCharge(System.DateTime tdTransactiondate, int tnDatasessionid, string tcFilepath, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcSpecialjv, string tcOffsetaccount, System.DateTime tdJournaldate, string tcSpecialbooktypecode, int tnSpecialvallan, ref string tcOutputfile, string tcChargesfilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSydaliaWMSReport
    {
        public bllSydaliaWMSReport(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile SpJavelineexport(Model.ModSydaliaWmsReport ModWMCReport, ref Model.clsZipFile SaveFile, ref string lcJavellinSuccessFileName, ref string lcJavellingErrorFileName, ref string lcJavellingLedgerFileName, ref string FileStatus) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllSystemConfigure
    {
        public bllSystemConfigure(Model.modUser CurrentUserObj) { }
        public String SetSystemConfiguration(Model.SystemSupport.modSystemConfigure vSystemConfigure) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTeamLeaderMaster
    {
        public bllTeamLeaderMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetTeamLeaderMaster(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, ref int vCount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetTeamLeaderMaster(Model.FullTeamLederMaster vTeamLeaderMasterParam, string UserAction, ref string gMessage) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTerminal
    {
        public bllTerminal(Model.modUser CurrentUserObj) { }
        public string DeleteTerminal(TerminalEntity o) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientNames(TerminalEntity o) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientsForDeletion() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMatchingClientNames(string ClientCode, string FirmNumber, string lcOptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getrmscatlookup(rmscatlookup rmscat, ref string[] RoleButton) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getrmschildcat() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSearchWindow(string strFilterCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTerm(string tcterminalcode, double lnRecNo, string tcCalledFor, ref string[] RoleButtonArrey, string tcoptname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTerminalAccCriteria(string strCondition) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTerminalDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTerminalDetails(int? vRecordnumber, bool AllRecords, ref int TotalCount, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTerminalDosFile(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string strExchange) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string insertfiledirect(Model.filedirectory filedirec, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile insertfilefetch(double lnRecNo, string tcCalledFor, ref string[] RoleButtonArrey, string CurrCRUDState) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertTerminal(TerminalEntity o) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setrmscatlookup(rmscatlookup rmscat, string tcUseraction, List<rmscatlookup> listselected) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setrmschildcat(rmschildcat rmschild, string tcUseraction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setTerm(Model.TerminalEntity o, string tcUseraction, string tcoptname, Model.generalsplitmodify splitmodify, Model.LoginMessageMaster _LoginMessageMaster) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateTerminal(TerminalEntity o) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTerminalBrokerage
    {
        public bllTerminalBrokerage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDosTerminalBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetDosTerminalBrokerage(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetTerminalBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetTerminalBrokerageUpdate(Model.TerminalBrokerageParam vTerminalBrokerageParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetTerminalBrokerageView(out int vCount, out System.Collections.Generic.List<string> RoleButton, System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetTerminalBrokerageView(System.Nullable<int> vRecordnumber, bool AllRecords, ref int vCount, bool SearchRecord, string lcOownCode, string tcOptionType, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllThirdHolder
    {
        public bllThirdHolder(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getThirdholder(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTradingmemberMaster
    {
        public bllTradingmemberMaster(Model.modUser CurrentUserObj) { }
        public string ExProcTradingmemberMast(Model.TradingMemberParam vGetProcsTradingMemParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTradingmemberMaster(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTraidingClientDetails(string tcMainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTransBillDataCheck
    {
        public bllTransBillDataCheck(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getTransBillDataCheckDetails(Model.modTrnasBillDataCheckparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTransactionBook
    {
        public bllTransactionBook(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile Autoholdsettlementinstruction(int tnDatasessionid, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreArstatus, System.DateTime tdExecutiondate, string tcDepository, int tnAcrossExchange, int tnIgnoreauction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Basket(string tcExchgroupvallan, string tcClientfilter, System.DateTime tdTransactiondate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile geFundSecurtiClient(DateTime tdTrandate, DateTime tdVoucherDate, int tnBatchnumber, string tcClientcode, DateTime tdEndDate, bool IsRaiseException) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBouncedRecordsPDF(System.Collections.Generic.List<Model.ModSebiFlushClient> listsebi) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getBrokerage(System.Collections.Generic.List<Model.getSettlementMaster> _Settlement, System.DateTime tdStartdate, int tnAngleselection, string tcTransactiontype) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCashEquivalentBalance(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnMargin, int tnCustodian, ref string XMLFileName, ref string ExpFileName, int tnNewformat, int tnSummaryfile, string tcCommodityfirmnumber, int tnExcludepro, string tcOption, int tnIncludefdrandepi, int tnOnlcommodityclients, string tcExchangeOperation, int tnGrossDebtorsCreditors) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDematregister(string tcSettlementfilter, string tcTransactiontype, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcScripfilter, string tcClientfilter, bool IsZoom) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDematRequestRegister(System.DateTime tdStartdate, System.DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosBasket(string tcFilename, System.DateTime tdTransactiondate, int tnFileType, int tncopies, string tcfilename1, string OptionType, out string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosDailyTransaction(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, ref string p_OutputType, System.DateTime DtStartDate, System.DateTime DtEndDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosDematregister(string tcSettlementfilter, string tcTransactiontype, System.DateTime tdTransactiondate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcScripfilter, string tcClientfilter, bool IsZoom, out string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosMargin(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosNBFCRegister(System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosNotionalRegister(System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, ref string p_OutputType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosPledgeRegister(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOrderDataby, int tnFileType, int tncopies, string tcfilename, string OptionType, ref string p_Output, int tnOnlyError) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getDosSaudaregister(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, int tnZeroBrokerage, out string p_OutputType, int tnOnlyError) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getImageSEBI(System.DateTime tdTrandate, string ClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getImportedPOAStk(System.DateTime tdStartdate, System.DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMargindetails(System.DateTime tdStartdate, System.DateTime tdEnddate, string OptionTyp) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNBFCRegister(string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNotionalRegister(string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getPledgeRegister(System.DateTime tdStartdate, System.DateTime tdEnddate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSaudaregisterRefresh(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string Option, int tnZeroBrokerage, System.DateTime DtStartDate, System.DateTime DtEndDate, bool tlIgnoreDate, int tcselection, int tnIgnoreLMS, int tnIgnoreNRI, int tnIgnoreSEBIMTF, Model.SauRegParam _SauRegParam) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTransactionDetails(System.DateTime tdTransactiondate, string Optiontyp) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile PoaTransfer(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDematsettlementfilter, System.DateTime tdTransactiondate, string tcDepository, string tcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string PoaTransferadd(string tcInstructionxmlfile, string tcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveDematReqRegister(string tcDematReqFile, System.DateTime tdTransactiondate, string OptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SavePendingtoInProcess() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string saveSEBIMtfOTP(string cTradexmlfile, string tcMachineIP, string tcDoneAt) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTransactionDeletion
    {
        public bllTransactionDeletion(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientlisttable(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTransactionData(string Cashsettlementfilter, string Fosettlementfilter, System.DateTime tdStartdate, string Clientfilter, string Scripfilter, int tnInstitutionalmarker, string Transactiontype, string Excashsettlementfilter, string ExFosettlementfilter, string tchecklockstatus, string tcTradesource) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string setDelteFileName(string lcFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTransactions
    {
        public bllTransactions(Model.modUser CurrentUserObj) { }
        public clsZipFile getTransactionDosFile(string ClientCode, Model.NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTransactions(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, int tnStockExchangeCode, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetTxnReportName(Model.NotionalPrfLossFilterCriteria objNotionalProfitLoss) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTurnOverBrokStartDt
    {
        public bllTurnOverBrokStartDt(Model.modUser CurrentUserObj) { }
        public string CheckClientMaster(string tcClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string DeleteData(string tcClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetJournalDetail(string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetTurnBrokClilist(string tcMainList) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string InsertData(string tcClientcode, System.DateTime dtStartDate, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string[] RoleCheck(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTurnOverBrokerage
    {
        public bllTurnOverBrokerage(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetDosTurnOverBrokerage(out string p_OutputType, string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetTurnOverBrokerageBrowse(string tcMainstring, string tcSubstring, string tcOptionType, string tcOptionSelected, ref string p_Error) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetTurnOverBrokerageUpdate(Model.TurnOverBrokerageMasterParam vTurnOverBrokerageMasterParam, string UserAction, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetTurnoverBrokerageView(out int vCount, out System.Collections.Generic.List<string> RoleButton, int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcDevice, string tcOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTurnoverBudget
    {
        public bllTurnoverBudget(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBudgetDetails(Model.ModTurnoverSC Param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SaveBudget(string tcFilename, int inapplybudget, string icstartmonth) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTurnoverChargesRefund
    {
        public bllTurnoverChargesRefund(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile bllTurnoverChargesRefundFill(string tcOption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile ChequeBounceChargesDetails(Model.getTurnChargesRefund param, out string tcOutputfile, out Model.clsZipFile lozip, out Model.clsZipFile JvOutFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetProductBrokerage(Model.getTurnChargesRefund TurnChargesRefund) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTurnChargesRefund(Model.getTurnChargesRefund TurnChargesRefund, ref string tcOutputfile, ref Model.clsZipFile SaveFile, ref string jvSaveFileMsg, ref string jvFileSave, ref string dpFileSave, ref string CsvFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile SaveChequeBounceChargesDetails(Model.getTurnChargesRefund param, string tcChequexmlfile, out Model.clsZipFile JvOutFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllTurnoverdetails
    {
        public bllTurnoverdetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientTurnplusbrok(Model.ModTurnoverSC _Turnover) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public List<Model.clsZipFile> getDosClientTurnplusbrok(Model.ModTurnoverSC _Turnover, string tcfilename, int tncopies, int tnFileType, string OptionTyp, out string p_OutputType, int p6) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getSEBIMTFClientlist(Model.ModClientlist _Client) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getTurnovrClient(int tnAngleselection, string tcOrdercriteria, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcClientfilter, string lcFilter) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile Sebimtfclientreport(Model.ModTurnoverSC _Param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllUccRegistration
    {
        public bllUccRegistration(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile CreateKraUccfile(System.Collections.Generic.List<Model.GetFirmMaster> lstFirm, string tcxmlfilename, string tcExportType, int tnClientSelection, int tnOnlyUnexported, int tnEntireBranch, string tcBranchcode, string tcStartClient, string tcEndClient, int tnIgnoreInactivecl, int tnonlyModified, bool tlKra, bool tlFatca, string tcClientCategory, out System.Collections.Generic.List<string> lcOutFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.List<Model.clsZipFile> CreateUCCFile(string tcXmlfile, int tnSelectiveclient, int tnOnlyUnexported, int tnOnlyPAN, int tnEntireBranch, string tcBranchcode, string tcStartClient, string tcEndClient, int tnBatchnumber, int tnIgnoreInactivecl, int tnCompulsorybank, int tnBulkModification, int tnClearExportedcl, int tncashorderivative, int tnonlyModified, int tnBankBranch, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnBulkEmailmobilemodification, int tnUIDUpdation, int tnCommodityItemsTradingstatus, bool tbAPIlink, System.Collections.Generic.List<Model.tblld> _mlist, int tnBulkIncome, int tnAccountclosure, int tnBseCustodian) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string ExecuteUccResponce(string tcFirmnumber, string tcExchOperation, string tcResponcefile, bool tlKraucc) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetBranch() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetExchange(ref string[] Option) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetFirm() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetSearchClient(string tcfirmfilter, string tcFiletrcond, string tcBranchFilter, string tcSubmainstring) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetUCCClientlist(string tcExchcode, int tnCompulsoryBank, int tnOnlyUnexportedClients, int tnIgnoreInActiveclient, int tnExportOnlyPan, int tnEntireclient, string tcStartClient, string tcEndclient, int tnentirebranch, string tcStartBranch, string tcOpeningDatecriteria, bool tlEntiredate, bool tlModifiedDate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcfirmnumber, string tcExchOperation, bool tlCashsegment, bool tlKraucc, int tnBulkemailmobile, int tnCommodityItemsTradingstatus, int tnBulkIncome, int tnAccountclosure) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllUltimateStatusDelivery
    {
        public bllUltimateStatusDelivery(Model.modUser CurrentUserObj) { }
        public clsZipFile getGeneralUltimateStatusDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getNetFinalClientList(int _Angleselection, string _Ordercriteria, string _MainString, System.DateTime tdPoadate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getNetFinalDelivery(int tnAngleselection, string tcFirmFilter, System.DateTime tdStartdate, int tnProductgroup, string tcClientfilter, string tcScripfilter, int tnLoginfirm, string _ProductFilter, int tnOnlymismatch, bool IsDashBoad) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getUltimateDosFile(string ClientCode, Model.UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllUnMarkBankRecon
    {
        public bllUnMarkBankRecon(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getBankResponse(System.Collections.Generic.List<Model.UnMarkBankReconData> lstBankResponse, ref Model.clsZipFile loOutFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCALTATRAContract(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcScripmasterfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile UnMarkBankRecon(System.Collections.Generic.List<Model.UnMarkBankReconData> lstUnMarkBankReco, string OptionName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllUnpledgeRequest
    {
        public bllUnpledgeRequest(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetPledgeDetails(string tcoption) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getpledgeSummaryDetails(Model.modPledgeRequestparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getUnpledgeReqDetails(Model.modPledgeRequestparam param) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SavePledgeResponce(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SavepledgeSummaryDetails(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string UpdateUnpledgerequest(string fileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllUnregisteredSubBrok
    {
        public bllUnregisteredSubBrok(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getUnregisteredSubBrok(string Clientcode, System.DateTime ldStartDate, System.DateTime ldEndDate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllUserConfig
    {
        public bllUserConfig(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetAllTemplates() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetCompanyMastertDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public byte[] GetFormDefaultParam(string cOptionName, int nReportCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetReportSettings() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public byte[] getUserConfigDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SendForgetPassword(string cUserID, string cUserName, string cFirmNumber, string cEmailID, string cMobileNo, string cSendingFrom, out string vVerificationCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.Collections.Generic.Dictionary<string, string> SendOTP(string cUserID, string cFirmNumber, Model.OtpMedium cOtpMedium) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string SetUserPassword(string cUserID, string cUserName, string cFirmNumber, string cPassword, string cVerificationCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void UpdateSelectedTemplate(int ID, string lcAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void UserConfig(Model.Login.modUserConfig UserConfig1) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public modUser WELTEZASingleSign(string Token, string WELTEZAFirmNo, string WELTEZAFayear) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllValidateBillDataGeneration
    {
        public bllValidateBillDataGeneration(Model.modUser CurrentUserObj) { }
        public System.String GlobalBillDataGeneration(System.Collections.Generic.List<Model.BillDataGenerationEntity> _objBillDataGenerationEntity) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public System.String ValidateBillDataGeneration(Model.BillDataGenerationEntity _objBillDataGenerationEntity, bool p1) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllVoucharSeriesMaster
    {
        public bllVoucharSeriesMaster(Model.modUser CurrentUserObj) { }
        public string ExProcVovSeriesMast(Model.GetVoucharSeriesParam vGetProcVovSeriesMastExeParm, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientlisttable(string lcBankcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getVovSeriesMaster(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllWMSDetails
    {
        public bllWMSDetails(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile get2or3dpdetails(string Clientcode, string Optiion) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getClientlisttable(string lcBankcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public clsZipFile getClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string WMSUpdateData(string FileName, string Optiion) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllWebPortalAuthentication
    {
        public bllWebPortalAuthentication(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetWebAuthenticationMasterEdit(string lcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetWebAuthenticationMasterUpdate(object vWebPortalAuthenticationParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetWebAuthenticationMasterView(string lcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public bool ValidateWebAuthenDuplicate(string lcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public bool ValidateWebAuthenRemoval(string lcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void WebAuthenticationDele(string tcClientcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllWebPortalBrokerage
    {
        public bllWebPortalBrokerage(Model.modUser CurrentUserObj) { }
        public string GetWebPortalBrokerageParaUpdate(object vWebPortalBrokerageParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getWebPortalBrokOtherDtls(out string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetWebPortalBrokrageParaEdit(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, int tnProductcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetWebPortalBrokrageParaView(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, int tnProductcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public void WebBrokerageServiceDele(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcClientcode, string tcScripcode, int tnProductcode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllWriteOffBal
    {
        public bllWriteOffBal(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile ExProcWriteOff(Model.WriteOffExProcParam vGetWriteOffExProcExeParm, string icfiledirectoryPath, int nchkFilegen, string FileName, ref Model.clsZipFile OutputDatFile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getWritoffBal() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllYesBankReceipt
    {
        public bllYesBankReceipt(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile AtomBankAdd(string tcAtombankXmlfile, string BranchCode, int tnThirdpartycollection, string tcThirdPartyaccount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile AtomYesBankAdd(string fileName, string tcYesbankXmlfile, string tdVoucherdate, string tcSeriescode, string tcSeriestag, string Narration1, string Narration2, string Narration3, string Narration4, string tcCashbankcode, string tcExchangecode, string tcFilepath, string tcYesbankcode, System.DateTime tdShortDate, string OptionName, ref string tcVoucherfile, ref Model.clsZipFile vFileDetail, int tnPurpose) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetAccountNumber(string ClientCode, string AccountNumber, string tcOptionType, ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetClientCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNarrationCode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetYesBankImage(string ImageName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile PaymentImportData(string tcAtombankXmlfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile YesBank(string FileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile YesBankAdd(string fileName, string tcYesbankXmlfile, System.DateTime tdVoucherdate, string tcSeriescode, string tcSeriestag, string Narration1, string Narration2, string Narration3, string Narration4, string tcCashbankcode, string tcExchangecode, string tcFilepath, string tcYesbankcode, System.DateTime tdShortDate, string OptionName, int tnPurpose, ref string tcVoucherfile, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllZonalMaster
    {
        public bllZonalMaster(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetZonal(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, out int vCount) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public string GetZoneDetails(Model.ZonalParam vZonalParam, string UserAction) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class blldpc9fileconversion
    {
        public blldpc9fileconversion(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getDpc9file(System.Collections.Generic.List<Model.Dpc9fileconvert> mlistdpc9, ref string tcdpc9file, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllexbill
    {
        public bllexbill(Model.modUser CurrentUserObj) { }
        public string Bloombergcode() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllfirstholder
    {
        public bllfirstholder(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getfirstholder(string tcClientCode) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllgetNorkomMast
    {
        public bllgetNorkomMast(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getNorkomMasterDetails(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile LD_GetNorkomMast(int tnEntireDate, int tnEntireModified, System.DateTime tdFromDate, System.DateTime tdToDate, int tnEntireBranch, string tcBrcode, int tnEntireRegion, string tcRegCode, ref string p_Error, ref string tcXmlFileName) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllmutualfundSM
    {
        public bllmutualfundSM(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile getcanaraexport(string tcfilename) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getCanclibank(string tcOpt, int tnEntireClient, string tcStartclientcode, string tcEndclientcode, string tcClientfilter, string FileExt) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getdealerrank(Model.dealerranking vparam, out string lcFilename, out Model.clsZipFile tcdealerfile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getMFscripexchange(Model.modmutualfundSM vmutualfsm) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getregofsec(System.DateTime tdStartDate, System.DateTime tdEndDate, string tcStartclientcode, string tcEndclientcode, string tcClientfilter, int tnAngleselection, string tcFirmfilter, string tcoptname, int tnEntireProduct, string tcProductfilter, ref string lcuccrecofile) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllstocklimitviolation
    {
        public bllstocklimitviolation(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetFirm(ref string[] RoleButtonArrey) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getNBFCScripExpo(string tcfirmnumber, System.DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, int tnAscendingorder, string tcOrderwise) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile getStocklimitViolationDosFile(string tcfirmnumber, System.DateTime tdPOAdate, int tnIgnorefirm, string tcNBFCfirmnumber, string txtfilename, int tnCopies, string tcTelnofen, int tnAscenorder, string tcOrderwise, double tnTurnover, string tcOutputType, string tcPoadate) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}
