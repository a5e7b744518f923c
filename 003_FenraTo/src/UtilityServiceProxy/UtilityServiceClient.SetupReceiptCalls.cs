/*
 * Passes each call straight through to a remote service and returns its reply. Every public method
 * hands its arguments, unchanged and in the same order, to the operation of the same name on
 * base.Channel, which is the channel that ClientBase<UtilityService> builds from its endpoint.
 * Results come back as a return value, and for some operations also through out or ref arguments
 * filled from the reply. No method keeps state, checks its input or catches errors, so the
 * inherited channel is the only shared state and any communication or fault exception reaches the
 * caller directly. Because the class also implements UtilityService, each signature here must stay
 * identical to that interface.
 */
namespace FenraTo.UtilityServiceProxy {
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Ink;
    using System.Windows.Markup;
    using System.Windows.Media.Animation;
    using Model;
    using System.Collections.Generic;
    using System.ServiceModel;


    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {        

        /// <summary>
        /// Sends three lists of PrePrintedCommonContractNCDEXSC and the isMergeContractSetting flag
        /// in one request and returns the service's string reply. The proxy does not check the
        /// lists for null or emptiness, so whatever the caller passes reaches the service as is.
        /// </summary>
        public string SaveCommonContractNSDEXSetup(List<PrePrintedCommonContractNCDEXSC> lst, List<PrePrintedCommonContractNCDEXSC> lstExch, List<PrePrintedCommonContractNCDEXSC> lstBranch, bool isMergeContractSetting) {
            // ClientBase opens the channel on the first call if Open was not called first. If the
            // channel faults, this call and every later call through the same client throw until a
            // new client instance is created.
            return base.Channel.SaveCommonContractNSDEXSetup(lst, lstExch, lstBranch, isMergeContractSetting);
        }

        /// <summary>
        /// Has the same three-list shape as the previous call but with
        /// PrePrintedCommonContractMCXSC items. The lists are serialized into the request, so
        /// changes the service makes to them are not seen in the caller's lists.
        /// </summary>
        public string SaveCommonContractCALTATRA(List<PrePrintedCommonContractMCXSC> lst, List<PrePrintedCommonContractMCXSC> lstExch, List<PrePrintedCommonContractMCXSC> lstBranch, bool isMergeContractSetting) {
            return base.Channel.SaveCommonContractCALTATRA(lst, lstExch, lstBranch, isMergeContractSetting);
        }

        /// <summary>
        /// Takes no arguments, and each call is a separate round trip to the service. Callers that
        /// need the result more than once should keep the returned clsZipFile rather than call
        /// again.
        /// </summary>
        public clsZipFile getBranchCodeNSDX() {
            return base.Channel.getBranchCodeNSDX();
        }
        
        public clsZipFile getBranchCode() {
            return base.Channel.getBranchCode();
        }        
        
        /// <summary>
        /// The three parameterless branch lookups differ only in the service operation they reach.
        /// Calling the wrong one compiles and returns that operation's data, and the proxy raises
        /// no error.
        /// </summary>
        public clsZipFile getBranchCodeCash() {
            return base.Channel.getBranchCodeCash();
        }        

        /// <summary>
        /// OptionType is a String passed beside the two codes. The proxy treats all three as opaque
        /// text and leaves the service to decide which values are valid.
        /// </summary>
        public  clsZipFile getBillSetup(string tcExchCode, string tcBranchCode, String OptionType) {
            return base.Channel.getBillSetup(tcExchCode, tcBranchCode, OptionType);
        }
        
        /// <summary>
        /// isGlobalSetting travels in the same request as the three PrePrintedBillSetupSC lists, so
        /// the service receives the flag and the lists together rather than in separate calls.
        /// </summary>
        public string SaveBillSetup(List<PrePrintedBillSetupSC> lst, List<PrePrintedBillSetupSC> lstExch, List<PrePrintedBillSetupSC> lstBranch, bool isGlobalSetting) {
            return base.Channel.SaveBillSetup(lst, lstExch, lstBranch, isGlobalSetting);
        }

        /// <summary>
        /// Keep the list order lst, lstExch, lstBranch the same as the interface. All three lists
        /// share one type, so a swap at a call site compiles and is only noticed by the service.
        /// </summary>
        public string SaveBillSetupCash(List<PrePrintedBillSetupCashSC> lst, List<PrePrintedBillSetupCashSC> lstExch, List<PrePrintedBillSetupCashSC> lstBranch, bool isGlobalSetting) {
            return base.Channel.SaveBillSetupCash(lst, lstExch, lstBranch, isGlobalSetting);
        }
        
        /// <summary>
        /// lstBSEScripDet is an out argument. It is unassigned on entry and holds the list read
        /// from the reply once the call returns, alongside the string result.
        /// </summary>
        public string TransferNseBooktype(out List<BookTypeTransfer> lstBSEScripDet, string tcFilename, string tcExch, string tcExchOperation, int tnCorporateaction, string OptionName, string tcBooktype, System.DateTime dtTrans, string tcSegment) {
            return base.Channel.TransferNseBooktype(out lstBSEScripDet, tcFilename, tcExch, tcExchOperation, tnCorporateaction, OptionName, tcBooktype, dtTrans,  tcSegment);
        }
        
        /// <summary>
        /// tcBSEFilename and tcNSEfilename are adjacent strings, so swapping them at a call site
        /// compiles and is only caught by the service.
        /// </summary>
        public clsZipFile BSENseScripcreation(string tcBSEFilename, string tcNSEfilename, string OptionName, System.DateTime dtTransDate, string tcBseNsecombinefile) {
            return base.Channel.BSENseScripcreation(tcBSEFilename, tcNSEfilename, OptionName, dtTransDate, tcBseNsecombinefile);
        }
        
        /// <summary>
        /// tdFrom and tdTo are forwarded without any check. A range where tdFrom falls after tdTo
        /// is left for the service to handle.
        /// </summary>
        public clsZipFile getLockDetail(System.DateTime tdFrom, System.DateTime tdTo, string Optionname) {
            return base.Channel.getLockDetail(tdFrom, tdTo, Optionname);
        }
        
        /// <summary>
        /// The three DateTime values dtCBRec, dtCBPay and DtJouEntry are forwarded in exactly that
        /// order. chkDinCrit is an int rather than a bool, so the caller supplies whatever number
        /// the service expects.
        /// </summary>
        public string updateLockUnlock(string tcLockUnlockfile, int chkDinCrit, System.DateTime dtCBRec, System.DateTime dtCBPay, System.DateTime DtJouEntry) {
            return base.Channel.updateLockUnlock(tcLockUnlockfile, chkDinCrit, dtCBRec, dtCBPay, DtJouEntry);
        }

        /// <summary>
        /// p_Error is passed by ref. The caller's value is sent to the service and then replaced by
        /// the value from the reply, so reading it afterwards gives the service's text, not the
        /// text the caller passed in.
        /// </summary>
        public clsZipFile getMemberShipCode(string tcExchange, ref string p_Error) {
            return base.Channel.getMemberShipCode(tcExchange, ref p_Error);
        }
        
        public clsZipFile getPortfolioProduct() {
            return base.Channel.getPortfolioProduct();
        }
        
        /// <summary>
        /// One call yields two results: the returned clsZipFile and _FileExport, an out argument.
        /// The int flags tnEntireProduct, tnTerminalExport, tnOnlynbfc and tnEntirebranch can be
        /// swapped by type, so their order must follow the interface exactly.
        /// </summary>
        public clsZipFile getPortfolioexport(out clsZipFile _FileExport, System.DateTime tdStartDate, System.DateTime tdEndDate, string tcClientFilter, string tcSegment, int tnAngleSelection, bool ShowDataGrid, int tnEntireProduct, string tcProduct, int tnTerminalExport, int tnOnlynbfc, int tnEntirebranch, string tcBranchfilter) {
            return base.Channel.getPortfolioexport(out _FileExport, tdStartDate, tdEndDate, tcClientFilter, tcSegment, tnAngleSelection, ShowDataGrid, tnEntireProduct, tcProduct, tnTerminalExport,tnOnlynbfc, tnEntirebranch,tcBranchfilter);
        }
        
        /// <summary>
        /// tnOnlynbfc is the last argument here but sits in the middle of getPortfolioexport's
        /// list, so the two calls cannot share argument lists by position.
        /// </summary>
        public clsZipFile getMilesClientListTable(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter,int tnOnlynbfc) {
            return base.Channel.getMilesClientListTable(_Angleselection, _Ordercriteria, _MainString, _tcFirmFilter, tnOnlynbfc);
        }
        
        /// <summary>
        /// Only the two strings are sent. The proxy never opens tcFileName itself.
        /// </summary>
        public string TransferMaxPosLmt(string tcFileName, string tcFirm) {
            return base.Channel.TransferMaxPosLmt(tcFileName, tcFirm);
        }
        
        public clsZipFile GetFirmListForMaxPos() {
            return base.Channel.GetFirmListForMaxPos();
        }
        
        /// <summary>
        /// The single DelSebiPayout object is serialized into the request, and the service's string
        /// reply is returned unchanged.
        /// </summary>
        public string InsertSebipayout(DelSebiPayout listSeb) {
            return base.Channel.InsertSebipayout(listSeb);
        }
        
        public string UpdateInterestRate(string tcFilename) {
            return base.Channel.UpdateInterestRate(tcFilename);
        }
        
        /// <summary>
        /// lnFilesize is a long, so sizes beyond the int range pass through without truncation. The
        /// list and both file names travel in one request.
        /// </summary>
        public clsZipFile CompanyIssueDetails(List<ScripIssueSizeSC> lstCompIssueDet, string tcExchangeCode, string tcMainfilename, long lnFilesize) {
            return base.Channel.CompanyIssueDetails(lstCompIssueDet, tcExchangeCode, tcMainfilename, lnFilesize);
        }
        
        /// <summary>
        /// Ends with the same pair as CompanyIssueDetails, tcMainfilename then lnFilesize, but
        /// takes a file name where that method takes a list.
        /// </summary>
        public clsZipFile companyIssueSizeforNSE(string tcfilename, string tcExchangeCode, string tcMainfilename, long lnFilesize){
            return base.Channel.companyIssueSizeforNSE(tcfilename, tcExchangeCode, tcMainfilename, lnFilesize);
        }

        public clsZipFile FOGetExchList() {
            return base.Channel.FOGetExchList();
        }

        public string GetFOContractMultiplier(string tcfilename, string tcExchangecode) {
            return base.Channel.GetFOContractMultiplier(tcfilename, tcExchangecode);
        }

        public string UpdateFirmName(string tcoldfirmname, string tcnewfirmname) {
            return base.Channel.UpdateFirmName(tcoldfirmname, tcnewfirmname);
        }

        /// <summary>
        /// Returns one list of strings and fills RoleButton with a second list through an out
        /// argument. Both lists come from the same reply message.
        /// </summary>
        public List<string> RoleCheckforChangeFirm(out List<string> RoleButton, string tcOptionType) {
            return base.Channel.RoleCheckforChangeFirm(out RoleButton, tcOptionType);
        }

        public clsZipFile GetClientAnnexure(string tcExchange) {
            return base.Channel.GetClientAnnexure(tcExchange);
        }

        public clsZipFile getFirmDetails() {
            return base.Channel.getFirmDetails();
        }

        /// <summary>
        /// Returns a clsZipFile rather than a string, so callers read the service's answer from
        /// that object.
        /// </summary>
        public clsZipFile SaveRakshakDetails(List<RakshakActSC> lstRakshak) {
            return base.Channel.SaveRakshakDetails(lstRakshak);
        }

        /// <summary>
        /// The adjacent strings tcpledgeedpid and tcpledgeedpcode must stay in this order.
        /// lnclearingtype is an int that closes the list.
        /// </summary>
        public clsZipFile GetObreTroLienDetails(string tcFilename, string OptionName, System.DateTime dtTrans, string tcpledgeedpid, string tcpledgeedpcode, int lnclearingtype) {
            return base.Channel.GetObreTroLienDetails(tcFilename, OptionName, dtTrans, tcpledgeedpid, tcpledgeedpcode, lnclearingtype);
        }

        /// <summary>
        /// Every argument except tdTransactiondate and tnSettlement is a string, so most swaps
        /// between them compile without complaint.
        /// </summary>
        public clsZipFile GetAutoStrikemodification(System.DateTime tdTransactiondate, string tcExistingpositionfile, string tcAdjustedpositionfile, string tcSymbol, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcParentbroker) {
            return base.Channel.GetAutoStrikemodification(tdTransactiondate, tcExistingpositionfile, tcAdjustedpositionfile, tcSymbol, tcExchangecode, tcBooktypecode, tnSettlement, tcParentbroker);
        }

        /// <summary>
        /// The out arguments come first, tcFileName then opdate, and both are assigned from the
        /// reply before the clsZipFile is returned. The doubles tnPenaltyamount and tnSttcharges
        /// are passed without any rounding by the proxy.
        /// </summary>
        public clsZipFile NseAuctionFileTransfer(out string tcFileName, out System.DateTime opdate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcAuctionfile, string tcReportfile, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, double tnPenaltyamount, int tnCsvfile, int tnFtpfileselection, double tnSttcharges, int tnAddDollar, string tcFobgfile) {
            return base.Channel.NseAuctionFileTransfer(out tcFileName, out opdate, tcExchangecode, tcBooktypecode, tnSettlement, tcAuctionfile, tcReportfile, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnPenaltyamount, tnCsvfile, tnFtpfileselection, tnSttcharges, tnAddDollar, tcFobgfile);
        }
        
        /// <summary>
        /// The out arguments here are in the reverse order of NseAuctionFileTransfer, opdate before
        /// tcFileName. An argument list written for one method will not fit the other by copying.
        /// </summary>
        public clsZipFile BseAuctionFileTransfer(out System.DateTime opdate, out string tcFileName, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcAuctionfile, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, int tnSelfAuction, int tnAutobreakup, int tnChargeServicetax, int tnAspermarkup, int tnAddDollar) {
            return base.Channel.BseAuctionFileTransfer(out opdate, out tcFileName, tcExchangecode, tcBooktypecode, tnSettlement, tcAuctionfile, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnSelfAuction, tnAutobreakup, tnChargeServicetax, tnAspermarkup, tnAddDollar);
        }

        public clsZipFile getReversepaymentdet(string tcPaymentfile) {
            return base.Channel.getReversepaymentdet(tcPaymentfile);
        }
        
        public clsZipFile ExportReversepayment(string tcPaymentfile, string tcDebitAc, string tcJvseriescode, string tcReceiptseriescode, System.DateTime tdTransactiondate, System.DateTime tdJvdate, string tcJvnarrationcode, string tcJvnarration1, string tcJvnarration2, string tcJvnarration3, string tcJvnarration4, System.DateTime tdRecdate, string tcRecNarrationcode, string tcRecnarration1, string tcRecnarration2, string tcRecnarration3, string tcRecnarration4) {
            return base.Channel.ExportReversepayment(tcPaymentfile, tcDebitAc, tcJvseriescode, tcReceiptseriescode, tdTransactiondate, tdJvdate, tcJvnarrationcode, tcJvnarration1, tcJvnarration2, tcJvnarration3, tcJvnarration4, tdRecdate, tcRecNarrationcode, tcRecnarration1, tcRecnarration2, tcRecnarration3, tcRecnarration4);
        }

        public clsZipFile GetMasterdet() {
            return base.Channel.GetMasterdet();
        }
        
        public string Updatereversalpayreq(string tcPaymentreversal) {
            return base.Channel.Updatereversalpayreq(tcPaymentreversal);
        }
        
        
            /// <summary>
            /// All filters travel inside one ClientDealerMappingParamSC object. New fields on that
            /// type reach the service without changing this signature.
            /// </summary>
            public clsZipFile GetDealerclmapping(ClientDealerMappingParamSC mMappingParamSC) {
            return base.Channel.GetDealerclmapping(mMappingParamSC);
        }
        
        /// <summary>
        /// tcProductfile is an out argument placed first. The eleven inputs that follow are
        /// forwarded in order, and tlOmnesysfile is the only bool among them.
        /// </summary>
        public clsZipFile InvclientParticipantcode(out string tcProductfile, string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreProvider) {
            return base.Channel.InvclientParticipantcode(out tcProductfile, tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, tcVersionnumber, tlOmnesysfile, tnTimeselection, tdStartdate, tdEnddate, tnIgnoreProvider);
        }
        
        /// <summary>
        /// The parameter list is identical to InvclientParticipantcode, so calling the wrong method
        /// compiles and differs only in the service operation reached.
        /// </summary>
        public clsZipFile InvautoSqroffenabled(out string tcProductfile, string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnoreProvider) {
            return base.Channel.InvautoSqroffenabled(out tcProductfile, tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, tcVersionnumber, tlOmnesysfile, tnTimeselection, tdStartdate, tdEnddate, tnIgnoreProvider);
        }
        
        /// <summary>
        /// Shares its first ten inputs with InvclientParticipantcode but replaces that method's
        /// last argument with three ints: tnOnlymodified, tnIgnoreprovider and tnIncludeIPO.
        /// </summary>
        public clsZipFile Invclientsegmentenabled(out string tcProductfile, string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, bool tlOmnesysfile, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlymodified, int tnIgnoreprovider, int tnIncludeIPO) {
            return base.Channel.Invclientsegmentenabled(out tcProductfile, tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, tcVersionnumber, tlOmnesysfile, tnTimeselection, tdStartdate, tdEnddate, tnOnlymodified, tnIgnoreprovider, tnIncludeIPO);
        }
        
        /// <summary>
        /// tlOmnesysfile comes after tnIgnorefirm near the end, not after tcVersionnumber as in the
        /// Inv calls above, so their argument lists cannot be reused by position.
        /// </summary>
        public clsZipFile btstinfo(out string tcbtstfile, string tcFilepath, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, string tcFirmfilter, string tcVersionnumber, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirm, bool tlOmnesysfile, int tnIgnoreProvider) {
            return base.Channel.btstinfo(out tcbtstfile, tcFilepath, tnEntireclient, tcClientlike, tnOnlyactiveclient, tcFirmfilter, tcVersionnumber, tnTimeselection, tdStartdate, tdEnddate, tnIgnorefirm, tlOmnesysfile, tnIgnoreProvider);
        }
        
        /// <summary>
        /// The two out strings, tcActivefile then tcInactiveclient, are both assigned from the
        /// reply. The remaining inputs follow them.
        /// </summary>
        public clsZipFile Nowinactiveclient(out string tcActivefile, out string tcInactiveclient, string tcFilepath, int tnIgnorefirm, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, bool tlOmnesysfile) {
            return base.Channel.Nowinactiveclient(out tcActivefile, out tcInactiveclient, tcFilepath, tnIgnorefirm, tnEntiredate, tdStartdate, tdEnddate, tlOmnesysfile);
        }
        
        /// <summary>
        /// tnAcrossdealer sits just before tlOmnesysfile. Every other flag in this list is an int.
        /// </summary>
        public clsZipFile Nowclearassign(out string tcNowclexchange, string tcFilepath, int tnIgnorefirm, int tnEntireclient, string tcClientlike, int tnOnlyactiveclient, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAcrossdealer, bool tlOmnesysfile) {
            return base.Channel.Nowclearassign(out tcNowclexchange, tcFilepath, tnIgnorefirm, tnEntireclient, tcClientlike, tnOnlyactiveclient, tnTimeselection, tdStartdate, tdEnddate, tnAcrossdealer, tlOmnesysfile);
        }
        

		/// <summary>
		/// Option is declared as String, which is the same type as string, so callers can pass
		/// either.
		/// </summary>
		public clsZipFile getDelBill(System.DateTime tdStartdate,System.DateTime tdEnddate,String Option)
		{
            return base.Channel.getDelBill(tdStartdate, tdEnddate, Option);
		}
		
		/// <summary>
		/// Forwards the ExchSpanMarginSC list together with OptionName and the date range, without
		/// checking the range.
		/// </summary>
		public clsZipFile ExpDelDetails(List<ExchSpanMarginSC> lstExch,String OptionName,System.DateTime tdStartdate,System.DateTime tdEnddate)
		{
            return base.Channel.ExpDelDetails(lstExch, OptionName, tdStartdate, tdEnddate);
		}
        public clsZipFile ExportClientAsianFiles(ClientDealerMappingParamSC mMappingParamSC)
        {
            return base.Channel.ExportClientAsianFiles(mMappingParamSC);
        }
        /// <summary>
        /// Returns a list of clsZipFile rather than a single one, so callers must not assume a
        /// fixed number of entries.
        /// </summary>
        public List<clsZipFile> getBTSTDetails(ClientDealerMappingParamSC mMappingParamSC)
        {
            return base.Channel.getBTSTDetails(mMappingParamSC);
        }
        public clsZipFile GetFTDealerMasters()
        {
            return base.Channel.GetFTDealerMasters();
        }
        public clsZipFile GetCreditDetailsMaster()
        {
            return base.Channel.GetCreditDetailsMaster();
        }
        
        /// <summary>
        /// tcOption is sent alongside the CreditDetailsParam object in the same request.
        /// </summary>
        public clsZipFile ExportCreditDetails(CreditDetailsParam mMappingParamSC, string tcOption)
        {
            return base.Channel.ExportCreditDetails(mMappingParamSC, tcOption);
        }

        
        /// <summary>
        /// tnAngleselection and tcScripfilter are passed with the date range. The proxy does no
        /// filtering of its own.
        /// </summary>
        public  clsZipFile getMarketRate(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcScripfilter) {
            return base.Channel.getMarketRate(tdStartdate, tdEnddate, tnAngleselection, tcScripfilter);
        }

        /// <summary>
        /// Both arguments are ints, and the string result is whatever the service reports.
        /// </summary>
        public string UpdateCheckSQL(int  CheckAccountGroup, int CheckAccount)
        {
            return base.Channel.UpdateCheckSQL(CheckAccountGroup, CheckAccount);
        }

        
        /// <summary>
        /// Five of the seven arguments are strings. tcMainstring must stay before tcSubstring,
        /// because a swap compiles.
        /// </summary>
        public clsZipFile getClientlisttable(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend) {
            return base.Channel.getClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, OrderCriteria, tcMainstring, tcSubstring, tcBackend);
        }
        public clsZipFile getUnregisteredSubBrokDetails(string Clientcode, System.DateTime ldStartDate, System.DateTime ldEndDate)
        {
            return base.Channel.getUnregisteredSubBrokDetails(Clientcode, ldStartDate, ldEndDate);
        }
        
        
        /// <summary>
        /// Gives three results from one call: the returned clsZipFile, tcOutputfile and SaveFile.
        /// Both out arguments are assigned from the reply.
        /// </summary>
        public clsZipFile SaveUnRegiSubBrok(out string tcOutputfile, out clsZipFile SaveFile, System.DateTime tdStartdate, System.DateTime tdEndDate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcOffsetaccount, int tnProductcode, string tcProducttype, string tcBackend, string tcXmlFilename) {
            return base.Channel.SaveUnRegiSubBrok(out tcOutputfile, out SaveFile, tdStartdate, tdEndDate, tnDatasessionid, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcOffsetaccount, tnProductcode, tcProducttype, tcBackend, tcXmlFilename);
        }

