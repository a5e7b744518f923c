/*
 * Exposes a WCF service contract to client code by forwarding every call, unchanged and with its
 * arguments in the same order, to the channel that ClientBase<SystemSupportService> supplies. The
 * class holds no state of its own beyond what ClientBase keeps. ClientBase creates and opens the
 * channel the first time Channel is read. Each method is the class's implicit implementation of
 * the SystemSupportService member with the same signature. Nothing here catches exceptions, so
 * communication, timeout and fault errors reach the caller directly. Once the channel has faulted,
 * later calls through the same instance also fail, and the caller needs a new client.
 */
using System;
using System.Collections.Generic;
using Model;
using System.ServiceModel;

namespace FenraTo.SystemSupportProxy
{
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, FenraTo.SystemSupportProxy.SystemSupportService
    {
        /// <summary>
        /// This method matches the contract member of the same signature, so any change to its
        /// parameter list must be made in SystemSupportService as well. Arguments are sent by
        /// position: the int, then the operator string, then the calledFor string.
        /// </summary>
        public Model.clsZipFile getFirmrights(int tnAngleselection, string tcOperator, string tcCalledFor)
        {
            // Reading base.Channel opens the channel on first use. Any exception from the call
            // passes straight out of this method with no retry or wrapping.
            return base.Channel.getFirmrights(tnAngleselection, tcOperator, tcCalledFor);
        }
        /// <summary>
        /// The list is serialized into the request message. Changes the service makes to the items
        /// are therefore not visible in the caller's list, and the returned string is the only
        /// result that comes back.
        /// </summary>
        public string FirmLvlSecuritySave(List<Model.getFirmSecuritySC> listSave, string lcOperator)
        {
            return base.Channel.FirmLvlSecuritySave(listSave, lcOperator);
        }
        /// <summary>
        /// Three code strings sit next to each other, and cOldClientCode comes directly before
        /// cNewClientCode. If they are swapped at a call site it still compiles but sends the codes
        /// the wrong way round, so callers must keep this order.
        /// </summary>
        public Model.clsZipFile UpdateClientNameWithNetRate(string cFileName, string cOldClientCode, string cNewClientCode, string cExchCode, string cExchangeOperation, string cBooktypeCode, System.DateTime dTransactionDate)
        {
            // dTransactionDate is serialized together with its DateTimeKind. This wrapper does not
            // normalize it to UTC or local time.
            return base.Channel.UpdateClientNameWithNetRate(cFileName, cOldClientCode, cNewClientCode, cExchCode, cExchangeOperation, cBooktypeCode, dTransactionDate);
        }
        /// <summary>
        /// The clsZipFile is whatever the service reply deserializes to. The wrapper does not
        /// null-check or unpack it, so callers handle an empty or null reply themselves.
        /// </summary>
        public Model.clsZipFile GetDBAUsers(string tcCalledFor)
        {
            return base.Channel.GetDBAUsers(tcCalledFor);
        }
        public Model.clsZipFile GetDBAUserDetails(string tcfirmnumber, string tcOperator)
        {
            return base.Channel.GetDBAUserDetails(tcfirmnumber, tcOperator);
        }
        /// <summary>
        /// GetIeuser, GetIeBrok, GetBrokMast and GetMachconfigureDetails all share this one-string
        /// shape. Nothing but the method name tells them apart.
        /// </summary>
        public Model.clsZipFile GetIeuser(string lcOperator)
        {
            return base.Channel.GetIeuser(lcOperator);
        }
        public Model.clsZipFile GetIeBrok(string lcOperator)
        {
            return base.Channel.GetIeBrok(lcOperator);
        }
        public Model.clsZipFile GetBrokMast(string lcOperator)
        {
            return base.Channel.GetBrokMast(lcOperator);
        }
        public Model.clsZipFile GetMachconfigureDetails(string lcOperator)
        {
            return base.Channel.GetMachconfigureDetails(lcOperator);
        }
        /// <summary>
        /// The signature has 45 parameters, with strings, ints and one DateTime interleaved. Two
        /// adjacent parameters of the same type can be swapped without a compile error. For
        /// example, swapping tcBiosvendor and tcBiosversion compiles and sends each value to the
        /// other's slot. Swapping tnVpnLogin and tcVpnLogin does not compile, because one is an int
        /// and the other a string.
        /// </summary>
        public string UpdateUserBranchMaster(string tcOperator, string tcAccountcodeprefix, int tnAllowldlogin, string tcBiosvendor, string tcBiosversion, int tnEntirebranch, string tcBranchcode, string tcComputername, string tcDnsserveripaddress, string tcFileextension, string tcFloppydriveno, string tcIpaddress, int tnIpfilter, string tcLogincreatedby, string tcMacaddress, string tcMainboardname, string tcMainboardserialno, string tcMainboardversion, string tcMotherboardmanufacturer, string tcNetworkcarddescription, int tnVpnLogin, string tcVpnLogin, System.DateTime tdBiosdate, int tnCdrompresent, int tnDealer, int tnDrivecapacity, int tnFamily, int tnIntroducer, int tnLargediskspace, int tnLddiet, int tnLogicaldrivecapacity, int tnMemorysize, int tnOsbuild, int tnOstype, int tnOsversion, int tnProcessorspeed, int tnRelationshipcode, int tnSubfamily, int tnSubho, int tnTeamleader, int tnStandardversion, string tcSoftwareType, string tcString, string tcFirmFilter, string tcBrokString)
        {
            // The forwarding list must stay in exactly the parameter order above. Any reordering
            // here goes unnoticed wherever the neighboring types match.
            return base.Channel.UpdateUserBranchMaster(tcOperator, tcAccountcodeprefix, tnAllowldlogin, tcBiosvendor, tcBiosversion, tnEntirebranch, tcBranchcode, tcComputername, tcDnsserveripaddress, tcFileextension, tcFloppydriveno, tcIpaddress, tnIpfilter, tcLogincreatedby, tcMacaddress, tcMainboardname, tcMainboardserialno, tcMainboardversion, tcMotherboardmanufacturer, tcNetworkcarddescription, tnVpnLogin, tcVpnLogin, tdBiosdate, tnCdrompresent, tnDealer, tnDrivecapacity, tnFamily, tnIntroducer, tnLargediskspace, tnLddiet, tnLogicaldrivecapacity, tnMemorysize, tnOsbuild, tnOstype, tnOsversion, tnProcessorspeed, tnRelationshipcode, tnSubfamily, tnSubho, tnTeamleader, tnStandardversion, tcSoftwareType, tcString, tcFirmFilter, tcBrokString);
        }
        /// <summary>
        /// The whole Machconfigure object is serialized into the request. Later changes the caller
        /// makes to o do not affect a call that has already been sent.
        /// </summary>
        public string UpdateIeuserMaster(Machconfigure o, string lcOperator)
        {
            return base.Channel.UpdateIeuserMaster(o, lcOperator);
        }
        /// <summary>
        /// The allow-login flag is a string here, whereas UpdateUserBranchMaster takes it as an
        /// int. Each method uses the type its contract member declares, and any conversion is the
        /// caller's job.
        /// </summary>
        public string UpdateIeSubBranchMaster(string lcOperator, string lcBranchcode, string lcAllowldlogin)
        {
            return base.Channel.UpdateIeSubBranchMaster(lcOperator, lcBranchcode, lcAllowldlogin);
        }
        public Model.clsZipFile GetMasterDetails(string tcSoftwareType, string tcOperator)
        {
            return base.Channel.GetMasterDetails(tcSoftwareType, tcOperator);
        }
        public Model.clsZipFile GetSubCodesDetails(string lcOperator)
        {
            return base.Channel.GetSubCodesDetails(lcOperator);
        }
        public Model.clsZipFile getBankrecoimportDetail(string tcCountryName)
        {
            return base.Channel.getBankrecoimportDetail(tcCountryName);
        }
        /// <summary>
        /// The list of BankRecoImportSC items is sent whole in one request. An empty list is
        /// forwarded as it is, with no local check.
        /// </summary>
        public Model.clsZipFile Bankstmtimpo(List<Model.BankRecoImportSC> LoListBankImport)
        {
            return base.Channel.Bankstmtimpo(LoListBankImport);
        }
        /// <summary>
        /// loSampleFile is filled from the reply only when the call returns normally. If the call
        /// throws, the caller's variable holds no reply data.
        /// </summary>
        public Model.clsZipFile getExchDetails(string OptionCalled, out List<Model.SampleFiles> loSampleFile)
        {
            return base.Channel.getExchDetails(OptionCalled, out loSampleFile);
        }
        public Model.clsZipFile GetClMktRateImport(string FileName, string lcCalledState)
        {
            return base.Channel.GetClMktRateImport(FileName, lcCalledState);
        }
        /// <summary>
        /// The out list comes last here. In getSettlementmaster the out parameters come first. Each
        /// position follows the contract member, so these two shapes must not be treated as
        /// interchangeable.
        /// </summary>
        public Model.clsZipFile getSettlementmaster_RBIRef(int tnAngleSelection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTranDate, string OptionCalled, out List<Model.SampleFiles> loSampleFile)
        {
            return base.Channel.getSettlementmaster_RBIRef(tnAngleSelection, tcExchangecode, tcBooktypecode, tnSettlement, tdTranDate, OptionCalled, out loSampleFile);
        }
        /// <summary>
        /// Three out values are returned together with the clsZipFile: the settlement list, the
        /// SaveButton flag and the sample files. All are assigned from a single reply, so they
        /// always come from the same service call.
        /// </summary>
        public Model.clsZipFile getSettlementmaster(out List<Model.ModSettleExchMast> _clientList, out bool SaveButton, out List<Model.SampleFiles> loSampleFiles, int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string strRoleName)
        {
            return base.Channel.getSettlementmaster(out _clientList, out SaveButton, out loSampleFiles, tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, strRoleName);
        }
        /// <summary>
        /// Rates, strike price, quantity and product code are sent as double. The client applies no
        /// rounding or validation, so the service receives exactly the binary value the caller
        /// computed.
        /// </summary>
        public string fn_getclientnetrate(string icexchcode, string icexchangeoperation, string icbooktypecode, double inproductcode, string icclientcode, string icinternalclientcode, string icscripcode, System.DateTime idtransactiondate, string icbuyselltype, double inmarketrate, double instrikeprice, string icinstrumenttype, double inquantity)
        {
            return base.Channel.fn_getclientnetrate(icexchcode, icexchangeoperation, icbooktypecode, inproductcode, icclientcode, icinternalclientcode, icscripcode, idtransactiondate, icbuyselltype, inmarketrate, instrikeprice, icinstrumenttype, inquantity);
        }
        public Model.clsZipFile GetClAuotTrdUpload(string FileName, string TrnDate)
        {
            return base.Channel.GetClAuotTrdUpload(FileName, TrnDate);
        }
        /// <summary>
        /// A false result is a value returned by the service. A failed call does not return false;
        /// it throws from base.Channel instead.
        /// </summary>
        public bool Tradeupload(string tcExchangecode, string tcBooktypecode, int tnVallan, string tcTradesxmlfile, string tcOperation, System.DateTime tdTransactiondate, string tcBooktype, string tcMembercode, bool tlClienttoclient)
        {
            return base.Channel.Tradeupload(tcExchangecode, tcBooktypecode, tnVallan, tcTradesxmlfile, tcOperation, tdTransactiondate, tcBooktype, tcMembercode, tlClienttoclient);
        }
        /// <summary>
        /// The scrip code goes out as the single argument and the service's string comes back
        /// unchanged. No lookup or caching happens on the client side.
        /// </summary>
        public string getScripName(string tcScripcode)
        {
            return base.Channel.getScripName(tcScripcode);
        }
        /// <summary>
        /// Two clsZipFile values come back from this call: the return value and SaveFile. There are
        /// also four out strings, one of them FileStatus. Callers must read the right one, because
        /// nothing here merges them.
        /// </summary>
        public Model.clsZipFile ExportWMSReport(out Model.clsZipFile SaveFile, out string lcJavellinSuccessFileName, out string lcJavellingErrorFileName, out string lcJavellingLedgerFileName, out string FileStatus, Model.ModSydaliaWmsReport ModWMCReport)
        {
            return base.Channel.ExportWMSReport(out SaveFile, out lcJavellinSuccessFileName, out lcJavellingErrorFileName, out lcJavellingLedgerFileName, out FileStatus, ModWMCReport);
        }
        public Model.clsZipFile ExchangeListIntialized(System.DateTime tdTrandate)
        {
            return base.Channel.ExchangeListIntialized(tdTrandate);
        }
        /// <summary>
        /// tnAngleSelection is a short here, although other methods in this class take an int angle
        /// selection. Callers passing an int must cast it, and the cast truncates values outside
        /// the short range.
        /// </summary>
        public Model.clsZipFile getGridData(out string CsvFileName, string Exchange, string Operator, System.DateTime tdTransactiondate, short tnAngleSelection, int tnApplyreversemargin)
        {
            return base.Channel.getGridData(out CsvFileName, Exchange, Operator, tdTransactiondate, tnAngleSelection, tnApplyreversemargin);
        }
        /// <summary>
        /// The bool result comes with two out clsZipFile values. Both are assigned only on a normal
        /// return, so check the bool and catch exceptions before using either file.
        /// </summary>
        public bool SavepcMargin(out Model.clsZipFile mcCollatfile, out Model.clsZipFile mcSpanlevied, List<Model.ModImportPcMargin> Exchlist, string tcFileName, System.DateTime tdTrandate)
        {
            return base.Channel.SavepcMargin(out mcCollatfile, out mcSpanlevied, Exchlist, tcFileName, tdTrandate);
        }
        /// <summary>
        /// Both the exchange list and the four string selectors are sent as they are. Any filtering
        /// on them happens outside this wrapper.
        /// </summary>
        public Model.clsZipFile getExchangefilename(List<Model.getExchangemaster> lolist, System.DateTime tdTransactiondate, string tcFileType, string tcBooktypecode, string tcBankcode, string tcBankfileformat)
        {
            return base.Channel.getExchangefilename(lolist, tdTransactiondate, tcFileType, tcBooktypecode, tcBankcode, tcBankfileformat);
        }
        public string SaveIntCalc(Model.ModBreakupParamSC _Param)
        {
            return base.Channel.SaveIntCalc(_Param);
        }
        /// <summary>
        /// The transaction date is a string here, not a DateTime, so its text format is whatever
        /// the caller builds. The out strings share names with inputs of globalmarginsave
        /// (tcXmlmarginfile) and marginexport (NcdxHeader, Icexheader, NmceHeader). This class does
        /// not pass them along itself, so any chaining between the calls is done by the caller.
        /// </summary>
        public Model.clsZipFile Margin(out string NcdxHeader, out string tcXmlmarginfile, out string Icexheader, out string NmceHeader, string tdTransactiondate, int tnEntireclients, List<Model.getExchangemaster> loExchGrd)
        {
            return base.Channel.Margin(out NcdxHeader, out tcXmlmarginfile, out Icexheader, out NmceHeader, tdTransactiondate, tnEntireclients, loExchGrd);
        }
        /// <summary>
        /// This takes tcXmlmarginfile as an input string, the same name as an out value of Margin.
        /// The client does not check that the file name is non-empty before sending it.
        /// </summary>
        public bool globalmarginsave(System.DateTime tdTransactiondate, string tcXmlmarginfile, string tcMarginbreakupXmlfile)
        {
            return base.Channel.globalmarginsave(tdTransactiondate, tcXmlmarginfile, tcMarginbreakupXmlfile);
        }
        /// <summary>
        /// This signature has seven out values ahead of dozens of inputs, and many of the inputs
        /// are DateTimes next to each other. The three trailing date parameters are declared in the
        /// order minus2, minus1, minus3. Passing them as minus1, minus2, minus3 would still compile
        /// but send the dates to the wrong slots.
        /// </summary>
        public Model.clsZipFile globalposmargincalc(out string CsvFileName, out Model.clsZipFile mPOAStock, out Model.clsZipFile mCollateralII, out Model.clsZipFile mBentoClient, out Model.clsZipFile mCollateral, out Model.clsZipFile mDemat, out string vXmlFileName, System.DateTime tdMarketdate, int tnDatasessionid, string tcNsefocode, string tcMcxcurcode, string tcNsecurcode, string tcBsefocode, System.DateTime tdIllstartdate, System.DateTime tdTransactiondate, System.DateTime tdFinancedate, int tnSettlement, string tcBackend, int tnBenstocks, int tnLasPoastock, System.DateTime tdPoadate, System.DateTime tdBentopooldate, System.DateTime tdBentopoolenddate, string tcXmlmarginfile, int tnEnablerules, string tcFilepath, int tnPoamovement, string tcMcxfocode, int tnEntireclients, string tcBsecurcode, int tnClearbalance, int tnMasterstockposition, int tnBentopoolactualcr, System.DateTime tdMtmfinancedate, string tcMcxcomexchange, string tcNcdexcomexchange, string tcNmceexchange, int tnApplybouncedebit, System.DateTime tdMargincrdate, int tnIgnorespan, int tnFamilymargincredit, int tnPersonalpoastocks, int tnExcludecashmargin, System.DateTime tdMargincr1date, int tnNetMtmcredit, int tnExcludeSebimtf, string tcIcexexchangecode, System.DateTime tdTplus1date, int tnApplyCommoditylogic, string tcBsecomexchange, string tcNsecomexchange, int tnIgnorecusaaccount, string tcBsecashexchange, string tcNsecashexchange, int tnPledgeinvocation, System.DateTime tdMtmplus2financedate, int tnIncludet1credit, System.DateTime tdTranminus2date, System.DateTime tdTranminus1date, System.DateTime tdTranminus3date, int tnFullEarlypayincredit, int tnExcludefomargin, int tnIgnoremarginbenefit)
        {
            // The forwarded list keeps the declared order, including minus2, minus1, minus3. All
            // seven out values are assigned from the one reply, and only if the call returns
            // without an exception.
            return base.Channel.globalposmargincalc(out CsvFileName, out mPOAStock, out mCollateralII, out mBentoClient, out mCollateral, out mDemat, out vXmlFileName, tdMarketdate, tnDatasessionid, tcNsefocode, tcMcxcurcode, tcNsecurcode, tcBsefocode, tdIllstartdate, tdTransactiondate, tdFinancedate, tnSettlement, tcBackend, tnBenstocks, tnLasPoastock, tdPoadate, tdBentopooldate, tdBentopoolenddate, tcXmlmarginfile, tnEnablerules, tcFilepath, tnPoamovement, tcMcxfocode, tnEntireclients, tcBsecurcode, tnClearbalance, tnMasterstockposition, tnBentopoolactualcr, tdMtmfinancedate, tcMcxcomexchange, tcNcdexcomexchange, tcNmceexchange, tnApplybouncedebit, tdMargincrdate, tnIgnorespan, tnFamilymargincredit, tnPersonalpoastocks, tnExcludecashmargin, tdMargincr1date, tnNetMtmcredit, tnExcludeSebimtf, tcIcexexchangecode, tdTplus1date, tnApplyCommoditylogic, tcBsecomexchange, tcNsecomexchange, tnIgnorecusaaccount, tcBsecashexchange, tcNsecashexchange, tnPledgeinvocation, tdMtmplus2financedate, tnIncludet1credit, tdTranminus2date, tdTranminus1date, tdTranminus3date, tnFullEarlypayincredit, tnExcludefomargin, tnIgnoremarginbenefit);
        }
        /// <summary>
        /// Almost every parameter here is a string, so the compiler cannot catch a swap between two
        /// file names or two exchange codes. For example, exchanging tcNsemarginfile and
        /// tcNsecurmarginfile at a call site compiles silently.
        /// </summary>
        public Model.clsZipFile marginexport(string tcMtmrepxmlfile, string tcNsefoxmlfile, string tcNsecurxmlfile, string tcMcxcurxmlfile, string tcBsefxmlfile, string tcMcxfoxmlfile, string tcNsemarginfile, string tcNsecurmarginfile, string tcMcxcurmarginfile, string tcBsefmarginfile, string tcNseexchange, string tcNsecurexchange, string tcMcxcurexchange, string tcBsefexchange, System.DateTime tdTransactiondate, string tcMcxcapexchange, string tcMcxcapmarginfile, int tnDatasessionid, string tcFilepath, string tcBackend, string tcBsecurxmlfile, string tcBsecurcode, string tcBsecurmarginfile, string tcMcxcomexchange, string tcMcxcommarginfile, string tcMcxcomxmlfile, string tcNcdexexchange, string tcNcdexmarginfile, string tcNcdexxmlfile, string tcNmceexchange, string tcNmceexchangefile, string tcNmcexmlfile, string NcdxHeader, string tcIcexexchange, string tcIcexexchangefile, string Icexheader, string NmceHeader, int tnEntireclients, int tnSettlement, int tnIncludecollformtm, string tcNsecomexchange, string tcNsecomexchangefile, string tcBsecomexchange, string tcBsecomexchangefile, string tcNsecashexchange, string tcNsecashexchangefile, string tcBsecashexchange, string tcBsecashexchangefile)
        {
            // The forwarded arguments must stay in the same sequence as the parameters above.
            // Because nearly all of them are strings, a reorder here would still compile and send
            // each value to the wrong service parameter.
            return base.Channel.marginexport(tcMtmrepxmlfile, tcNsefoxmlfile, tcNsecurxmlfile, tcMcxcurxmlfile, tcBsefxmlfile, tcMcxfoxmlfile, tcNsemarginfile, tcNsecurmarginfile, tcMcxcurmarginfile, tcBsefmarginfile, tcNseexchange, tcNsecurexchange, tcMcxcurexchange, tcBsefexchange, tdTransactiondate, tcMcxcapexchange, tcMcxcapmarginfile, tnDatasessionid, tcFilepath, tcBackend, tcBsecurxmlfile, tcBsecurcode, tcBsecurmarginfile, tcMcxcomexchange, tcMcxcommarginfile, tcMcxcomxmlfile, tcNcdexexchange, tcNcdexmarginfile, tcNcdexxmlfile, tcNmceexchange, tcNmceexchangefile, tcNmcexmlfile, NcdxHeader, tcIcexexchange, tcIcexexchangefile, Icexheader, NmceHeader, tnEntireclients, tnSettlement, tnIncludecollformtm, tcNsecomexchange, tcNsecomexchangefile, tcBsecomexchange, tcBsecomexchangefile, tcNsecashexchange, tcNsecashexchangefile, tcBsecashexchange, tcBsecashexchangefile);
        }
        public Model.clsZipFile GetExchangeDetails(System.DateTime ldTranDate, string OptionName)
        {
            return base.Channel.GetExchangeDetails(ldTranDate, OptionName);
        }
        public Model.clsZipFile GetBenupload(string tcXmlfile)
        {
            return base.Channel.GetBenupload(tcXmlfile);
        }
        /// <summary>
        /// This takes no arguments, so its result depends only on the service's state and not on
        /// anything the client passes.
        /// </summary>
        public Model.clsZipFile GetBenDPlist()
        {
            return base.Channel.GetBenDPlist();
        }
        /// <summary>
        /// This sends an XML file name together with a list of BenExchlist entries in one request.
        /// The returned string is the service's own reply text.
        /// </summary>
        public string Execubentoclient(string tcXmlfile, List<Model.BenExchlist> _listExch)
        {
            return base.Channel.Execubentoclient(tcXmlfile, _listExch);
        }
        /// <summary>
        /// The list of Beneficiaryupload records and the option string are serialized together. An
        /// empty list still produces a request.
        /// </summary>
        public Model.clsZipFile SaveInvalidBenfecRec(List<Model.Beneficiaryupload> objlstbenup, string lcOption)
        {
            return base.Channel.SaveInvalidBenfecRec(objlstbenup, lcOption);
        }
        public Model.clsZipFile CheckClientCode(string tcClientcode)
        {
            return base.Channel.CheckClientCode(tcClientcode);
        }
        public Model.clsZipFile GetCompDetails()
        {
            return base.Channel.GetCompDetails();
        }
        public Model.clsZipFile getUserDetails(string lcRole)
        {
            return base.Channel.getUserDetails(lcRole);
        }
        public Model.clsZipFile getRoleGridDetails(string lcRole, string OpType)
        {
            return base.Channel.getRoleGridDetails(lcRole, OpType);
        }
        /// <summary>
        /// RoleList is a byte array, serialized into the message as it is. The password and
        /// confirmation strings are both forwarded without being compared, so any check that they
        /// match happens outside this method.
        /// </summary>
        public string ExProcMenuLvlSec(Byte[] RoleList, string UserAction, string lcUsername, string lcPassword, string lcConfPassword, string lcProfile, string icpasswordexpire, string iclocked, string icadmin, string lcResetPass, string lcMobile, string lcEmailId)
        {
            return base.Channel.ExProcMenuLvlSec(RoleList, UserAction, lcUsername, lcPassword, lcConfPassword, lcProfile, icpasswordexpire, iclocked, icadmin, lcResetPass, lcMobile, lcEmailId);
        }
        /// <summary>
        /// The menu definition goes out as one string (UserMenu) together with the device and
        /// registration values. The client does not parse or validate that string.
        /// </summary>
        public string UpdateInsertMenus(string UserMenu, string lcoperatorName, string lcFirm, string OptionType, string tcoptionname, int allowclient, int allowusr2save, int regloginno, string regedno, string deviceinfo)
        {
            return base.Channel.UpdateInsertMenus(UserMenu, lcoperatorName, lcFirm, OptionType, tcoptionname, allowclient, allowusr2save, regloginno, regedno, deviceinfo);
        }
        /// <summary>
        /// Two out path strings are returned alongside the clsZipFile. Both come from the same
        /// reply and are unset if the call throws.
        /// </summary>
        public Model.clsZipFile getDPIDdetails(out string FilePath, out string FilePathMargPledge, string lcOptionName)
        {
            return base.Channel.getDPIDdetails(out FilePath, out FilePathMargPledge, lcOptionName);
        }
        /// <summary>
        /// Many flags in this signature are ints, such as inignoreholidays and inIncludesaturday.
        /// Adjacent ints can be swapped without a compile error, so keep the call-site order
        /// matched to this list.
        /// </summary>
        public Model.clsZipFile PoaBenimpo(System.DateTime tdValuedate, string tcDepository, string tcFilename, string tcPoacode, string strOptionName, string strPOAFileType, int inignoreholidays, int innsdledpm, string lccmainfilename, int lnPersonalFee, string cMarginFileName, string tcMailMarginFileName, int inintraday, int nIgnoreinactive, int inindp37file, int nIgnorenonpoa, int inIncludesaturday, int SHCILNSDLPledge)
        {
            return base.Channel.PoaBenimpo(tdValuedate, tcDepository, tcFilename, tcPoacode, strOptionName, strPOAFileType, inignoreholidays, innsdledpm, lccmainfilename, lnPersonalFee, cMarginFileName, tcMailMarginFileName, inintraday, nIgnoreinactive, inindp37file, nIgnorenonpoa, inIncludesaturday, SHCILNSDLPledge);
        }
        /// <summary>
        /// RoleButton is an out list of strings returned with the group data.
        /// getUserGroupRoleDetails, GetExchforUCC and getProfileDetails return a RoleButton in the
        /// same way, each from its own service call.
        /// </summary>
        public Model.clsZipFile getGroupDetails(out List<string> RoleButton)
        {
            return base.Channel.getGroupDetails(out RoleButton);
        }
        public Model.clsZipFile getMenuRoleDetails(string tcGroupID)
        {
            return base.Channel.getMenuRoleDetails(tcGroupID);
        }
        /// <summary>
        /// UserAction is sent as plain text. Which values it accepts is decided by the service, not
        /// checked here.
        /// </summary>
        public string UpdateInsertGroup(string GroupMenuRole, string lcGroupID, string lcGroupName, string lcProfile, string lcSoftwareType, string UserAction)
        {
            return base.Channel.UpdateInsertGroup(GroupMenuRole, lcGroupID, lcGroupName, lcProfile, lcSoftwareType, UserAction);
        }
        public Model.clsZipFile getUserGroupRoleDetails(out List<string> RoleButton)
        {
            return base.Channel.getUserGroupRoleDetails(out RoleButton);
        }
        /// <summary>
        /// The from, to and dormant dates are strings rather than DateTime values, so their text
        /// format is set by the caller. The mobile number is sent as a double.
        /// </summary>
        public string UserDetailsUpdate(string lcUserID, string lcUserName, string lcDepartment, string lcPassExpired, string lcPassword, string lcGroupID, string lcLock, string lcBranch, string lcPSID, string lcEmailID, string lcLoginStatus, string lcUserIDStatus, string ldFromDate, string ldToDate, string lcProfileName, string UserAction, string lcFirm, double lnMobile, string lcDormant, string ldDormantdate)
        {
            return base.Channel.UserDetailsUpdate(lcUserID, lcUserName, lcDepartment, lcPassExpired, lcPassword, lcGroupID, lcLock, lcBranch, lcPSID, lcEmailID, lcLoginStatus, lcUserIDStatus, ldFromDate, ldToDate, lcProfileName, UserAction, lcFirm, lnMobile, lcDormant, ldDormantdate);
        }
        public Model.clsZipFile getUserAprrovDetails()
        {
            return base.Channel.getUserAprrovDetails();
        }
        /// <summary>
        /// The approval payload is a single string (UserlvlAppro) plus an option name. Nothing in
        /// this wrapper splits or validates it.
        /// </summary>
        public string UpdateUserApproval(string UserlvlAppro, string tcOptionName)
        {
            return base.Channel.UpdateUserApproval(UserlvlAppro, tcOptionName);
        }
        public Model.clsZipFile getGroupApprovDetails()
        {
            return base.Channel.getGroupApprovDetails();
        }
        /// <summary>
        /// The four filter strings are passed through verbatim. Building any condition text from
        /// them is left to the service.
        /// </summary>
        public Model.clsZipFile GetSearchClientforUcc(string tcfirmfilter, string tcFiletrcond, string tcBranchFilter, string tcSubmainstring)
        {
            return base.Channel.GetSearchClientforUcc(tcfirmfilter, tcFiletrcond, tcBranchFilter, tcSubmainstring);
        }
        public Model.clsZipFile GetfirmDet()
        {
            return base.Channel.GetfirmDet();
        }
        public Model.clsZipFile GetBranch()
        {
            return base.Channel.GetBranch();
        }
        public Model.clsZipFile GetExchforUCC(out List<string> RoleButton)
        {
            return base.Channel.GetExchforUCC(out RoleButton);
        }
        /// <summary>
        /// tlKraucc is a bool, while the other three parameters are strings. Changing its position
        /// in the forwarded call would therefore fail to compile.
        /// </summary>
        public string UpdateUccresponce(string tcFirmnumber, string tcExchOperation, string tcResponcefile, bool tlKraucc)
        {
            return base.Channel.UpdateUccresponce(tcFirmnumber, tcExchOperation, tcResponcefile, tlKraucc);
        }
        /// <summary>
        /// This signature mixes ints, bools, strings and two DateTimes. tdStartdate comes before
        /// tdEnddate, and the wrapper does not check that the start is on or before the end.
        /// </summary>
        public Model.clsZipFile getUccClient(string tcExchcode, int tnCompulsoryBank, int tnOnlyUnexportedClients, int tnIgnoreInActiveclient, int tnExportOnlyPan, int tnEntireclient, string tcStartClient, string tcEndclient, int tnentirebranch, string tcStartBranch, string tcOpeningDatecriteria, bool tlEntiredate, bool tlModifiedDate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcfirmnumber, string tcExchOperation, bool tlCashsegment, bool tlKraucc, int tnBulkemailmobile, int tnCommodityItemsTradingstatus, int tnBulkIncome, int tnAccountclosure)
        {
            return base.Channel.getUccClient(tcExchcode, tnCompulsoryBank, tnOnlyUnexportedClients, tnIgnoreInActiveclient, tnExportOnlyPan, tnEntireclient, tcStartClient, tcEndclient, tnentirebranch, tcStartBranch, tcOpeningDatecriteria, tlEntiredate, tlModifiedDate, tdStartdate, tdEnddate, tcfirmnumber, tcExchOperation, tlCashsegment, tlKraucc, tnBulkemailmobile, tnCommodityItemsTradingstatus, tnBulkIncome, tnAccountclosure);
        }
        /// <summary>
        /// Unlike most calls here, this returns a list of clsZipFile. The list arrives as
        /// deserialized from the reply and may contain any number of entries.
        /// </summary>
        public List<Model.clsZipFile> Excecuteproc(string tcXmlfile, int tnSelectiveclient, int tnOnlyUnexported, int tnOnlyPAN, int tnEntireBranch, string tcBranchcode, string tcStartClient, string tcEndClient, int tnBatchnumber, int tnIgnoreInactivecl, int tnCompulsorybank, int tnBulkModification, int tnClearExportedcl, int tncashorderivative, int tnonlyModified, int tnBankBranch, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnBulkEmailmobilemodification, int tnUIDUpdation, int tnCommodityItemsTradingstatus, bool tbAPIlink, List<Model.tblld> _mlist, int tnBulkIncome, int tnAccountclosure, int tnBseCustodian)
        {
            return base.Channel.Excecuteproc(tcXmlfile, tnSelectiveclient, tnOnlyUnexported, tnOnlyPAN, tnEntireBranch, tcBranchcode, tcStartClient, tcEndClient, tnBatchnumber, tnIgnoreInactivecl, tnCompulsorybank, tnBulkModification, tnClearExportedcl, tncashorderivative, tnonlyModified, tnBankBranch, tdStartdate, tdEnddate, tnBulkEmailmobilemodification, tnUIDUpdation, tnCommodityItemsTradingstatus, tbAPIlink, _mlist, tnBulkIncome, tnAccountclosure, tnBseCustodian);
        }
        /// <summary>
        /// The out RoleButton list comes before the Appru input. The position follows the contract
        /// member.
        /// </summary>
        public Model.clsZipFile getProfileDetails(out List<string> RoleButton, string Appru)
        {
            return base.Channel.getProfileDetails(out RoleButton, Appru);
        }
        /// <summary>
        /// Most profile settings are strings, but lnminpswlength is an int. Callers convert each
        /// value to the declared type before calling, because no parsing happens here.
        /// </summary>
        public string ProfileDetailsUpdate(string lcprofileid, string lcfaillogattempt, string lcpwdlifetime, string lcpwdreusetime, string lcpwdreusemax, string lcpwdlocktime, string lcpwdgracetime, string lcapproved, int lnminpswlength, string lcconcurrentsession, string UserAction)
        {
            return base.Channel.ProfileDetailsUpdate(lcprofileid, lcfaillogattempt, lcpwdlifetime, lcpwdreusetime, lcpwdreusemax, lcpwdlocktime, lcpwdgracetime, lcapproved, lnminpswlength, lcconcurrentsession, UserAction);
        }
        public Model.clsZipFile getExchangeSecurityCode()
        {
            return base.Channel.getExchangeSecurityCode();
        }
        /// <summary>
        /// The two int flags, three strings, another int and the bool are sent in exactly this
        /// order. tlOnlyFile is passed to the service as it is.
        /// </summary>
        public Model.clsZipFile Myportfoliotransfer(int tnTrfsettlement, int tnOnlyPortclient, string tcExportcriteria, string tcExchangecode, string tcMethod, int tnInternalcodecompare, bool tlOnlyFile)
        {
            return base.Channel.Myportfoliotransfer(tnTrfsettlement, tnOnlyPortclient, tcExportcriteria, tcExchangecode, tcMethod, tnInternalcodecompare, tlOnlyFile);
        }
        /// <summary>
        /// The report methods share the shape (string, DateTime, DateTime): UserReportDeatails,
        /// AuditProfileDetails, UserAuditRepDeatails, GroupAuditRepDetails and UserLoginRepDetails.
        /// DtFrom comes before DtTo, and a DtFrom later than DtTo is sent unchanged.
        /// </summary>
        public Model.clsZipFile UserReportDeatails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo)
        {
            return base.Channel.UserReportDeatails(ChkDate, DtFrom, DtTo);
        }
        /// <summary>
        /// This takes no arguments. Each call makes a separate service request, with no client-side
        /// caching.
        /// </summary>
        public Model.clsZipFile GroupProfileReportDetails()
        {
            return base.Channel.GroupProfileReportDetails();
        }
        public Model.clsZipFile AuditProfileDetails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo)
        {
            return base.Channel.AuditProfileDetails(ChkDate, DtFrom, DtTo);
        }
        public Model.clsZipFile UserAuditRepDeatails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo)
        {
            return base.Channel.UserAuditRepDeatails(ChkDate, DtFrom, DtTo);
        }
        public Model.clsZipFile GroupAuditRepDetails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo)
        {
            return base.Channel.GroupAuditRepDetails(ChkDate, DtFrom, DtTo);
        }
        public Model.clsZipFile UserLoginRepDetails(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo)
        {
            return base.Channel.UserLoginRepDetails(ChkDate, DtFrom, DtTo);
        }
        /// <summary>
        /// The parameter list is the same as the first part of Clientcodechangeexport's inputs,
        /// except that tcFilepath appears there after tdTransactiondate. Copying arguments from one
        /// call to the other needs that extra slot.
        /// </summary>
        public Model.clsZipFile Clientcodechange(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, int tnIgnoreInstitution, int tnFamilyinstmovement)
        {
            return base.Channel.Clientcodechange(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcExchangeOperation, tcOddlotbooktypecode, tcOddlotBooktype, tnOddlotSettlement, tnIgnoreInstitution, tnFamilyinstmovement);
        }
        /// <summary>
        /// The out file name comes first, followed by the original settlement parameters and then
        /// N-prefixed counterparts. The tnNSettlement and tnNOddlotSettlement ints sit among
        /// strings and must keep their place.
        /// </summary>
        public Model.clsZipFile Clientcodechangeexport(out string tcClientcodeFiletoimport, int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcFilepath, string tcBooktype, string tcExchangeOperation, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, int tnIgnoreInstitution, int tnFamilyinstmovement, string tcClichnXmlfile, string tcNExchangecode, string tcNBooktypecode, string tcNBooktype, int tnNSettlement, string tcNOddlotbooktypecode, string tcNOddlotBooktype, int tnNOddlotSettlement)
        {
            return base.Channel.Clientcodechangeexport(out tcClientcodeFiletoimport, tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcFilepath, tcBooktype, tcExchangeOperation, tcOddlotbooktypecode, tcOddlotBooktype, tnOddlotSettlement, tnIgnoreInstitution, tnFamilyinstmovement, tcClichnXmlfile, tcNExchangecode, tcNBooktypecode, tcNBooktype, tnNSettlement, tcNOddlotbooktypecode, tcNOddlotBooktype, tnNOddlotSettlement);
        }
        /// <summary>
        /// _FormTypeName is a FormTypeName value and is serialized like the other arguments. The
        /// int flags near the end (tnNewformat, tnT1Settlement and the others) can be swapped
        /// without a compile error.
        /// </summary>
        public Model.clsZipFile Cpdeals(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string tcTradefile, int tnTerminalfile, string tcBooktype, string tcExchangeOperation, string tcOddlotbooktypecode, string tcOddlotBooktype, int tnOddlotSettlement, FormTypeName _FormTypeName, int tnNewformat, string tcExTradefile, string tcT1booktypecode, int tnT1Settlement, string tcOddlotT1booktypecode, int tnT1OddlotSettlement, int tnCPMismatch)
        {
            return base.Channel.Cpdeals(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcTradefile, tnTerminalfile, tcBooktype, tcExchangeOperation, tcOddlotbooktypecode, tcOddlotBooktype, tnOddlotSettlement, _FormTypeName, tnNewformat, tcExTradefile, tcT1booktypecode, tnT1Settlement, tcOddlotT1booktypecode, tnT1OddlotSettlement, tnCPMismatch);
        }
        /// <summary>
        /// Only the confirmation string is sent. No operator or user argument goes with it in this
        /// call.
        /// </summary>
        public string UpdatePasswordExpired(string cConfirmPassword)
        {
            return base.Channel.UpdatePasswordExpired(cConfirmPassword);
        }
        /// <summary>
        /// This takes no arguments and returns a string, with no client-side parsing.
        /// </summary>
        public string GetUserLoginDetails()
        {
            return base.Channel.GetUserLoginDetails();
        }
        public string getDisclaimer()
        {
            return base.Channel.getDisclaimer();
        }
        /// <summary>
        /// The DateTime is serialized with its DateTimeKind. The Option string picks the behavior
        /// on the service side.
        /// </summary>
        public Model.clsZipFile getTransactiondateDetails(DateTime tdTransactiondate, string Option)
        {
            return base.Channel.getTransactiondateDetails(tdTransactiondate, Option);
        }
        /// <summary>
        /// The span margin list and the transaction date are sent in one request. An empty list is
        /// forwarded without a local check.
        /// </summary>
        public Model.clsZipFile Importspanexchangemargin(List<Model.ExchSpanMarginSC> lstExchSpn, System.DateTime tdTransactiondate)
        {
            return base.Channel.Importspanexchangemargin(lstExchSpn, tdTransactiondate);
        }
        /// <summary>
        /// OddLotconversion and SaveOddlotconversion both take a list of getSettlementMaster. The
        /// save variant also takes a file name and returns a list of clsZipFile rather than a
        /// single file.
        /// </summary>
        public Model.clsZipFile OddLotconversion(List<Model.getSettlementMaster> Param)
        {
            return base.Channel.OddLotconversion(Param);
        }
        public List<Model.clsZipFile> SaveOddlotconversion(List<Model.getSettlementMaster> SaveParam, string FileName)
        {
            // The returned list is the service's reply as deserialized. Neither call here keeps
            // the list between calls.
            return base.Channel.SaveOddlotconversion(SaveParam, FileName);
        }
    }
}
