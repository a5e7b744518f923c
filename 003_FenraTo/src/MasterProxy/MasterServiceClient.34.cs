namespace FenraTo.MasterProxy {
    using System;

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        /// <summary>
        /// Each method here hands the channel call to Task.Factory.StartNew and returns at once.
        /// The Task is not kept, so the caller gets no completion signal, result or exception from
        /// this method. Anything the service sends back has to come through the channel's own
        /// asynchronous call, which receives userState unchanged.
        /// </summary>
        public void SetInvestorGroupAsync(string InvestorGroupID, string InvestorGroupName, string Address, string City, int Pincode, string State, string Country, string Telephone, string Fax, string EmailID, string PanGir, string Mobile, string UserAction, object userState = null) {
            // The lambda captures the parameters, so value arguments such as Pincode are fixed
            // when this method is called. base.Channel is read on a thread-pool thread, not on the
            // caller's thread.
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.SetInvestorGroupAsync(InvestorGroupID, InvestorGroupName, Address, City, Pincode, State, Country, Telephone, Fax, EmailID, PanGir, Mobile, UserAction, userState));
        }
        
        /// <summary>
        /// Calls are scheduled on the default scheduler with no ordering between them. A Get queued
        /// right after a Set may reach the service first, so callers needing the new values should
        /// not rely on call order.
        /// </summary>
        public void GetExcWiseSetupParamAsync(string ExchangeCode, string Operation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.GetExcWiseSetupParamAsync(ExchangeCode, Operation, userState));
        }
        
        /// <summary>
        /// Every argument is passed to the channel in the same order as declared. Several
        /// neighbours share a type (many strings, many doubles), so the compiler will not catch a
        /// swapped pair when the contract changes, and the list must stay aligned with the service
        /// operation. The double charge and tax values are sent as given, with no rounding or range
        /// check here.
        /// </summary>
        public void SetExcWiseSetupParamAsync(string CExchangeCode, string COperation, string CReinitializedContracton, string CReinitializedBill, string CMainMember, string CMembershipCode, string CAuthorizedSignatory1, string CAuthorizedSignatory2, string CSebiRegistrationNumber, double NServiceTax, double NDeliveryTurnoverTax, double NJobbingTurnoverTax, double NOtherCharges, string CStampOn, double NJobStampCharges, string CCarryForwardTaxes, string CServiceTaxHeader, string CTurnoverJobTaxHeader, string CTurnoverDelTaxHeader, string COtherHeader, string CStampHeader, string CNsdlClientId, string CRoundOffTax, string CFaYear, string CFuturesClearingCode, string CDadLaonRealized, string CNsdlDCcode, string CCDslDpId, string CCDslDpCode, string CBrokerageServTaxIncl, string CClubTrade, string CClubLevel, int NPrefTouse, string CParentBrokerClubTrade, double NDerivativesOtherCharges, double NDerivativesStampCharges, double NFuturesCharges, string COtherChargesInrs, string CStampChargesInrs, string CToChargesInrs, string CCBblDpId, string CEnableAddition, double NDeliveryStampCharges, string CContractBillCombine, string CAutoCreateSeries, string CToChargeOnStkPrem, string CPrintBalance, string CAutoCreateScrip, string CCdslPrincipalAccount, string CNsdlCmBpId, string COtherCmBpId, string CTaxesOnMarketRate, string CAllowCustodianMarkup, string CServiceTaxRegistrationNumber, string CEarlyPayInAccountNumber, string CInternalTerminal, string CIgnoreTaxesOnCloseOut, int NBatId, string CCdslClearingMemberId, double NSttexCashJob, double NSttexCashDel, double NSttexfutJob, string CSttCashDelHeader, string CSttCashJobHeader, string CSttDerJobHeader, string COddlotDelCharge, int NTMinus, string CGlobalMarginSeperate, string CMapInId, string CDirector1, string CDirector2, string CDirector3, string CDirector4, string CDirector5, string CAuthorizedSignatory3, string CAuthorizedSignatory4, double NJobStampOCharges, double NDeliveryStampOCharges, double NFuturesOwnCharges, string CIgnoreBillCharges, double NOptTot, string CBookEqualBrokerage, string CFMCMembership, string CTradingMemberExist, double NCessCharges, int NServTaxOnTurn, int NServTaxOnOthers, string CComplianceOfficer, string CComplianceEmailid, string CComplianceContact, string CExchangeEmailid, System.DateTime DVerifiedDate, int Nverified, double NVatCharges, string CVatHeader, object userState = null) {
            // The closure holds all of these values until the pool thread runs. DVerifiedDate is a
            // struct, so it is copied into the closure.
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.SetExcWiseSetupParamAsync(CExchangeCode, COperation, CReinitializedContracton, CReinitializedBill, CMainMember, CMembershipCode, CAuthorizedSignatory1, CAuthorizedSignatory2, CSebiRegistrationNumber, NServiceTax, NDeliveryTurnoverTax, NJobbingTurnoverTax, NOtherCharges, CStampOn, NJobStampCharges, CCarryForwardTaxes, CServiceTaxHeader, CTurnoverJobTaxHeader, CTurnoverDelTaxHeader, COtherHeader, CStampHeader, CNsdlClientId, CRoundOffTax, CFaYear, CFuturesClearingCode, CDadLaonRealized, CNsdlDCcode, CCDslDpId, CCDslDpCode, CBrokerageServTaxIncl, CClubTrade, CClubLevel, NPrefTouse, CParentBrokerClubTrade, NDerivativesOtherCharges, NDerivativesStampCharges, NFuturesCharges, COtherChargesInrs, CStampChargesInrs, CToChargesInrs, CCBblDpId, CEnableAddition, NDeliveryStampCharges, CContractBillCombine, CAutoCreateSeries, CToChargeOnStkPrem, CPrintBalance, CAutoCreateScrip, CCdslPrincipalAccount, CNsdlCmBpId, COtherCmBpId, CTaxesOnMarketRate, CAllowCustodianMarkup, CServiceTaxRegistrationNumber, CEarlyPayInAccountNumber, CInternalTerminal, CIgnoreTaxesOnCloseOut, NBatId, CCdslClearingMemberId, NSttexCashJob, NSttexCashDel, NSttexfutJob, CSttCashDelHeader, CSttCashJobHeader, CSttDerJobHeader, COddlotDelCharge, NTMinus, CGlobalMarginSeperate, CMapInId, CDirector1, CDirector2, CDirector3, CDirector4, CDirector5, CAuthorizedSignatory3, CAuthorizedSignatory4, NJobStampOCharges, NDeliveryStampOCharges, NFuturesOwnCharges, CIgnoreBillCharges, NOptTot, CBookEqualBrokerage, CFMCMembership, CTradingMemberExist, NCessCharges, NServTaxOnTurn, NServTaxOnOthers, CComplianceOfficer, CComplianceEmailid, CComplianceContact, CExchangeEmailid, DVerifiedDate, Nverified, NVatCharges, CVatHeader, userState));
        }
        
        public void GetDistinctValuationAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.GetDistinctValuationAsync(userState));
        }
        
        /// <summary>
        /// UpdatingString and ROWID are forwarded as given; this method checks neither for null nor
        /// for format.
        /// </summary>
        public void UpDelDistinctValuationAsync(string UpdatingString, string ROWID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.UpDelDistinctValuationAsync(UpdatingString, ROWID, userState));
        }
        
        /// <summary>
        /// RecordNum may be null; both it and AllRecords are passed through as given, and this
        /// method does not check that they agree.
        /// </summary>
        public void GetExceptionalDealerBranchAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.GetExceptionalDealerBranchAsync(RecordNum, AllRecords, tcOptionType, userState));
        }
        
        public void getBranchCodesAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getBranchCodesAsync(userState));
        }
        
        /// <summary>
        /// ValidityDate keeps its DateTime Kind as passed; nothing here converts it to another time
        /// zone.
        /// </summary>
        public void SetExceptionalDealerBranchAsync(string FromBranch, string ToBranch, System.DateTime ValidityDate, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.SetExceptionalDealerBranchAsync(FromBranch, ToBranch, ValidityDate, UserAction, userState));
        }
        
        public void GetCorporateCTCLDealerAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.GetCorporateCTCLDealerAsync(RecordNum, AllRecords, tcOptionType, userState));
        }
        
        public void getBranchDealerCodeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getBranchDealerCodeAsync(userState));
        }
        
        public void SetCorporateCTCLDealerAsync(string CTCLGroupCode, string CTCLDealerCode, string CTCLCurrDealerCode, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.SetCorporateCTCLDealerAsync(CTCLGroupCode, CTCLDealerCode, CTCLCurrDealerCode, UserAction, userState));
        }
        
        public void GetFTPrefrenceRiskTempMasterAsync(string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.GetFTPrefrenceRiskTempMasterAsync(tcOptionType, userState));
        }
        
        /// <summary>
        /// vFTParam is a reference, and only the reference is captured. If the caller changes the
        /// object after this returns, the changes can still reach the service, because the channel
        /// call may not have started yet. Leave the object untouched until the call has been made.
        /// The same holds for every Model parameter below.
        /// </summary>
        public void SetFTPrefrenceRiskTempMasterAsync(global::Model.ModFTPrefRiskTemplate vFTParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.SetFTPrefrenceRiskTempMasterAsync(vFTParam, UserAction, userState));
        }
        
        public void CheckConcateStringAsync(string ConcateString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.CheckConcateStringAsync(ConcateString, userState));
        }
        
        public void getDocumentAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getDocumentAsync(userState));
        }
        
        /// <summary>
        /// StartDate and EndDate are sent as given. Nothing here requires StartDate to be no later
        /// than EndDate.
        /// </summary>
        public void GetClientListTableAccountAsync(System.DateTime StartDate, System.DateTime EndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.GetClientListTableAccountAsync(StartDate, EndDate, userState));
        }
        
        /// <summary>
        /// vRecordnumber is nullable, like RecordNum above, and is forwarded without checks.
        /// </summary>
        public void GetDebarredEntityAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.GetDebarredEntityAsync(vRecordnumber, AllRecords, tcOptionType, userState));
        }
        
        /// <summary>
        /// vDebarredEntity is shared with the caller until the background call reads it, and
        /// useraction is passed through without checks.
        /// </summary>
        public void UpdateDebarredEntityAsync(global::Model.Paramaters.DebarredEntityParam vDebarredEntity, string useraction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.UpdateDebarredEntityAsync(vDebarredEntity, useraction, userState));
        }
        
        public void getClientlisttableAsync(string lcBankcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getClientlisttableAsync(lcBankcode, userState));
        }
        
        public void getBranchCTCLimitAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getBranchCTCLimitAsync(userState));
        }
        
        /// <summary>
        /// vGetProcBranchCTCLimit is read on the pool thread, not at the time of this call.
        /// </summary>
        public void ExProcBranchCTCLimitAsync(global::Model.BranchCTCLimitParam vGetProcBranchCTCLimit, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.ExProcBranchCTCLimitAsync(vGetProcBranchCTCLimit, UserAction, userState));
        }
        
        public void getNEATeminalregAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getNEATeminalregAsync(userState));
        }
        
        public void ExProcNeatMastAsync(global::Model.NEATerminalParam vGetProcNeatParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.ExProcNeatMastAsync(vGetProcNeatParam, UserAction, userState));
        }
        
        public void getNBFCPoaClientSlipBookMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getNBFCPoaClientSlipBookMasterAsync(userState));
        }
        
        public void getClientMasterAsync(string tcMainstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getClientMasterAsync(tcMainstring, userState));
        }
        
        public void ExProcNbfcpoaSlipMastAsync(Model.getNBFCpoaslipParam vGetProcsNbfcpoaParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.ExProcNbfcpoaSlipMastAsync(vGetProcsNbfcpoaParam, UserAction, userState));
        }
        
        public void getTradingmemberdetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getTradingmemberdetailsAsync(userState));
        }
        
        /// <summary>
        /// The UserAction string picks the operation on the service side. It is forwarded as given;
        /// if the value is unknown, nothing fails here.
        /// </summary>
        public void ExProcTradingmemberMastAsync(Model.TradingMemberParam vGetProcsTradingMemParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.ExProcTradingmemberMastAsync(vGetProcsTradingMemParam, UserAction, userState));
        }
        
        public void getTraidingClientDetailsAsync(string tcMainstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getTraidingClientDetailsAsync(tcMainstring, userState));
        }
        
        public void getSMSUseddefinedmessageAsync(string OptionTyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getSMSUseddefinedmessageAsync(OptionTyp, userState));
        }
        
        /// <summary>
        /// SaveFileName is sent to the service as a plain string. It is not resolved or checked on
        /// this side.
        /// </summary>
        public void SMSuseddefinedSaveAsync(string SaveFileName, string OptTyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.SMSuseddefinedSaveAsync(SaveFileName, OptTyp, userState));
        }
        
        public void getCustodianAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getCustodianAsync(userState));
        }
        
        public void getClientListAsync(string tcMainstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getClientListAsync(tcMainstring, userState));
        }
        
        public void ExProcCustdionMastAsync(Model.CustodianParam vGetProcCustodianParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.ExProcCustdionMastAsync(vGetProcCustodianParam, UserAction, userState));
        }
        
        public void getPoacategoryAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getPoacategoryAsync(userState));
        }
        
        public void ExProcPoacatMastAsync(Model.PoacategoryParam vGetProcPoacatParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.ExProcPoacatMastAsync(vGetProcPoacatParam, UserAction, userState));
        }
        
        /// <summary>
        /// tcUseraction is the only input and is passed through; a null value still produces a
        /// call.
        /// </summary>
        public void getEmployerAsync(string tcUseraction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.getEmployerAsync(tcUseraction, userState));
        }
        
        public void ExProcEmpMastAsync(Model.EmployerParam vGetProcEmpParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => base.Channel.ExProcEmpMastAsync(vGetProcEmpParam, UserAction, userState));
        }
    }
}