        public clsZipFile GetDetailsforBankRecFile()
        {
            return base.Channel.GetDetailsforBankRecFile();
        }

        public string AddLicenseAct(string lcFileName, string tcOption)
        {
            return base.Channel.AddLicenseAct(lcFileName, tcOption);
        }

        /// <summary>
        /// lstExchange holds getExchangemaster items. The four narration lines stay in order 1 to
        /// 4, and tnOnlyothershort is the single int at the end.
        /// </summary>
        public clsZipFile GetManualSpanJVDet(List<getExchangemaster> lstExchange, DateTime ldStartDate, DateTime ldEndDate, string OptionName, string tcSeriescode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcSpecialjv, string tcOffsetaccount, int tnOnlyothershort)
        {
            return base.Channel.GetManualSpanJVDet(lstExchange, ldStartDate, ldEndDate, OptionName, tcSeriescode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcSpecialjv, tcOffsetaccount, tnOnlyothershort);
        }
		/// <summary>
		/// lcXmlFileName is an out string set from the reply, and tnExchangepledge is an int flag.
		/// </summary>
		public clsZipFile GetClientPldgeDetails(out string lcXmlFileName,DateTime tdTransdate,DateTime tdMarketdate,int tnExchangepledge)
		{
            return base.Channel.GetClientPldgeDetails(out lcXmlFileName, tdTransdate, tdMarketdate, tnExchangepledge);
        }
		
