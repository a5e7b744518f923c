/*
 * Gives callers typed access to a remote MasterService by forwarding each call to the channel that
 * ClientBase<MasterService> supplies. Every method passes its arguments unchanged and in the same
 * order to the same-named operation on base.Channel, then returns that operation's result. No
 * method here checks, converts or defaults anything, so empty strings, nulls, zero counts and
 * reversed date ranges all reach the service as given. The only state involved is the channel that
 * ClientBase keeps for this client instance. Out parameters are filled by the channel call itself,
 * and the event region declares completion events typed by their own argument classes.
 */
using System;
using System.ServiceModel;
using System.Collections.Generic;
using Model;
using Model.Paramaters;
namespace FenraTo.MasterProxy
{
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService
    {

        /// <summary>
        /// Thirteen values go across in signature order and the service's string comes back
        /// untouched. Pincode is an int, so a code written with leading zeros loses them before it
        /// is sent. UserAction is not checked here.
        /// </summary>
        public string SetInvestorGroup(string InvestorGroupID, string InvestorGroupName, string Address, string City, int Pincode, string State, string Country, string Telephone, string Fax, string EmailID, string PanGir, string Mobile, string UserAction)
        {
            return base.Channel.SetInvestorGroup(InvestorGroupID, InvestorGroupName, Address, City, Pincode, State, Country, Telephone, Fax, EmailID, PanGir, Mobile, UserAction);

        }
        /// <summary>
        /// Takes the same ExchangeCode and Operation pair that SetExcWiseSetupParam takes as its
        /// first two arguments, and returns the channel's clsZipFile as is.
        /// </summary>
        public clsZipFile GetExcWiseSetupParam(string ExchangeCode, string Operation)
        {
            return base.Channel.GetExcWiseSetupParam(ExchangeCode, Operation);
        }

        /// <summary>
        /// The parameters mix string, double, int and DateTime values and are bound purely by
        /// position, so adding or removing one means changing this signature, the MasterService
        /// contract and the forwarding call at the same position. DVerifiedDate is a non-nullable
        /// DateTime, so some date is always sent even when the caller has none to give.
        /// </summary>
        public string SetExcWiseSetupParam(
         string CExchangeCode, string COperation, string CReinitializedContracton,
         string CReinitializedBill, string CMainMember, string CMembershipCode, string CAuthorizedSignatory1,
         string CAuthorizedSignatory2, string CSebiRegistrationNumber, double NServiceTax,
         double NDeliveryTurnoverTax, double NJobbingTurnoverTax, double NOtherCharges, string CStampOn, double NJobStampCharges,
         string CCarryForwardTaxes, string CServiceTaxHeader, string CTurnoverJobTaxHeader, string CTurnoverDelTaxHeader,
         string COtherHeader, string CStampHeader, string CNsdlClientId,
         string CRoundOffTax, string CFaYear, string CFuturesClearingCode, string CDadLaonRealized, string CNsdlDCcode,
         string CCDslDpId, string CCDslDpCode, string CBrokerageServTaxIncl,
         string CClubTrade, string CClubLevel, int NPrefTouse, string CParentBrokerClubTrade, double NDerivativesOtherCharges,
         double NDerivativesStampCharges, double NFuturesCharges,
         string COtherChargesInrs, string CStampChargesInrs, string CToChargesInrs,
         string CCBblDpId, string CEnableAddition,
         double NDeliveryStampCharges,
         string CContractBillCombine, string CAutoCreateSeries, string CToChargeOnStkPrem,
         string CPrintBalance, string CAutoCreateScrip,
         string CCdslPrincipalAccount, string CNsdlCmBpId, string COtherCmBpId, string CTaxesOnMarketRate,
         string CAllowCustodianMarkup, string CServiceTaxRegistrationNumber,
         string CEarlyPayInAccountNumber, string CInternalTerminal,
         string CIgnoreTaxesOnCloseOut, int NBatId, string CCdslClearingMemberId, double NSttexCashJob,
         double NSttexCashDel,
         double NSttexfutJob, string CSttCashDelHeader, string CSttCashJobHeader, string CSttDerJobHeader,
         string COddlotDelCharge,
         int NTMinus, string CGlobalMarginSeperate, string CMapInId, string CDirector1, string CDirector2,
         string CDirector3, string CDirector4, string CDirector5, string CAuthorizedSignatory3,
         string CAuthorizedSignatory4, double NJobStampOCharges, double NDeliveryStampOCharges,
         double NFuturesOwnCharges, string CIgnoreBillCharges, double NOptTot, string CBookEqualBrokerage,
         string CFMCMembership, string CTradingMemberExist, double NCessCharges, int NServTaxOnTurn,
         int NServTaxOnOthers, string CComplianceOfficer, string CComplianceEmailid, string CComplianceContact, string CExchangeEmailid,
            DateTime DVerifiedDate, int Nverified, double NVatCharges, string CVatHeader)
        {
            // The argument order here must match the contract exactly. Swapping two neighbours of
            // the same type still compiles but sends the values to the wrong fields. For example,
            // NJobStampCharges and NDeliveryStampCharges are both double, so exchanging them would
            // store 0.5 as the other charge without any error.
            return base.Channel.SetExcWiseSetupParam(CExchangeCode, COperation, CReinitializedContracton
            , CReinitializedBill, CMainMember, CMembershipCode, CAuthorizedSignatory1
            , CAuthorizedSignatory2, CSebiRegistrationNumber, NServiceTax
            , NDeliveryTurnoverTax, NJobbingTurnoverTax, NOtherCharges, CStampOn, NJobStampCharges
            , CCarryForwardTaxes, CServiceTaxHeader, CTurnoverJobTaxHeader, CTurnoverDelTaxHeader
            , COtherHeader, CStampHeader, CNsdlClientId
            , CRoundOffTax, CFaYear, CFuturesClearingCode, CDadLaonRealized, CNsdlDCcode
            , CCDslDpId, CCDslDpCode, CBrokerageServTaxIncl
            , CClubTrade, CClubLevel, NPrefTouse, CParentBrokerClubTrade, NDerivativesOtherCharges
            , NDerivativesStampCharges, NFuturesCharges
            , COtherChargesInrs, CStampChargesInrs, CToChargesInrs
            , CCBblDpId, CEnableAddition
            , NDeliveryStampCharges
            , CContractBillCombine, CAutoCreateSeries, CToChargeOnStkPrem
            , CPrintBalance, CAutoCreateScrip
            , CCdslPrincipalAccount, CNsdlCmBpId, COtherCmBpId, CTaxesOnMarketRate
            , CAllowCustodianMarkup, CServiceTaxRegistrationNumber
            , CEarlyPayInAccountNumber, CInternalTerminal
            , CIgnoreTaxesOnCloseOut, NBatId, CCdslClearingMemberId, NSttexCashJob
            , NSttexCashDel
            , NSttexfutJob, CSttCashDelHeader, CSttCashJobHeader, CSttDerJobHeader
            , COddlotDelCharge
            , NTMinus, CGlobalMarginSeperate, CMapInId, CDirector1, CDirector2
            , CDirector3, CDirector4, CDirector5, CAuthorizedSignatory3
            , CAuthorizedSignatory4, NJobStampOCharges, NDeliveryStampOCharges
            , NFuturesOwnCharges, CIgnoreBillCharges, NOptTot, CBookEqualBrokerage
            , CFMCMembership, CTradingMemberExist, NCessCharges, NServTaxOnTurn
            , NServTaxOnOthers, CComplianceOfficer, CComplianceEmailid, CComplianceContact, CExchangeEmailid
            , DVerifiedDate, Nverified, NVatCharges, CVatHeader);
        }
        //Setup Masters
        public clsZipFile GetDistinctValuation(out List<string> RoleButton)
        {
            // RoleButton is assigned by the channel call. If that call throws, the caller never
            // reaches a point where the out value could be read.
            return base.Channel.GetDistinctValuation(out RoleButton);
        }
        /// <summary>
        /// UpdatingString and ROWID are passed on as raw strings, and the channel's string is the
        /// whole reply.
        /// </summary>
        public string UpDelDistinctValuation(string UpdatingString, string ROWID)
        {
            return base.Channel.UpDelDistinctValuation(UpdatingString, ROWID);
        }
        /// <summary>
        /// This is the paged-read shape that GetCorporateCTCLDealer, GetDebarredEntity and
        /// GetDpMaster repeat: out count and out RoleButton, then RecordNum, AllRecords and
        /// tcOptionType. A null RecordNum is forwarded as null, and what it means together with
        /// AllRecords is up to the service.
        /// </summary>
        public clsZipFile GetExceptionalDealerBranch(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType)
        {
            return base.Channel.GetExceptionalDealerBranch(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
        }

        /// <summary>
        /// Takes no arguments, so each call fetches the current branch codes again. Nothing is
        /// cached in this client.
        /// </summary>
        public clsZipFile getBranchCodes()
        {
            return base.Channel.getBranchCodes();
        }
        /// <summary>
        /// ValidityDate is a value-type DateTime, so a default DateTime is sent if the caller never
        /// set one.
        /// </summary>
        public string SetExceptionalDealerBranch(string FromBranch, string ToBranch, DateTime ValidityDate, string UserAction)
        {
            return base.Channel.SetExceptionalDealerBranch(FromBranch, ToBranch, ValidityDate, UserAction);
        }
        /// <summary>
        /// Same paged shape as GetExceptionalDealerBranch. The count written into the out parameter
        /// comes only from the service reply.
        /// </summary>
        public clsZipFile GetCorporateCTCLDealer(out int count, out List<string> RoleButton, int? RecordNum, bool AllRecords, string tcOptionType)
        {
            return base.Channel.GetCorporateCTCLDealer(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
        }
        public clsZipFile getBranchDealerCode()
        {
            return base.Channel.getBranchDealerCode();
        }
        /// <summary>
        /// Both the current and the new dealer code are sent, which lets the service locate the
        /// existing row while replacing its code.
        /// </summary>
        public string SetCorporateCTCLDealer(string CTCLGroupCode, string CTCLDealerCode, string CTCLCurrDealerCode, string UserAction)
        {
            return base.Channel.SetCorporateCTCLDealer(CTCLGroupCode, CTCLDealerCode, CTCLCurrDealerCode, UserAction);
        }
        /// <summary>
        /// Unlike the paged reads, this returns only RoleButton as an out value and takes no record
        /// number.
        /// </summary>
        public clsZipFile GetFTPrefrenceRiskTempMaster(out List<string> RoleButton, string tcOptionType)
        {
            return base.Channel.GetFTPrefrenceRiskTempMaster(out RoleButton, tcOptionType);
        }
        /// <summary>
        /// The whole ModFTPrefRiskTemplate object is sent as one argument, and only the returned
        /// string comes back to the caller.
        /// </summary>
        public string SetFTPrefrenceRiskTempMaster(ModFTPrefRiskTemplate vFTParam, string UserAction)
        {
            return base.Channel.SetFTPrefrenceRiskTempMaster(vFTParam, UserAction);
        }
        //Other Masters
        public clsZipFile CheckConcateString(string ConcateString)
        {
            return base.Channel.CheckConcateString(ConcateString);
        }
        public clsZipFile getDocument()
        {
            return base.Channel.getDocument();
        }
        /// <summary>
        /// StartDate and EndDate are not compared here, so a reversed range reaches the service
        /// unchanged.
        /// </summary>
        public clsZipFile GetClientListTableAccount(DateTime StartDate, DateTime EndDate)
        {
            return base.Channel.GetClientListTableAccount(StartDate, EndDate);
        }
        /// <summary>
        /// The record number is nullable and named vRecordnumber here, but it is passed in the same
        /// position as in the other paged reads.
        /// </summary>
        public clsZipFile GetDebarredEntity(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, string tcOptionType)
        {
            return base.Channel.GetDebarredEntity(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptionType);
        }
        public string UpdateDebarredEntity(DebarredEntityParam vDebarredEntity, string useraction)
        {
            return base.Channel.UpdateDebarredEntity(vDebarredEntity, useraction);
        }
        /// <summary>
        /// The searchCriteria text is sent verbatim, including an empty or null string.
        /// </summary>
        public clsZipFile getDebarredAccCriteria(string searchCriteria)
        {
            return base.Channel.getDebarredAccCriteria(searchCriteria);
        }
        //Dp
        public clsZipFile getClients(out int TotalCount, out List<string> RoleButton, int RecordNumber, string strClientCode)
        {
            return base.Channel.getClients(out TotalCount, out RoleButton, RecordNumber, strClientCode);
        }
        public clsZipFile getClientBankDetails(string strClientCode)
        {
            return base.Channel.getClientBankDetails(strClientCode);
        }
        /// <summary>
        /// The bank details object travels together with strGridRows as one string. How those rows
        /// are split is decided by the service, not this client.
        /// </summary>
        public string UpdateClientBankDetails(ClientBankDetails o, string strGridRows)
        {
            return base.Channel.UpdateClientBankDetails(o, strGridRows);
        }
        public clsZipFile getBankMaster()
        {
            return base.Channel.getBankMaster();
        }
        /// <summary>
        /// Follows the paged shape. The differing casing of tcOptiontype does not matter because
        /// the argument is bound by position.
        /// </summary>
        public clsZipFile GetDpMaster(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, string tcOptiontype)
        {
            return base.Channel.GetDpMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptiontype);
        }
        public string UpdateDpMaster(DpMasterParam vDpMaster, string useraction)
        {
            return base.Channel.UpdateDpMaster(vDpMaster, useraction);
        }
        public clsZipFile getDpAccCriteria(string searchCriteria)
        {
            return base.Channel.getDpAccCriteria(searchCriteria);
        }
        public clsZipFile GetDpLookup()
        {
            return base.Channel.GetDpLookup();
        }
        public clsZipFile GetInternalCodes(string tcOptionName)
        {
            return base.Channel.GetInternalCodes(tcOptionName);
        }
        /// <summary>
        /// tnNoOfCopies is forwarded without a range check, so zero or negative values reach the
        /// service.
        /// </summary>
        public clsZipFile getDpDetails(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            return base.Channel.getDpDetails(tcMainString, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
        }
        public clsZipFile GetISINMasterDetails(out List<string> RoleButton, string tcMainstring)
        {
            return base.Channel.GetISINMasterDetails(out RoleButton, tcMainstring);
        }
        /// <summary>
        /// p_OutputType is the first parameter and is an out string set by the service. The int
        /// arguments from tncopies through chkAlphaSel are forwarded as plain numbers, with no
        /// check on their values.
        /// </summary>
        public clsZipFile GetDosISINMaster(out string p_OutputType, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom,
            string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel,
            string tcFirmname)
        {
            return base.Channel.GetDosISINMaster(out p_OutputType, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom,
             ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel,
             tcFirmname);
        }
        /// <summary>
        /// tnAngleselection goes across as an int, with no check on its range.
        /// </summary>
        public clsZipFile Getcompanylisttbl(int tnAngleselection, string tcMainstring)
        {
            return base.Channel.Getcompanylisttbl(tnAngleselection, tcMainstring);
        }
        public string GetExProcISINMast(ISINMasterParam vGetProcISINMasterParam, string UserAction)
        {
            return base.Channel.GetExProcISINMast(vGetProcISINMasterParam, UserAction);
        }
        public clsZipFile getSlipBookMaster(out List<string> RoleButton)
        {
            return base.Channel.getSlipBookMaster(out RoleButton);
        }
        /// <summary>
        /// Follows the same pattern as GetDosISINMaster: an out output type first, then the file
        /// name, the copy count and int flags, with the firm name last.
        /// </summary>
        public clsZipFile GetDosSlipMaster(out string p_OutputType, string ccboDepository, string ccboDepositoryBooktype, string tcfilename, int tncopies, int tnFileType, int nchkentDepo, int nchkentSliptype,
          string tcFirmname)
        {
            return base.Channel.GetDosSlipMaster(out p_OutputType, ccboDepository, ccboDepositoryBooktype, tcfilename, tncopies, tnFileType, nchkentDepo, nchkentSliptype,
             tcFirmname);

        }
        /// <summary>
        /// The slip book parameter object and UserAction are sent together, and the service's
        /// string result is returned without inspection.
        /// </summary>
        public string GetExProcSlipBookMast(slipbookdetailsParam vGetProcSlipBookExeParm, string UserAction)
        {
            return base.Channel.GetExProcSlipBookMast(vGetProcSlipBookExeParm, UserAction);
        }
        public clsZipFile getVovSeriesMaster(out List<string> RoleButton)
        {
            return base.Channel.getVovSeriesMaster(out RoleButton);
        }
        public string GetExProcVovSeriesMast(GetVoucharSeriesParam vGetProcVovSeriesMastExeParm, string UserAction)
        {
            return base.Channel.GetExProcVovSeriesMast(vGetProcVovSeriesMastExeParm, UserAction);
        }

        /// <summary>
        /// lcBankcode is the only filter, and it is sent exactly as received.
        /// </summary>
        public clsZipFile getClientlisttable(string lcBankcode)
        {
            return base.Channel.getClientlisttable(lcBankcode);
        }
        /// <summary>
        /// Returns the limit data plus RoleButton. The matching write is ExProcBranchCTCLimit.
        /// </summary>
        public clsZipFile getBranchCTCLimit(out List<string> RoleButton)
        {
            return base.Channel.getBranchCTCLimit(out RoleButton);

        }
        /// <summary>
        /// The param object is forwarded whole, and UserAction travels beside it rather than inside
        /// it.
        /// </summary>
        public string ExProcBranchCTCLimit(BranchCTCLimitParam vGetProcBranchCTCLimit, string UserAction)
        {
            return base.Channel.ExProcBranchCTCLimit(vGetProcBranchCTCLimit, UserAction);
        }
        public clsZipFile getNEATeminalreg(out List<string> RoleButton)
        {
            return base.Channel.getNEATeminalreg(out RoleButton);

        }
        /// <summary>
        /// Like the other ExProc writes, this returns only the service's string. Nothing in the
        /// param object is updated here.
        /// </summary>
        public string ExProcNeatMast(NEATerminalParam vGetProcNeatParam, string UserAction)
        {

            return base.Channel.ExProcNeatMast(vGetProcNeatParam, UserAction);
        }
        public clsZipFile getNBFCPoaClientSlipBookMaster(out List<string> RoleButton)
        {
            return base.Channel.getNBFCPoaClientSlipBookMaster(out RoleButton);
        }
        /// <summary>
        /// tcMainstring carries the whole request as one string.
        /// </summary>
        public clsZipFile getClientMaster(string tcMainstring)
        {
            return base.Channel.getClientMaster(tcMainstring);
        }

        public string ExProcNbfcpoaSlipMast(getNBFCpoaslipParam vGetProcsNbfcpoaParam, string UserAction)
        {
            return base.Channel.ExProcNbfcpoaSlipMast(vGetProcsNbfcpoaParam, UserAction);
        }
        /// <summary>
        /// The four filters are all strings, including the two that read like flags, so the service
        /// decides which values count as on.
        /// </summary>
        public clsZipFile getUnMarkPledgeStock(string tcPledgeCode, string tcScripCode, string tcincludemarginacc, string tcclearbalance)
        {
            return base.Channel.getUnMarkPledgeStock(tcPledgeCode, tcScripCode, tcincludemarginacc, tcclearbalance);
        }
        /// <summary>
        /// The list is sent as an argument of the call. Only the returned string comes back, so
        /// edits the service makes to the items are not seen in the caller's list.
        /// </summary>
        public string SaveUnMarkPledgeStock(List<modUnMkPledgeStk> lstUnMkPledgeStk)
        {
            return base.Channel.SaveUnMarkPledgeStock(lstUnMkPledgeStk);
        }
        /// <summary>
        /// This is the only method here whose out parameter, Count, comes last, after the inputs.
        /// Combo is a bool sent next to AllRecords.
        /// </summary>
        public clsZipFile getContentBranchFamily(int? vRecordnumber, bool AllRecords, bool Combo, out int Count)
        {
            return base.Channel.getContentBranchFamily(vRecordnumber, AllRecords, Combo, out Count);

        }
        /// <summary>
        /// Unlike the other reads, RoleButton is an out string array here, not a
        /// List&lt;string&gt;.
        /// </summary>
        public clsZipFile getrmscatlookup(rmscatlookup rmscat, out string[] RoleButton)
        {
            return base.Channel.getrmscatlookup(rmscat, out RoleButton);
        }
        /// <summary>
        /// Sends one rmscatlookup, a user action and a list of selected items in a single call.
        /// </summary>
        public string setrmscatlookup(rmscatlookup rmscat, string tcUseraction, List<rmscatlookup> listselected)
        {
            return base.Channel.setrmscatlookup(rmscat, tcUseraction, listselected);
        }
        public clsZipFile getrmschildcat()
        {
            return base.Channel.getrmschildcat();
        }
        public string setrmschildcat(rmschildcat rmschild, string tcUseraction)
        {
            return base.Channel.setrmschildcat(rmschild, tcUseraction);

        }
        /// <summary>
        /// Takes the same item type as SaveModifyPledgeeCode but returns a clsZipFile instead of a
        /// status string.
        /// </summary>
        public clsZipFile submodifyPledge(List<modUnMkPledgeStk> lstsubmodifypledge)
        {
            return base.Channel.submodifyPledge(lstsubmodifypledge);
        }
        public string SaveModifyPledgeeCode(List<modUnMkPledgeStk> lstUnMkPledgeStk)
        {
            return base.Channel.SaveModifyPledgeeCode(lstUnMkPledgeStk);
        }
        /// <summary>
        /// vDuplicateValue is the value to look up and vCheckFor names what to check it against.
        /// Both are forwarded unchanged.
        /// </summary>
        public string CheckDuplicateValue(string vDuplicateValue, string vCheckFor)
        {
            return base.Channel.CheckDuplicateValue(vDuplicateValue, vCheckFor);
        }
        /// <summary>
        /// The client code and PAN are sent as given, with no format check in this client.
        /// </summary>
        public string VerifyPANNo(string vClientCode, string vPanNo)
        {
            return base.Channel.VerifyPANNo(vClientCode, vPanNo);
        }
        /// <summary>
        /// Takes no input, so its result depends only on the service.
        /// </summary>
        public string IgnorePanVerification()
        {
            return base.Channel.IgnorePanVerification();
        }
        /// <summary>
        /// dtStart and dtEnd are always sent even when tcEntireDate is true, because they are
        /// non-nullable DateTime values.
        /// </summary>
        public clsZipFile getEkycMainDetails(bool tcEntireDate, DateTime dtStart, DateTime dtEnd, string FirmNumber, string tcReqType, string tcClientCode, string crequeststatus, string cesignedstatus)
        {
            return base.Channel.getEkycMainDetails(tcEntireDate, dtStart, dtEnd, FirmNumber, tcReqType, tcClientCode, crequeststatus, cesignedstatus);
        }
        /// <summary>
        /// This and getEkycpdfDocDetails take the same three arguments and differ only in the
        /// operation they call.
        /// </summary>
        public clsZipFile getEkycDocDetails(string Clientcode, int EkycDocNo, string DocType)
        {
            return base.Channel.getEkycDocDetails(Clientcode, EkycDocNo, DocType);
        }
        public clsZipFile getEkycpdfDocDetails(string Clientcode, int EkycDocNo, string DocType)
        {
            return base.Channel.getEkycpdfDocDetails(Clientcode, EkycDocNo, DocType);
        }
        /// <summary>
        /// This and the next two reads all take the REkycSC object, so one instance can be reused
        /// for the mobile, address and bank lookups.
        /// </summary>
        public clsZipFile getMobileEmailDetails(REkycSC _EkycSC)
        {
            return base.Channel.getMobileEmailDetails(_EkycSC);
        }
        public clsZipFile getEkycAddressDetails(REkycSC _EkycSC, string optiontype)
        {
            return base.Channel.getEkycAddressDetails(_EkycSC, optiontype);
        }
        public clsZipFile getEkycBankandDematDetails(REkycSC _EkycSC)
        {
            return base.Channel.getEkycBankandDematDetails(_EkycSC);
        }
        /// <summary>
        /// The approve or reject status comes first, then the REkycSC object, then the rejection
        /// reason. The order matters because two of these are strings.
        /// </summary>
        public string SaveREkycDetails(string icapproverejectStatus,REkycSC _EkycSC, string icreqrejectionreason)
        {
            return base.Channel.SaveREkycDetails(icapproverejectStatus,_EkycSC, icreqrejectionreason);
        }
        public clsZipFile GetEkychelperfile()
        {
            return base.Channel.GetEkychelperfile();
        }
        /// <summary>
        /// The whole Ekychelperfiledetails object is sent, and the returned string is the only
        /// result.
        /// </summary>
        public string saveEkychelperfiledetails(Ekychelperfiledetails param)
        {
            return base.Channel.saveEkychelperfiledetails(param);
        }
        /// <summary>
        /// Same signature as CheckDuplicateValue but calls a different operation.
        /// </summary>
        public string CheckVolBrokCode(string vDuplicateValue, string vCheckFor)
        {
            return base.Channel.CheckVolBrokCode(vDuplicateValue, vCheckFor);
        }
        /// <summary>
        /// Sends the whole list together with a single transaction date for all of its items.
        /// </summary>
        public clsZipFile getPoatoNonPoa(List<CLDetMasterSC> listpoatononpoa, DateTime tdtransactiondate)
        {
            return base.Channel.getPoatoNonPoa(listpoatononpoa, tdtransactiondate);
        }
        public clsZipFile getBulkBankandDpDetails(List<CLDetMasterSC> _list)
        {
            return base.Channel.getBulkBankandDpDetails(_list);
        }

        #region Event
        /// <summary>
        /// Each event has its own EventArgs type. Adding a handler only records it on this instance
        /// and sends nothing to the service.
        /// </summary>
        public event System.EventHandler<CreateFirmCompletedEventArgs> CreateFirmCompleted;

        public event System.EventHandler<GetFirmListCompletedEventArgs> GetFirmListCompleted;
        public event System.EventHandler<SaveFirmListCompletedEventArgs> SaveFirmListCompleted;
        /// <summary>
        /// This and the following events each name a completed exchange-related call through their
        /// typed arguments. No method in this file raises them.
        /// </summary>
        public event System.EventHandler<GetExchangeCodeCompletedEventArgs> GetExchangeCodeCompleted;
        public event System.EventHandler<getExchangeparameterchkmkrCompletedEventArgs> getExchangeparameterchkmkrCompleted;
        public event System.EventHandler<SetExchangeParameterCompletedEventArgs> SetExchangeParameterCompleted;
        public event System.EventHandler<GetExchangeParameterCodeCompletedEventArgs> GetExchangeParameterCodeCompleted;
        public event System.EventHandler<GetExchangeParameterCkrMkrCompletedEventArgs> GetExchangeParameterCkrMkrCompleted;
        #endregion
    }
}
