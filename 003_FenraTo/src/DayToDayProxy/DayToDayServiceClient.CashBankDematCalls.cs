/*
 * Exposes the remote DayToDayService operations as ordinary methods on this partial ClientBase
 * proxy. Each public method passes its arguments, in the same order, to the like-named operation
 * on base.Channel and returns whatever the reply carries. Nothing checks, defaults, caches or
 * retries along the way. The only shared state is the single channel that ClientBase holds, so all
 * calls travel over it, and this code imposes no order of calls. Out and ref parameters are filled
 * from the reply, not computed locally. getClientlist1 is the one exception to plain forwarding:
 * it wraps its call in request and response objects and then unwraps the result.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        /// <summary>
        /// Arguments bind to DayToDayService.beneficiarytoclient purely by position, and many
        /// neighbours share a type, so a slip compiles silently. Passing tdPayoutdate where
        /// tdTransferdate belongs, or swapping tcBendetails and tcBackend, still type-checks but
        /// sends each value in the other's slot. tnHaircut is an int here, so a fractional haircut
        /// such as 12.5 will not compile without a cast, and (int)12.5 sends 12.
        /// </summary>
        public Model.clsZipFile beneficiarytoclient(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnAngleselection, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, int tnHaircut, System.DateTime tdTransferdate, System.DateTime tdPayoutdate, System.DateTime tdTodaydate, System.DateTime tdHoldingupto, System.DateTime tdExecutiondate, string tcBendetails, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, short tnIncludefobal, string tcBranchFilter, string tcStatus, short tnProcessrequest, string tcDematdetails, string tcDpid, string tcBencolldetails, string tcGrossdetails, int tnIncludemargin, string tcFirmfilter, int tnMarformula, string ExcelFileName, int tnIsincheck, System.DateTime tdPledgedate, int tnTransfermodeclearance, string tcOption, string tcBenidxmlfile, int tnDonotSquareoff, int tnShortageAcoss) {
            // base.Channel is the service channel held by ClientBase. The call is synchronous, so
            // this returns only once the reply arrives. There is no try/catch, so any
            // communication error or service fault reaches the caller unchanged. The same holds
            // for every forwarding method below.
            return base.Channel.beneficiarytoclient(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tnAngleselection, tdEffectivedate, tdFinupto, tnIgnoreamount, tnHaircut, tdTransferdate, tdPayoutdate, tdTodaydate, tdHoldingupto, tdExecutiondate, tcBendetails, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tnIncludefobal, tcBranchFilter, tcStatus, tnProcessrequest, tcDematdetails, tcDpid, tcBencolldetails, tcGrossdetails, tnIncludemargin, tcFirmfilter, tnMarformula, ExcelFileName, tnIsincheck, tdPledgedate, tnTransfermodeclearance, tcOption, tcBenidxmlfile, tnDonotSquareoff, tnShortageAcoss);
        }
        
        /// <summary>
        /// Both arguments are strings and are forwarded in this order, so
        /// BentoClExpExcl(lcFileName, tcXmlFile) would compile yet send each value in the other's
        /// slot.
        /// </summary>
        public Model.clsZipFile BentoClExpExcl(string tcXmlFile, string lcFileName) {
            return base.Channel.BentoClExpExcl(tcXmlFile, lcFileName);
        }
        
        /// <summary>
        /// Flag types are mixed here: tlCategoryclient and tlRequested are bool while the other
        /// switches are int. tnHaircut, tnlosspercentage and tnProfitpercentage are double, yet
        /// tnInpercentage is int. An int such as 10 passed to tnlosspercentage widens implicitly to
        /// 10.0. A double passed to an int parameter needs an explicit cast, which truncates, so
        /// (int)0.9 sends 0.
        /// </summary>
        public Model.clsZipFile bentoclimarginformula(string tcBackend, int tnDatasessionid, string tcDbfalias, double tnHaircut, System.DateTime tdStartdate, double tnlosspercentage, double tnProfitpercentage, int tnExcludevb, int tnAngleselection, System.DateTime tdCashpayindate, System.DateTime tdFopayindate, string tcMainstring, string tcSubstring, bool tlCategoryclient, int tnIgnorespan, int tnClearbalance, double tnOssalesper, int tnClearStocks, string tcFirmFilter, string tcExchangeFilter, string tcDatacriteria, string tcFirmnumber, int tnBalancemargin, int tnProductgroup, int tnLoginfirm, string tcSeries, int tnClitypeusd, int tnProdtypeusd, int tnBdrcodeusd, int tnClicatusd, int tnChargeInterest, int tnCreditInterest, System.DateTime tdIntstartdate, System.DateTime tdIntenddate, int tnExcludefo, int tnSetoff, string tcExchangecode, double tnChargeabove, int tnIncludemargin, System.DateTime tdCommoditydate, string tcComFirmnumber, double tnSchemeper, int tnDelayedpaycharges, int tnDpcharges, System.DateTime tdDpstartdate, System.DateTime tdDpenddate, double tnBentopoolcharge, double tnIntercharge, double tnOffmarket, System.DateTime tdMarketdate, int tnInpercentage, int tnBothside, int tnPerscriponlyonce, string tcDematfilter, int tnIgnoremaxlogic, int tnExcludepoa, string tcXmlFile, string tcReqXmlfile, bool tlRequested, string ExcelFileName, int tnSpanchargecode, int tnFuturereceipt, int tnExcludeSuspendedscrip, System.DateTime tdSpandate, int tnIgnorePoabenefitflag, int tnTransfermodeclearance, int tnIgnorecusaaccount, int tnage, int tnIgnorePOAValuation, int tnDeducttodayqty, System.DateTime tdPoadate, int tnIgnoreFundedstocks, int tnExcludeSebimtfledgerbalance) {
            return base.Channel.bentoclimarginformula(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdStartdate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashpayindate, tdFopayindate, tcMainstring, tcSubstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, tcFirmFilter, tcExchangeFilter, tcDatacriteria, tcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginfirm, tcSeries, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, tcExchangecode, tnChargeabove, tnIncludemargin, tdCommoditydate, tcComFirmnumber, tnSchemeper, tnDelayedpaycharges, tnDpcharges, tdDpstartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnIgnoremaxlogic, tnExcludepoa, tcXmlFile, tcReqXmlfile, tlRequested, ExcelFileName, tnSpanchargecode, tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnTransfermodeclearance, tnIgnorecusaaccount, tnage, tnIgnorePOAValuation, tnDeducttodayqty, tdPoadate, tnIgnoreFundedstocks, tnExcludeSebimtfledgerbalance);
        }
        
        /// <summary>
        /// Takes no arguments, so the reply depends only on what the service holds. Nothing here
        /// caches it, and each call is a fresh round trip.
        /// </summary>
        public Model.clsZipFile GetNonPOABlockFunds() {
            return base.Channel.GetNonPOABlockFunds();
        }
        
        /// <summary>
        /// IsCheckLedgerBalance is a real bool, unlike the int flags elsewhere in this client.
        /// cClientCode and cOptionType are both strings, so their order matters.
        /// </summary>
        public Model.clsZipFile CheckLedgerBalance(string cClientCode, bool IsCheckLedgerBalance, string cOptionType) {
            return base.Channel.CheckLedgerBalance(cClientCode, IsCheckLedgerBalance, cOptionType);
        }
        
        /// <summary>
        /// dPOADate and tdFinanceDate are non-nullable DateTime values, so there is no way to send
        /// "no date": default(DateTime) is still transmitted as a concrete date.
        /// </summary>
        public Model.clsZipFile getCustodialTradesNonPOARequest(System.DateTime dPOADate, string cClientFilter, string cScripFilter, System.DateTime tdFinanceDate, string OptionName, string vExchangeCode) {
            return base.Channel.getCustodialTradesNonPOARequest(dPOADate, cClientFilter, cScripFilter, tdFinanceDate, OptionName, vExchangeCode);
        }
        
        /// <summary>
        /// tnCusaccount is a bool despite its prefix, while neighbouring switches such as
        /// tnAscendingorder are int, so go by the types rather than the prefixes. tnHaircut and
        /// tnIgnoreamount are double here though int in beneficiarytoclient, so 12.5 passes through
        /// unchanged.
        /// </summary>
        public Model.clsZipFile bentocliformula(System.DateTime tdFinupto, short tnIncludefobal, System.DateTime tdEffectivedate, int tnIgnorefirmnumber, int tnProductselection, int tnProductcode, int tnClearbalance, System.DateTime tdHoldingupto, double tnHaircut, System.DateTime tdPoadate, System.DateTime tdPayoutdate, string tcXmlFile, string tcReqXmlfile, string tcDematdetails, int tnIgnorevalfactor, double tnIgnoreamount, double tnStockholddr, string tcFirmFilter, bool tlRequested, string ExcelFileName, int tnExcludeMutualfund, int tnPoaEffectivedate, System.DateTime tdPoaEffectivedate, int tnIncludemargin, int tnIncludecollateral, int tnAddPurchasehaircut, int tnExcludespanfortimes, int tnOnlyFinance, int tnIgnorepursales, int tnValfactorfirst, int tnTransfermodeclearance, System.DateTime tdSpandate, bool tnCusaccount, string lcOptionName, int tnAscendingorder, int tnchkExcludeSEBIMTFLedger, int tnIncludecashmargin) {
            return base.Channel.bentocliformula(tdFinupto, tnIncludefobal, tdEffectivedate, tnIgnorefirmnumber, tnProductselection, tnProductcode, tnClearbalance, tdHoldingupto, tnHaircut, tdPoadate, tdPayoutdate, tcXmlFile, tcReqXmlfile, tcDematdetails, tnIgnorevalfactor, tnIgnoreamount, tnStockholddr, tcFirmFilter, tlRequested, ExcelFileName, tnExcludeMutualfund, tnPoaEffectivedate, tdPoaEffectivedate, tnIncludemargin, tnIncludecollateral, tnAddPurchasehaircut, tnExcludespanfortimes, tnOnlyFinance, tnIgnorepursales, tnValfactorfirst, tnTransfermodeclearance, tdSpandate, tnCusaccount, lcOptionName, tnAscendingorder, tnchkExcludeSEBIMTFLedger, tnIncludecashmargin);
        }
        
        /// <summary>
        /// Returns a string rather than Model.clsZipFile. The two trailing bools,
        /// tlGeneratepledgerequest and tlGenerateonlyotp, are adjacent and interchangeable to the
        /// compiler.
        /// </summary>
        public string bentocliinsert(string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdExecutiondate, string tcReasonfortransfer, System.DateTime tdTransferdate, string tcXmlFile, int tnMarformula, string tcOption, System.DateTime tdTodaydate, bool tlGeneratepledgerequest, bool tlGenerateonlyotp) {
            return base.Channel.bentocliinsert(tcExchcode, tcBooktypecode, tnSettlement, tdExecutiondate, tcReasonfortransfer, tdTransferdate, tcXmlFile, tnMarformula, tcOption, tdTodaydate, tlGeneratepledgerequest, tlGenerateonlyotp);
        }
        
        /// <summary>
        /// vXmlFileName is an out parameter: the caller's variable need not be assigned beforehand,
        /// and it receives the value from the reply. If the call throws, the variable is not
        /// definitely assigned afterwards. Several switches are short: a constant such as 1
        /// converts implicitly, but an int variable needs an explicit (short) cast.
        /// </summary>
        public Model.clsZipFile Autobentransfer(out string vXmlFileName, int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnAngleselection, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, string ExcelFileName, int tnPoaAccounttransfer, int tnSipformula, string tcBranchxmlfile, int tnHoldLasclient, System.Collections.Generic.List<Model.getSettlementMaster> _SelSettle, int tnTransfermodeclearance, int tnPledgetransfer, bool tlIgnoreOtpMtfstatus) {
            return base.Channel.Autobentransfer(out vXmlFileName, tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tnAngleselection, tdEffectivedate, tdFinupto, tnIgnoreamount, tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmfilter, tnIncludefobal, tcBranchFilter, tcDematdetails, tnIncludemargin, tcCashsettlementfilter, ExcelFileName, tnPoaAccounttransfer, tnSipformula, tcBranchxmlfile, tnHoldLasclient, _SelSettle, tnTransfermodeclearance, tnPledgetransfer, tlIgnoreOtpMtfstatus);
        }
        
        /// <summary>
        /// The three DateTime parameters after tnAngleselection, and the later tdPoaEffectivedate,
        /// tdPoadate and tdSpandate, are all bound by position. tnHaircut, tnOssalesper,
        /// tnIgnorePoaamount and the two additional percentages are double, while StockValue and
        /// tnIgnoreamount are int.
        /// </summary>
        public Model.clsZipFile Autobenformula(int tnDatasessionid, int tnAngleselection, System.DateTime tdTransactiondate, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, string ExcelFileName, string tcXmlFile, int tnIgnorePartialdelivery, int tnPoaEffectivedate, System.DateTime tdPoaEffectivedate, double tnHaircut, int tnIgnorevalfactor, int StockValue, System.DateTime tdPoadate, int tnAddPurchasehaircut, int tnIgnoreOspurchases, double tnOssalesper, double tnIgnorePoaamount, System.DateTime tdSpandate, int tnTransfermodeclearance, double tnAdditionalfinper, double tnAdditionalspanper, int tnIgnoreSebiMTF, int tnPoaaccounttransfer, int tnIncludecashmargin) {
            return base.Channel.Autobenformula(tnDatasessionid, tnAngleselection, tdTransactiondate, tdEffectivedate, tdFinupto, tnIgnoreamount, tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmfilter, tnIncludefobal, tcBranchFilter, tcDematdetails, tnIncludemargin, tcCashsettlementfilter, ExcelFileName, tcXmlFile, tnIgnorePartialdelivery, tnPoaEffectivedate, tdPoaEffectivedate, tnHaircut, tnIgnorevalfactor, StockValue, tdPoadate, tnAddPurchasehaircut, tnIgnoreOspurchases, tnOssalesper, tnIgnorePoaamount, tdSpandate, tnTransfermodeclearance, tnAdditionalfinper, tnAdditionalspanper, tnIgnoreSebiMTF, tnPoaaccounttransfer, tnIncludecashmargin);
        }
        
        /// <summary>
        /// tnPledgetransfer and tnPoaaccounttransfer are int switches. tcPledgeedpcode and
        /// tcPledgeedpid are adjacent strings that the compiler cannot tell apart if swapped.
        /// </summary>
        public string SaveAutobentransfer(string tcXmlFilename, System.DateTime tdTransactiondate, string ExchBooktypeFilter, int tnPledgetransfer, string tcPledgeedpcode, string tcPledgeedpid, string tcEntrydoneat, int tnPoaaccounttransfer) {
            return base.Channel.SaveAutobentransfer(tcXmlFilename, tdTransactiondate, ExchBooktypeFilter, tnPledgetransfer, tcPledgeedpcode, tcPledgeedpid, tcEntrydoneat, tnPoaaccounttransfer);
        }
        
        /// <summary>
        /// Parameterless fetch; like the other argument-free calls here, it makes a new service
        /// call every time.
        /// </summary>
        public Model.clsZipFile getSettlementClose() {
            return base.Channel.getSettlementClose();
        }
        
        /// <summary>
        /// The out parameter comes last here, after the input object o. tcExportfile is set from
        /// the reply only when the call completes.
        /// </summary>
        public Model.clsZipFile getSettlementDetails(Model.SettlementClose o, out string tcExportfile) {
            return base.Channel.getSettlementDetails(o, out tcExportfile);
        }
        
        /// <summary>
        /// Yields two results: the returned string and LastChqNo, an out int filled from the reply.
        /// AccountCode and SeriesCode are both strings, in that order.
        /// </summary>
        public string getLastChqNoWithDRCR(out int LastChqNo, string AccountCode, string SeriesCode) {
            return base.Channel.getLastChqNoWithDRCR(out LastChqNo, AccountCode, SeriesCode);
        }
        
        /// <summary>
        /// Four out values (vCBDetail, AllowSplJv, BankBalance, DefBranch) come back alongside the
        /// returned Model.clsZipFile. BankBalance is a string, so any numeric use needs parsing by
        /// the caller.
        /// </summary>
        public Model.clsZipFile CashBankPayDetails(out string vCBDetail, out bool AllowSplJv, out string BankBalance, out string DefBranch, string vOpt, string Mode) {
            return base.Channel.CashBankPayDetails(out vCBDetail, out AllowSplJv, out BankBalance, out DefBranch, vOpt, Mode);
        }
        
        /// <summary>
        /// vFilter and vBranchCode are forwarded unaltered; this client adds no escaping or
        /// trimming.
        /// </summary>
        public Model.clsZipFile CashBankPaySearch(string vFilter, string vBranchCode) {
            return base.Channel.CashBankPaySearch(vFilter, vBranchCode);
        }
        
        /// <summary>
        /// Fills three out strings as well as returning the Model.clsZipFile. tcFinyear is sent as
        /// given, with no default year applied here.
        /// </summary>
        public Model.clsZipFile getCashBankEdit(out string vCBDetail, out string ContraDetail, out string CheckerMaker, string vVoucherNO, string Mode, string tcFinyear) {
            return base.Channel.getCashBankEdit(out vCBDetail, out ContraDetail, out CheckerMaker, vVoucherNO, Mode, tcFinyear);
        }
        
        /// <summary>
        /// vPos is ref, so the caller must assign it before the call. Its value travels to the
        /// service and is then overwritten with the value in the reply.
        /// </summary>
        public Model.clsZipFile Personalbalance(string vClientCode, ref int vPos) {
            return base.Channel.Personalbalance(vClientCode, ref vPos);
        }
        
        /// <summary>
        /// Takes the whole parameter set as one Model.CashBankParam, so adding a field to that
        /// model needs no change to this signature.
        /// </summary>
        public string CashBankProcedure(Model.CashBankParam vCashBankParam) {
            return base.Channel.CashBankProcedure(vCashBankParam);
        }
        
        /// <summary>
        /// Same single-object pattern as CashBankProcedure, using Model.JournalParam.
        /// </summary>
        public string JournalProcedure(Model.JournalParam vJournalParam) {
            return base.Channel.JournalProcedure(vJournalParam);
        }
        
        /// <summary>
        /// vVoucherNO, Mode, InvoiceNo and tcFinyear are consecutive strings, so a misordered call
        /// still compiles. vJVDetail is filled from the reply.
        /// </summary>
        public Model.clsZipFile getJournalEdit(out string vJVDetail, string vVoucherNO, string Mode, string InvoiceNo, string tcFinyear) {
            return base.Channel.getJournalEdit(out vJVDetail, vVoucherNO, Mode, InvoiceNo, tcFinyear);
        }
        
        /// <summary>
        /// Uses both kinds of by-reference parameter. p_msg is ref and must hold a value before the
        /// call (null is allowed for a string), while lcCode, AccBankDet and GSTDet are out.
        /// VouIncFirst is bool but ApplyGST is int.
        /// </summary>
        public string fnVoucherClientValidate(string p_str, ref string p_msg, out string lcCode, out string AccBankDet, out string GSTDet, bool VouIncFirst, string Mode, int ApplyGST, string ServiceSate) {
            return base.Channel.fnVoucherClientValidate(p_str, ref p_msg, out lcCode, out AccBankDet, out GSTDet, VouIncFirst, Mode, ApplyGST, ServiceSate);
        }
        
        /// <summary>
        /// Returns a double straight from the reply; no rounding or formatting is applied here.
        /// </summary>
        public double showcash(string tcCashbankcode) {
            return base.Channel.showcash(tcCashbankcode);
        }
        
        /// <summary>
        /// Looks up by lcLayoutCode, the same single string key that DeleteFooterDetail takes.
        /// </summary>
        public Model.clsZipFile GetFooterDetail(string lcLayoutCode) {
            return base.Channel.GetFooterDetail(lcLayoutCode);
        }
        
        /// <summary>
        /// SaveFooterDetail and UpdateFooterDetail take the same Model.Liquidation type and differ
        /// only in which service operation receives it.
        /// </summary>
        public string SaveFooterDetail(Model.Liquidation LiquidationSC) {
            return base.Channel.SaveFooterDetail(LiquidationSC);
        }
        
        public string UpdateFooterDetail(Model.Liquidation LiquidationSC) {
            return base.Channel.UpdateFooterDetail(LiquidationSC);
        }
        
        public Model.clsZipFile GetLayoutName() {
            return base.Channel.GetLayoutName();
        }
        
        /// <summary>
        /// Deletes by layout code alone and returns a string from the service; nothing on this side
        /// confirms the deletion or checks that the layout exists.
        /// </summary>
        public string DeleteFooterDetail(string lcLayoutCode) {
            return base.Channel.DeleteFooterDetail(lcLayoutCode);
        }
        
        public Model.clsZipFile FillBeneficaryCharges(string pOptionName) {
            return base.Channel.FillBeneficaryCharges(pOptionName);
        }
        
        public Model.clsZipFile BookTypeCode(string ExchCode, string FirmNumber) {
            return base.Channel.BookTypeCode(ExchCode, FirmNumber);
        }
        
        /// <summary>
        /// ExchBookTypeSettle arrives as a single string, and vTransactionDate is a DateTime, so
        /// the caller supplies a date value rather than text.
        /// </summary>
        public Model.clsZipFile NoDeliveryInfo(string ExchBookTypeSettle, int tnAngleSelection, string tcOptionName, System.DateTime vTransactionDate) {
            return base.Channel.NoDeliveryInfo(ExchBookTypeSettle, tnAngleSelection, tcOptionName, vTransactionDate);
        }
        
        public string UpdateDelMarking(string NoDelivery, string tcOptionName) {
            return base.Channel.UpdateDelMarking(NoDelivery, tcOptionName);
        }
        
        /// <summary>
        /// tcCashstring, tcFostring, CalledFrom and lcFilter are four consecutive strings. The same
        /// four-string pattern recurs in AutoDematCllist, and in GetDematShareClientList with an
        /// extra OptionType.
        /// </summary>
        public Model.clsZipFile GetCllistTable(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter) {
            return base.Channel.GetCllistTable(tcCashstring, tcFostring, CalledFrom, lcFilter);
        }
        
        /// <summary>
        /// Apart from tdStartdate, tnInstitutionalmarker is the only non-string value among these
        /// filters. The ten strings bind by position, so a misplaced filter compiles.
        /// </summary>
        public Model.clsZipFile GetTranasactionData(string Cashsettlementfilter, string Fosettlementfilter, System.DateTime tdStartdate, string Clientfilter, string Scripfilter, int tnInstitutionalmarker, string Transactiontype, string Excashsettlementfilter, string ExFosettlementfilter, string tchecklockstatus, string tcTradesource) {
            return base.Channel.GetTranasactionData(Cashsettlementfilter, Fosettlementfilter, tdStartdate, Clientfilter, Scripfilter, tnInstitutionalmarker, Transactiontype, Excashsettlementfilter, ExFosettlementfilter, tchecklockstatus, tcTradesource);
        }
        
        public string SetDeleteTransaction(string lcFileName) {
            return base.Channel.SetDeleteTransaction(lcFileName);
        }
        
        /// <summary>
        /// loRow is a Model.ModAutoBrTransTransfer object passed whole, and tnRecalculatebrokerage
        /// is an int switch rather than a bool.
        /// </summary>
        public Model.clsZipFile getBrTrnClientlisttable(string tcCashstring, string tcFostring, string CalledFrom, string tcOption, System.DateTime tdTransactiondate, string lcFilter, int tnRecalculatebrokerage, Model.ModAutoBrTransTransfer loRow) {
            return base.Channel.getBrTrnClientlisttable(tcCashstring, tcFostring, CalledFrom, tcOption, tdTransactiondate, lcFilter, tnRecalculatebrokerage, loRow);
        }
        
        public string CheckActiveInactiveClients(string Clientcode, string Calledfrom) {
            return base.Channel.CheckActiveInactiveClients(Clientcode, Calledfrom);
        }
        
        /// <summary>
        /// Takes a start and an end date. Nothing here checks that tdStartdate is not after
        /// tdEnddate, so a reversed range goes to the service as is.
        /// </summary>
        public Model.clsZipFile GetBrTrans(string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcTerminalfilter, int tnInstitutionalmarker, string tcProductfilter, string tcTransactiontype, string tcTerminalcodefilter, string tchecklockstatus, string tcTradenumber, string tcTradesource, string tcCpCode) {
            return base.Channel.GetBrTrans(tcCashsettlementfilter, tcFosettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcTerminalfilter, tnInstitutionalmarker, tcProductfilter, tcTransactiontype, tcTerminalcodefilter, tchecklockstatus, tcTradenumber, tcTradesource, tcCpCode);
        }
        
        public Model.clsZipFile getclientnetrate(string lcFileName, string ReplaceCode, int ReplaceProdcutCode, string OptionName) {
            return base.Channel.getclientnetrate(lcFileName, ReplaceCode, ReplaceProdcutCode, OptionName);
        }
        
        public string Clientradesforbrtrf(string lcFileName) {
            return base.Channel.Clientradesforbrtrf(lcFileName);
        }
        
        /// <summary>
        /// Two exchange, book-type and settlement triples appear in the same order: first
        /// tcExchcode, tcBooktypecode and tnSettlement, then the tcClear and tnClear set. Swapping
        /// the triples compiles.
        /// </summary>
        public string UpdateClDailytranedit(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcXmlfile, string tcTrantype, string tcClearexchcode, string tcClearbooktypecode, int tnClearsettlement) {
            return base.Channel.UpdateClDailytranedit(tcExchcode, tcBooktypecode, tnSettlement, tcXmlfile, tcTrantype, tcClearexchcode, tcClearbooktypecode, tnClearsettlement);
        }
        
        /// <summary>
        /// mList is a List&lt;Model.getSettlementMaster&gt;, the same element type used by
        /// getOFSTrntrfdet, CheckSettleLock and Autobentransfer.
        /// </summary>
        public string UpdateOfsTrftran(System.Collections.Generic.List<Model.getSettlementMaster> mList, string tcXmlfile, string tcClientcode, string tcScripcode, System.DateTime tdTrandate) {
            return base.Channel.UpdateOfsTrftran(mList, tcXmlfile, tcClientcode, tcScripcode, tdTrandate);
        }
        
        public Model.clsZipFile getOFSTrntrfdet(System.Collections.Generic.List<Model.getSettlementMaster> mList, System.DateTime tdTransactiondate, string tcClientcode, string tcScripcode, string tcBuysell, string tcAllocationmethod) {
            return base.Channel.getOFSTrntrfdet(mList, tdTransactiondate, tcClientcode, tcScripcode, tcBuysell, tcAllocationmethod);
        }
        
        public Model.clsZipFile GetDematShareClientList(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter, string OptionType) {
            return base.Channel.GetDematShareClientList(tcCashstring, tcFostring, CalledFrom, lcFilter, OptionType);
        }
        
        /// <summary>
        /// Shares its first ten parameters, in the same order and types, with
        /// GetDematTransactionforedit and GetAutoDematTransModification; only the trailing Option
        /// string is extra.
        /// </summary>
        public Model.clsZipFile GetDematTransactionforDelete(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus, string Option) {
            return base.Channel.GetDematTransactionforDelete(tcDematsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcMethod, tcTrantype, tcDepository, tcExcashsettlementfilter, tchecklockstatus, Option);
        }
        
        /// <summary>
        /// Keyed by file name, transaction date, client code and scrip code, the same four inputs
        /// in the same order that setPhysicaltradesfordelete takes.
        /// </summary>
        public string DeleteDematShareDeltionFile(string lcFileName, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode) {
            return base.Channel.DeleteDematShareDeltionFile(lcFileName, tdTransactionDate, tcClientCode, tcScripCode);
        }
        
        public Model.clsZipFile getPhysicalSharesForDelete(string tcPhysicalsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter) {
            return base.Channel.getPhysicalSharesForDelete(tcPhysicalsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter);
        }
        
        public string setPhysicaltradesfordelete(string tcXmlFilename, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode) {
            return base.Channel.setPhysicaltradesfordelete(tcXmlFilename, tdTransactionDate, tcClientCode, tcScripCode);
        }
        
        /// <summary>
        /// tcSettlementfilter is a List&lt;Model.getSettlementMaster&gt;, not a string, despite its
        /// prefix. The result comes back as a string.
        /// </summary>
        public string CheckSettleLock(System.Collections.Generic.List<Model.getSettlementMaster> tcSettlementfilter) {
            return base.Channel.CheckSettleLock(tcSettlementfilter);
        }
        
        public Model.clsZipFile getDematShareEditionDet(Model.modDematshareInOutEdit param) {
            return base.Channel.getDematShareEditionDet(param);
        }
        
        public Model.clsZipFile getDematShareEditionDetZoom(Model.DematshareInOutEditDet listDematEditition) {
            return base.Channel.getDematShareEditionDetZoom(listDematEditition);
        }
        
        /// <summary>
        /// listDematEditition and listdeleteditems are both
        /// List&lt;Model.DematshareInOutEditDetZoom&gt;, so passing them in the wrong order
        /// compiles and sends each list in the other's slot.
        /// </summary>
        public string SaveDematShareEditionDet(Model.DematshareInOutEditDet listDematEdititionparam, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listDematEditition, Model.modDematshareInOutEdit param, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listdeleteditems) {
            return base.Channel.SaveDematShareEditionDet(listDematEdititionparam, listDematEditition, param, listdeleteditems);
        }
        
        public Model.clsZipFile GetDematshareCllstEdit(string tcCashstring, string tcFostring) {
            return base.Channel.GetDematshareCllstEdit(tcCashstring, tcFostring);
        }
        
        public Model.clsZipFile GetDematTransactionforedit(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus) {
            return base.Channel.GetDematTransactionforedit(tcDematsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcMethod, tcTrantype, tcDepository, tcExcashsettlementfilter, tchecklockstatus);
        }
        
        public Model.clsZipFile AutoDematCllist(string tcCashstring, string tcFostring, string CalledFrom, string lcFilter) {
            return base.Channel.AutoDematCllist(tcCashstring, tcFostring, CalledFrom, lcFilter);
        }
        
        public Model.clsZipFile GetAutoDematTransModification(string tcDematsettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, string tcScripfilter, string tcMethod, string tcTrantype, string tcDepository, string tcExcashsettlementfilter, string tchecklockstatus) {
            return base.Channel.GetAutoDematTransModification(tcDematsettlementfilter, tdStartdate, tdEnddate, tcClientfilter, tcScripfilter, tcMethod, tcTrantype, tcDepository, tcExcashsettlementfilter, tchecklockstatus);
        }
        
        /// <summary>
        /// lcDematOptionType and lcDematTransactionType are adjacent strings. The date, client code
        /// and scrip code then follow in the same order as in DeleteDematShareDeltionFile.
        /// </summary>
        public string setClientradesforModi(string lcFileName, string lcDematOptionType, string lcDematTransactionType, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode) {
            return base.Channel.setClientradesforModi(lcFileName, lcDematOptionType, lcDematTransactionType, tdTransactionDate, tcClientCode, tcScripCode);
        }
        
        public Model.clsZipFile getDpCodeIDDep(string tcClientCode, string tcDpCode) {
            return base.Channel.getDpCodeIDDep(tcClientCode, tcDpCode);
        }
        
        public Model.clsZipFile getDirectClient(string tcClientCode, string tcDircCode) {
            return base.Channel.getDirectClient(tcClientCode, tcDircCode);
        }
        
        /// <summary>
        /// vAngle is an int selector sent ahead of vClientCode.
        /// </summary>
        public Model.clsZipFile getParticularClientDetails(int vAngle, string vClientCode) {
            return base.Channel.getParticularClientDetails(vAngle, vClientCode);
        }
        
        public Model.clsZipFile getPaymentRequest(string tcClientcode, string tcPannumber, string tcFormStatus) {
            return base.Channel.getPaymentRequest(tcClientcode, tcPannumber, tcFormStatus);
        }
        
        /// <summary>
        /// _XmlDocument is a string, not an XmlDocument object, so any XML must already be text
        /// when it reaches this method. It is forwarded unchanged.
        /// </summary>
        public string SetPaymentRequest_Save(string _XmlDocument, string tcEntryDoneAt, string tcRequestedBy, string UserAction, string OptionCalled) {
            return base.Channel.SetPaymentRequest_Save(_XmlDocument, tcEntryDoneAt, tcRequestedBy, UserAction, OptionCalled);
        }
        
        /// <summary>
        /// ReplyMessage is an out bool set from the reply, alongside the returned Model.clsZipFile.
        /// </summary>
        public Model.clsZipFile LDClientDebarred(out bool ReplyMessage, string tcClientcode) {
            return base.Channel.LDClientDebarred(out ReplyMessage, tcClientcode);
        }
        
        /// <summary>
        /// FrmDate and ToDate form a range that the service receives as given. tnEntirerefno is an
        /// int switch placed among the string filters.
        /// </summary>
        public Model.clsZipFile LDGridData(System.DateTime FrmDate, System.DateTime ToDate, string PendingStatus, string tcMainString, string ExcelName, int tnEntirerefno, string tcReferencenumber, string tcClientcode) {
            return base.Channel.LDGridData(FrmDate, ToDate, PendingStatus, tcMainString, ExcelName, tnEntirerefno, tcReferencenumber, tcClientcode);
        }
        
        public Model.clsZipFile LDUpdateQuery(string tcClientCode) {
            return base.Channel.LDUpdateQuery(tcClientCode);
        }
        
        /// <summary>
        /// Argument-free action returning a string. Calling it twice makes two separate service
        /// calls, since nothing here guards against repeats.
        /// </summary>
        public string LDSave_PaymentPenToInProc() {
            return base.Channel.LDSave_PaymentPenToInProc();
        }
        
        public Model.clsZipFile LDImport_PaymentRequest(string cFileName) {
            return base.Channel.LDImport_PaymentRequest(cFileName);
        }
        
        public Model.clsZipFile getIntraDayPayout(string tcClientcode, string tcFormStatus) {
            return base.Channel.getIntraDayPayout(tcClientcode, tcFormStatus);
        }
        
        public Model.clsZipFile getIntraDayVerification() {
            return base.Channel.getIntraDayVerification();
        }
        
        /// <summary>
        /// tnBatchNo is an out int from the reply; the caller cannot read it if the call throws.
        /// </summary>
        public string getIntraDaySave(out int tnBatchNo, string _XmlDocument) {
            return base.Channel.getIntraDaySave(out tnBatchNo, _XmlDocument);
        }
        
        public Model.clsZipFile GetCalloutDetails() {
            return base.Channel.GetCalloutDetails();
        }
        
        /// <summary>
        /// Directrypath is an out string filled from the reply. tdVoucherDate is sent as a full
        /// DateTime, time part included.
        /// </summary>
        public Model.clsZipFile getIntraDayFilePayOut(out string Directrypath, string FileName, System.DateTime tdVoucherDate, string tcExchangeCode) {
            return base.Channel.getIntraDayFilePayOut(out Directrypath, FileName, tdVoucherDate, tcExchangeCode);
        }
        
        public Model.clsZipFile GetCustmrkupsum(string tcClientfilter, System.DateTime tdTransactiondate, string tcCashclientfilter, string tcTrantype) {
            return base.Channel.GetCustmrkupsum(tcClientfilter, tdTransactiondate, tcCashclientfilter, tcTrantype);
        }
        
        public string UpdateCustmrkup(string tcFilename, string tcSaudaType, System.DateTime TdTrandate) {
            return base.Channel.UpdateCustmrkup(tcFilename, tcSaudaType, TdTrandate);
        }
        
        /// <summary>
        /// Returns an int rather than a string or Model.clsZipFile. The list mcontractCancelled is
        /// passed as given.
        /// </summary>
        public int GetContractCancelled(System.Collections.Generic.List<Model.Institutionalsumm> mcontractCancelled, int tnZoomMenuUniqueID) {
            return base.Channel.GetContractCancelled(mcontractCancelled, tnZoomMenuUniqueID);
        }
        
        public Model.clsZipFile Getfilepathname(string tcfinancialyear) {
            return base.Channel.Getfilepathname(tcfinancialyear);
        }
        
        public Model.clsZipFile GetfirmBehaviour() {
            return base.Channel.GetfirmBehaviour();
        }
        
        public Model.clsZipFile GetBatchno() {
            return base.Channel.GetBatchno();
        }
        
        /// <summary>
        /// tnMarket is double while tnQuantity is int, so a fractional quantity will not compile
        /// without a cast. tnProduct comes last, after the date.
        /// </summary>
        public Model.clsZipFile GetnetRate(string tcExchangecode, string tcBooktypecode, string tcNewClientCode, string tcScripCode, string tcBuySell, double tnMarket, int tnQuantity, System.DateTime tdtrandate, int tnProduct) {
            return base.Channel.GetnetRate(tcExchangecode, tcBooktypecode, tcNewClientCode, tcScripCode, tcBuySell, tnMarket, tnQuantity, tdtrandate, tnProduct);
        }
        
        /// <summary>
        /// Explicit implementation of the interface operation, which works with request and
        /// response objects. EditorBrowsable(Advanced) keeps it out of default IntelliSense
        /// listings, and as an explicit implementation it can only be called through a
        /// DayToDayService reference.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        FenraTo.DayToDayProxy.getClientlistResponse FenraTo.DayToDayProxy.DayToDayService.getClientlist1(FenraTo.DayToDayProxy.getClientlistRequest request) {
            return base.Channel.getClientlist1(request);
        }
        
        public Model.clsZipFile getClientlist1() {
            // The request object is created with no members set, so the call carries no caller
            // input.
            FenraTo.DayToDayProxy.getClientlistRequest inValue = new FenraTo.DayToDayProxy.getClientlistRequest();
            // The cast to DayToDayService is what reaches the explicit implementation above.
            // Without it, this.getClientlist1(inValue) would not resolve, because the class
            // exposes no public overload taking a request.
            FenraTo.DayToDayProxy.getClientlistResponse retVal = ((FenraTo.DayToDayProxy.DayToDayService)(this)).getClientlist1(inValue);
            // Unwraps the response object, so callers get the same Model.clsZipFile result as from
            // the plain forwarding methods.
            return retVal.getClientlistResult;
        }
        
        /// <summary>
        /// tcclientcode, tcExch and tcFamilyfilter are three strings in a fixed order; this method
        /// forwards them like the rest.
        /// </summary>
        public Model.clsZipFile getcheckedclient(string tcclientcode, string tcExch, string tcFamilyfilter) {
            return base.Channel.getcheckedclient(tcclientcode, tcExch, tcFamilyfilter);
        }
    }
}