		/// <summary>
		/// The out argument vFileDetail comes last here, unlike most calls in this class where out
		/// arguments come first. C# still requires the out keyword at that position.
		/// </summary>
		public clsZipFile ExportExcPledgeScrip(DateTime tdTransactiondate,string tcXmlFile,string tcExchangecode,string tcOperation,out clsZipFile vFileDetail)
		{
            return base.Channel.ExportExcPledgeScrip(tdTransactiondate, tcXmlFile, tcExchangecode, tcOperation, out vFileDetail);
        }
		
		public clsZipFile getSeriesMaster()
		{
            return base.Channel.getSeriesMaster();
        }
		
		/// <summary>
		/// The three series pairs are forwarded in Py, Re, Jv order, each as a code followed by its
		/// tag. All six are strings, so a swap compiles.
		/// </summary>
		public clsZipFile GetFundsTransferDet(string tcFiletouse, int tnchkClientbocode, string tcFilepath, string tcPySeriescode, string tcPySeriestag, string tcReSeriescode, string tcReSeriestag, string tcJvSeriescode, string tcJvSeriestag, DateTime dtTransactiondate, string tcExchange, int tnPurpose)
		{
            return base.Channel.GetFundsTransferDet(tcFiletouse, tnchkClientbocode, tcFilepath, tcPySeriescode, tcPySeriestag, tcReSeriescode, tcReSeriestag, tcJvSeriescode, tcJvSeriestag, dtTransactiondate, tcExchange, tnPurpose);
        }
		
		public clsZipFile GetGstDetails(string tcExchange, DateTime tdTransDate, DateTime tdStartDate, DateTime tdEndDate,string tcoptionType)
		{
            return base.Channel.GetGstDetails(tcExchange, tdTransDate, tdStartDate, tdEndDate,tcoptionType);
        }
		
		public clsZipFile Expscsigstdet(DateTime tdStarddate, DateTime tdEnddate)
		{
            return base.Channel.Expscsigstdet(tdStarddate, tdEnddate);
        }
		
		public clsZipFile getClientAdhocDtls(DateTime tdStarddate, DateTime tdEnddate)
		{
            return base.Channel.getClientAdhocDtls(tdStarddate, tdEnddate);
        }

		/// <summary>
		/// Two out arguments come first, tcFiletoimport then loReversalfile. The BankRecFileSC
		/// object is passed whole.
		/// </summary>
		public clsZipFile GetBankReceiptData(out string tcFiletoimport,out clsZipFile loReversalfile,string tcFileName,int tnAngleselection,BankRecFileSC obj)
		{
            return base.Channel.GetBankReceiptData(out tcFiletoimport, out loReversalfile, tcFileName, tnAngleselection, obj);
        }
		
		/// <summary>
		/// vClientCode is the input and vFileName is an out string that follows it. Both the name
		/// and the returned clsZipFile come from the reply.
		/// </summary>
		public clsZipFile getReceiptEntryMovement(string vClientCode, out string vFileName)
		{
            return base.Channel.getReceiptEntryMovement(vClientCode, out vFileName);
        }
		
		/// <summary>
		/// This is the only call in the class that returns bool. The proxy passes the service's
		/// value straight through, so the service decides what true means.
		/// </summary>
		public bool setReceiptEntryMovement(string vReceiptSpanXmlFile, string vClientCode)
		{
            return base.Channel.setReceiptEntryMovement(vReceiptSpanXmlFile, vClientCode);
        }
		
		/// <summary>
		/// lozip is an out argument placed first, and tnConverttoonline and tnOnlymodified are the
		/// last two ints.
		/// </summary>
		public clsZipFile FTMobileTrading(out clsZipFile lozip, FTMobileTrading _Ftmobiletrading, string tcFirmfilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcVersioncontrol, int tnConverttoonline, int tnOnlymodified) {
            return base.Channel.FTMobileTrading(out lozip, _Ftmobiletrading, tcFirmfilter, tnEntiredate, tdStartdate, tdEnddate, tcVersioncontrol, tnConverttoonline, tnOnlymodified);
        }
        
        public clsZipFile ipofileexp(System.DateTime tdStartdate, System.DateTime tdEnddate) {
            return base.Channel.ipofileexp(tdStartdate, tdEnddate);
        }
        
        public clsZipFile getpaymentrecpt(string tcClientcode, System.DateTime tdEnddate, out string vFileName)
        {
            return base.Channel.getpaymentrecpt(tcClientcode, tdEnddate, out vFileName);
        }
        
        public clsZipFile getDividendReco(string tcClientcode, System.DateTime tdUptoDate) {
            return base.Channel.getDividendReco(tcClientcode, tdUptoDate);
        }
        
        public clsZipFile physicalflag(string tcFilename, string tcMainFilename) {
            return base.Channel.physicalflag(tcFilename, tcMainFilename);
        }
        
        /// <summary>
        /// The out argument tcdealerfile is a clsZipFile placed fourth, between the inputs, rather
        /// than at either end of the list.
        /// </summary>
        public clsZipFile dealer2fapsw(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlyactiveclient, out clsZipFile tcdealerfile, string tcVersionnumber, bool tlOmnesysfile, string tcfilename) {
            return base.Channel.dealer2fapsw(tdStartdate, tdEnddate, tnOnlyactiveclient, out tcdealerfile, tcVersionnumber, tlOmnesysfile, tcfilename);
        }
        
        /// <summary>
        /// The two out strings come last, vFileName then tcRecfile, and both are set from the
        /// reply.
        /// </summary>
        public clsZipFile updatepaymententries(string tcxmlfilename, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, string tcReceiptseriescode, string tcbankcode, string tcChequenumber, out string vFileName, out string tcRecfile) {
            return base.Channel.updatepaymententries(tcxmlfilename, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tcReceiptseriescode, tcbankcode, tcChequenumber, out vFileName, out tcRecfile);
        }

        /// <summary>
        /// tldormant is a bool sent together with the file name and tcRemark.
        /// </summary>
        public string UpdateDormantAcc(string tcDormantAccfile, bool tldormant,string tcRemark) 
        {
            return base.Channel.UpdateDormantAcc(tcDormantAccfile, tldormant, tcRemark);
        }

        /// <summary>
        /// Repeats FTMobileTrading's argument list and adds tcTempid, tcFilename, tcTempid2 and
        /// tcTempid3, of which the three tcTempid arguments are ints. It returns a list of
        /// clsZipFile instead of one.
        /// </summary>
        public List<clsZipFile> Offlinenettoonline(out clsZipFile lozip, FTMobileTrading _Ftmobiletrading, string tcFirmfilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcVersioncontrol, int tnConverttoonline, int tnOnlymodified, int tcTempid, string tcFilename, int tcTempid2, int tcTempid3) 
        {
            return base.Channel.Offlinenettoonline(out lozip, _Ftmobiletrading, tcFirmfilter, tnEntiredate, tdStartdate, tdEnddate, tcVersioncontrol, tnConverttoonline, tnOnlymodified, tcTempid, tcFilename, tcTempid2, tcTempid3);
        }

        public string importSegregationalloresponse(string tcCCcode, System.DateTime tdTransactiondate, string tcFilename)
        {
            return base.Channel.importSegregationalloresponse(tcCCcode, tdTransactiondate, tcFilename);
        }

        public clsZipFile getCCLookup()
        {
            return base.Channel.getCCLookup();
        }

        /// <summary>
        /// A field-like event holds null until a handler is added, so any code that raises it must
        /// check for null first.
        /// </summary>
        public event System.EventHandler<getCCLookupCompletedEventArgs> getCCLookupCompleted;

        /// <summary>
        /// Handlers are added with += and removed with -=, and they run only when the event is
        /// raised.
        /// </summary>
        public event System.EventHandler<importSegregationalloresponseCompletedEventArgs> importSegregationalloresponseCompleted;

        /// <summary>
        /// Like the events above, this event is null until it has at least one handler.
        /// </summary>
        public event System.EventHandler<SEBIMTFpositionCompletedEventArgs> SEBIMTFpositionCompleted;

        /// <summary>
        /// Handlers receive an FtderivativespositionCompletedEventArgs when the event is raised.
        /// </summary>
        public event System.EventHandler<FtderivativespositionCompletedEventArgs> FtderivativespositionCompleted;

    }
}
