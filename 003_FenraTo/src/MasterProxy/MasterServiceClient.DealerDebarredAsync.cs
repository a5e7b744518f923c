/*
 * Runs master-data operations off the UI thread and reports each outcome through a matching
 * Completed event raised on the WPF dispatcher. Every private On...Completed method takes the same
 * path: it queues a task, then uses the TwoTier flag to pick a route. One route builds a
 * business-layer object with CurrentUserObj and runs in-process; the other gets a fresh service
 * client from ServiceFactory. Any exception is captured instead of escaping, and the method then
 * posts back to Application.Current.Dispatcher to raise the event with the result, the error and
 * the caller's userState. The list-fetching methods also fill the shared RoleButton member
 * (through the RoleButtonArrey array on the in-process route) and pass it out in the event's
 * results. Callers get control back as soon as the task is queued, so only subscribers of the
 * event see the outcome.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// Saves the exchange-wise setup parameters in the background and raises
        /// SetExcWiseSetupParamCompleted with the string the save returns. Every argument except
        /// userState is passed on unchanged on both routes.
        /// </summary>
        private void OnSetExcWiseSetupParamCompleted(string CExchangeCode, string COperation, string CReinitializedContracton, string CReinitializedBill, string CMainMember, string CMembershipCode, string CAuthorizedSignatory1, string CAuthorizedSignatory2, string CSebiRegistrationNumber, double NServiceTax, double NDeliveryTurnoverTax, double NJobbingTurnoverTax, double NOtherCharges, string CStampOn, double NJobStampCharges, string CCarryForwardTaxes, string CServiceTaxHeader, string CTurnoverJobTaxHeader, string CTurnoverDelTaxHeader, string COtherHeader, string CStampHeader, string CNsdlClientId, string CRoundOffTax, string CFaYear, string CFuturesClearingCode, string CDadLaonRealized, string CNsdlDCcode, string CCDslDpId, string CCDslDpCode, string CBrokerageServTaxIncl, string CClubTrade, string CClubLevel, int NPrefTouse, string CParentBrokerClubTrade, double NDerivativesOtherCharges, double NDerivativesStampCharges, double NFuturesCharges, string COtherChargesInrs, string CStampChargesInrs, string CToChargesInrs, string CCBblDpId, string CEnableAddition, double NDeliveryStampCharges, string CContractBillCombine, string CAutoCreateSeries, string CToChargeOnStkPrem, string CPrintBalance, string CAutoCreateScrip, string CCdslPrincipalAccount, string CNsdlCmBpId, string COtherCmBpId, string CTaxesOnMarketRate, string CAllowCustodianMarkup, string CServiceTaxRegistrationNumber, string CEarlyPayInAccountNumber, string CInternalTerminal, string CIgnoreTaxesOnCloseOut, int NBatId, string CCdslClearingMemberId, double NSttexCashJob, double NSttexCashDel, double NSttexfutJob, string CSttCashDelHeader, string CSttCashJobHeader, string CSttDerJobHeader, string COddlotDelCharge, int NTMinus, string CGlobalMarginSeperate, string CMapInId, string CDirector1, string CDirector2, string CDirector3, string CDirector4, string CDirector5, string CAuthorizedSignatory3, string CAuthorizedSignatory4, double NJobStampOCharges, double NDeliveryStampOCharges, double NFuturesOwnCharges, string CIgnoreBillCharges, double NOptTot, string CBookEqualBrokerage, string CFMCMembership, string CTradingMemberExist, double NCessCharges, int NServTaxOnTurn, int NServTaxOnOthers, string CComplianceOfficer, string CComplianceEmailid, string CComplianceContact, string CExchangeEmailid, System.DateTime DVerifiedDate, int Nverified, double NVatCharges, string CVatHeader, object userState) {
            // StartNew returns at once and the delegate runs later as a task, so the caller is not
            // blocked while the save runs.
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    // Stays null on success. If it is non-null, subscribers receive it as the
                    // event's error, and mResult is still null.
                    System.Exception _Exception = null;
                    string mResult = null;
                    try {
                        // TwoTier selects the in-process route, where the business-layer class
                        // does the work directly for CurrentUserObj without a service hop.
                        if (TwoTier) {
                            // The argument order here must match the service call below. Many
                            // neighbouring parameters share a type (string or double), so two
                            // swapped positions would still compile but would send values to the
                            // wrong fields.
                            mResult = (new BLL.bllExcWiseSetupParam(CurrentUserObj).SetExcWiseSetupParam(CExchangeCode, COperation, CReinitializedContracton, CReinitializedBill, CMainMember, CMembershipCode, CAuthorizedSignatory1, CAuthorizedSignatory2, CSebiRegistrationNumber, NServiceTax, NDeliveryTurnoverTax, NJobbingTurnoverTax, NOtherCharges, CStampOn, NJobStampCharges, CCarryForwardTaxes, CServiceTaxHeader, CTurnoverJobTaxHeader, CTurnoverDelTaxHeader, COtherHeader, CStampHeader, CNsdlClientId, CRoundOffTax, CFaYear, CFuturesClearingCode, CDadLaonRealized, CNsdlDCcode, CCDslDpId, CCDslDpCode, CBrokerageServTaxIncl, CClubTrade, CClubLevel, NPrefTouse, CParentBrokerClubTrade, NDerivativesOtherCharges, NDerivativesStampCharges, NFuturesCharges, COtherChargesInrs, CStampChargesInrs, CToChargesInrs, CCBblDpId, CEnableAddition, NDeliveryStampCharges, CContractBillCombine, CAutoCreateSeries, CToChargeOnStkPrem, CPrintBalance, CAutoCreateScrip, CCdslPrincipalAccount, CNsdlCmBpId, COtherCmBpId, CTaxesOnMarketRate, CAllowCustodianMarkup, CServiceTaxRegistrationNumber, CEarlyPayInAccountNumber, CInternalTerminal, CIgnoreTaxesOnCloseOut, NBatId, CCdslClearingMemberId, NSttexCashJob, NSttexCashDel, NSttexfutJob, CSttCashDelHeader, CSttCashJobHeader, CSttDerJobHeader, COddlotDelCharge, NTMinus, CGlobalMarginSeperate, CMapInId, CDirector1, CDirector2, CDirector3, CDirector4, CDirector5, CAuthorizedSignatory3, CAuthorizedSignatory4, NJobStampOCharges, NDeliveryStampOCharges, NFuturesOwnCharges, CIgnoreBillCharges, NOptTot, CBookEqualBrokerage, CFMCMembership, CTradingMemberExist, NCessCharges, NServTaxOnTurn, NServTaxOnOthers, CComplianceOfficer, CComplianceEmailid, CComplianceContact, CExchangeEmailid, DVerifiedDate, Nverified, NVatCharges, CVatHeader));
                        }
                        else {
                            // A new client is created for each call instead of using this
                            // instance. The call on it blocks this task's thread until the service
                            // answers.
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.SetExcWiseSetupParam(CExchangeCode, COperation, CReinitializedContracton, CReinitializedBill, CMainMember, CMembershipCode, CAuthorizedSignatory1, CAuthorizedSignatory2, CSebiRegistrationNumber, NServiceTax, NDeliveryTurnoverTax, NJobbingTurnoverTax, NOtherCharges, CStampOn, NJobStampCharges, CCarryForwardTaxes, CServiceTaxHeader, CTurnoverJobTaxHeader, CTurnoverDelTaxHeader, COtherHeader, CStampHeader, CNsdlClientId, CRoundOffTax, CFaYear, CFuturesClearingCode, CDadLaonRealized, CNsdlDCcode, CCDslDpId, CCDslDpCode, CBrokerageServTaxIncl, CClubTrade, CClubLevel, NPrefTouse, CParentBrokerClubTrade, NDerivativesOtherCharges, NDerivativesStampCharges, NFuturesCharges, COtherChargesInrs, CStampChargesInrs, CToChargesInrs, CCBblDpId, CEnableAddition, NDeliveryStampCharges, CContractBillCombine, CAutoCreateSeries, CToChargeOnStkPrem, CPrintBalance, CAutoCreateScrip, CCdslPrincipalAccount, CNsdlCmBpId, COtherCmBpId, CTaxesOnMarketRate, CAllowCustodianMarkup, CServiceTaxRegistrationNumber, CEarlyPayInAccountNumber, CInternalTerminal, CIgnoreTaxesOnCloseOut, NBatId, CCdslClearingMemberId, NSttexCashJob, NSttexCashDel, NSttexfutJob, CSttCashDelHeader, CSttCashJobHeader, CSttDerJobHeader, COddlotDelCharge, NTMinus, CGlobalMarginSeperate, CMapInId, CDirector1, CDirector2, CDirector3, CDirector4, CDirector5, CAuthorizedSignatory3, CAuthorizedSignatory4, NJobStampOCharges, NDeliveryStampOCharges, NFuturesOwnCharges, CIgnoreBillCharges, NOptTot, CBookEqualBrokerage, CFMCMembership, CTradingMemberExist, NCessCharges, NServTaxOnTurn, NServTaxOnOthers, CComplianceOfficer, CComplianceEmailid, CComplianceContact, CExchangeEmailid, DVerifiedDate, Nverified, NVatCharges, CVatHeader);
                        }
                    }
                    catch (System.Exception e) {
                        // Catching every exception keeps a failed save from being lost on the
                        // worker thread. The error goes to the UI thread inside the event args
                        // instead of being thrown there.
                        _Exception = e;
                    }
                    // BeginInvoke queues the event on the UI thread without waiting, so handlers
                    // can safely touch WPF controls. This relies on Application.Current being set
                    // when the task finishes.
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            // With no subscribers, the result and any error are dropped. The
                            // results array holds only the returned string, and the cancelled flag
                            // is always false because nothing here supports cancelling.
                            if (this.SetExcWiseSetupParamCompleted != null)
                                this.SetExcWiseSetupParamCompleted(this, new SetExcWiseSetupParamCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Fetches the distinct-valuation data together with the role list and raises
        /// GetDistinctValuationCompleted with both.
        /// </summary>
        private void OnGetDistinctValuationCompleted(object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    // clsZipFile is the result type for every fetch in this class. It stays null
                    // when the call throws.
                    Model.clsZipFile mResult = null;
                    try {
                        if (TwoTier) {
                            // RoleButtonArrey and RoleButton are members, not locals, so every
                            // fetch method in this class that returns a role list writes to the
                            // same storage.
                            mResult = (new BLL.bllDistinctValuation(CurrentUserObj).GetDistinctValuation(out RoleButtonArrey));
                            // The in-process route yields an array, which is copied into a new
                            // List<string> so both routes leave RoleButton with the same type. A
                            // null array makes the List constructor throw, and the catch below
                            // reports that as the call's error.
                            RoleButton = new System.Collections.Generic.List<System.String>(RoleButtonArrey);
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            // On the service route the client fills RoleButton directly through
                            // its out parameter, so no copy is needed.
                            mResult = Client.GetDistinctValuation(out RoleButton);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            // Results are packed with the data first, then RoleButton. RoleButton
                            // is read from the member when this callback runs on the UI thread,
                            // not when the fetch finished.
                            if (this.GetDistinctValuationCompleted != null)
                                this.GetDistinctValuationCompleted(this, new GetDistinctValuationCompletedEventArgs(new object[] {
                                            mResult,
                                            RoleButton}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Sends UpdatingString and ROWID to UpDelDistinctValuation and raises
        /// UpDelDistinctValuationCompleted with the returned string. Both routes take the two
        /// arguments in the same order.
        /// </summary>
        private void OnUpDelDistinctValuationCompleted(string UpdatingString, string ROWID, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    // Stays null if either route throws, so subscribers must check the error
                    // before using the result.
                    string mResult = null;
                    try {
                        if (TwoTier) {
                            mResult = (new BLL.bllDistinctValuation(CurrentUserObj).UpDelDistinctValuation(UpdatingString, ROWID));
                        }
                        else {
                            // The service route gets its own client, as every method here does, so
                            // no client state carries over between calls.
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.UpDelDistinctValuation(UpdatingString, ROWID);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            if (this.UpDelDistinctValuationCompleted != null)
                                this.UpDelDistinctValuationCompleted(this, new UpDelDistinctValuationCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Fetches exceptional dealer-branch records together with a count and the role list, and
        /// raises GetExceptionalDealerBranchCompleted with all three.
        /// </summary>
        private void OnGetExceptionalDealerBranchCompleted(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    // count is a local captured by the task. It starts at 0 and stays 0 if the
                    // call throws before setting it, so the results array always has an int in
                    // that slot.
                    int count = 0;
                    try {
                        if (TwoTier) {
                            // The in-process work is done by bllPaymentDetermination. On this
                            // route the inputs come first and the outs (count, then
                            // RoleButtonArrey) come last.
                            mResult = (new BLL.bllPaymentDetermination(CurrentUserObj).GetExceptionalDealerBranch(RecordNum, AllRecords, tcOptionType, out count, out RoleButtonArrey));
                            RoleButton = new System.Collections.Generic.List<System.String>(RoleButtonArrey);
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            // The service method takes its out parameters first (count, then
                            // RoleButton) and the inputs after them. The two call shapes differ,
                            // so both must be edited when a parameter is added or reordered.
                            mResult = Client.GetExceptionalDealerBranch(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            // The results order is data, then count, then role list. A subscriber
                            // reading them by position depends on this order.
                            if (this.GetExceptionalDealerBranchCompleted != null)
                                this.GetExceptionalDealerBranchCompleted(this, new GetExceptionalDealerBranchCompletedEventArgs(new object[] {
                                            mResult,
                                            count,
                                            RoleButton}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Fetches branch codes with no inputs and no role list, and raises getBranchCodesCompleted
        /// with the packed data only.
        /// </summary>
        private void OngetBranchCodesCompleted(object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    try {
                        if (TwoTier) {
                            // Uses the same bllPaymentDetermination class as the exceptional
                            // dealer-branch methods, built for the current user.
                            mResult = (new BLL.bllPaymentDetermination(CurrentUserObj).getBranchCodes());
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.getBranchCodes();
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            if (this.getBranchCodesCompleted != null)
                                this.getBranchCodesCompleted(this, new getBranchCodesCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Sends FromBranch, ToBranch, ValidityDate and UserAction to SetExceptionalDealerBranch
        /// and raises SetExceptionalDealerBranchCompleted with the returned string.
        /// </summary>
        private void OnSetExceptionalDealerBranchCompleted(string FromBranch, string ToBranch, System.DateTime ValidityDate, string UserAction, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    // Stays null on failure. The exception travels in the event args alongside it.
                    string mResult = null;
                    try {
                        if (TwoTier) {
                            // UserAction is passed through unchanged on both routes. Any check on
                            // its value happens in the called code, not here.
                            mResult = (new BLL.bllPaymentDetermination(CurrentUserObj).SetExceptionalDealerBranch(FromBranch, ToBranch, ValidityDate, UserAction));
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.SetExceptionalDealerBranch(FromBranch, ToBranch, ValidityDate, UserAction);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            if (this.SetExceptionalDealerBranchCompleted != null)
                                this.SetExceptionalDealerBranchCompleted(this, new SetExceptionalDealerBranchCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Fetches corporate CTCL dealer records with a count and the role list, and raises
        /// GetCorporateCTCLDealerCompleted. It has the same shape as the exceptional dealer-branch
        /// fetch.
        /// </summary>
        private void OnGetCorporateCTCLDealerCompleted(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    // count starts at 0 so the event always carries an int, even when the call
                    // fails.
                    int count = 0;
                    try {
                        if (TwoTier) {
                            // The in-process class is bllCorporateCtctlDealer. Its outs come after
                            // the inputs, while the service call below puts them first.
                            mResult = (new BLL.bllCorporateCtctlDealer(CurrentUserObj).GetCorporateCTCLDealer(RecordNum, AllRecords, tcOptionType, out count, out RoleButtonArrey));
                            RoleButton = new System.Collections.Generic.List<System.String>(RoleButtonArrey);
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.GetCorporateCTCLDealer(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            // The results are data, count and RoleButton, in the same order as the
                            // other counted fetches.
                            if (this.GetCorporateCTCLDealerCompleted != null)
                                this.GetCorporateCTCLDealerCompleted(this, new GetCorporateCTCLDealerCompletedEventArgs(new object[] {
                                            mResult,
                                            count,
                                            RoleButton}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Fetches branch dealer codes with no inputs and raises getBranchDealerCodeCompleted with
        /// the packed data.
        /// </summary>
        private void OngetBranchDealerCodeCompleted(object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    try {
                        if (TwoTier) {
                            // The in-process method is GetBranchDealerCode with a capital G, while
                            // the service method below is getBranchDealerCode. They differ only in
                            // case.
                            mResult = (new BLL.bllCorporateCtctlDealer(CurrentUserObj).GetBranchDealerCode());
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.getBranchDealerCode();
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            if (this.getBranchDealerCodeCompleted != null)
                                this.getBranchDealerCodeCompleted(this, new getBranchDealerCodeCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Sends the CTCL group code, dealer code, current dealer code and UserAction to
        /// SetCorporateCTCLDealer, and raises SetCorporateCTCLDealerCompleted with the returned
        /// string.
        /// </summary>
        private void OnSetCorporateCTCLDealerCompleted(string CTCLGroupCode, string CTCLDealerCode, string CTCLCurrDealerCode, string UserAction, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    string mResult = null;
                    try {
                        if (TwoTier) {
                            // The three code strings are adjacent and all of type string, so they
                            // must stay in the same order on both routes. A swap would compile and
                            // still run.
                            mResult = (new BLL.bllCorporateCtctlDealer(CurrentUserObj).SetCorporateCTCLDealer(CTCLGroupCode, CTCLDealerCode, CTCLCurrDealerCode, UserAction));
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.SetCorporateCTCLDealer(CTCLGroupCode, CTCLDealerCode, CTCLCurrDealerCode, UserAction);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            if (this.SetCorporateCTCLDealerCompleted != null)
                                this.SetCorporateCTCLDealerCompleted(this, new SetCorporateCTCLDealerCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Fetches FT preference risk template data filtered by tcOptionType, with the role list
        /// but no count, and raises GetFTPrefrenceRiskTempMasterCompleted.
        /// </summary>
        private void OnGetFTPrefrenceRiskTempMasterCompleted(string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    try {
                        if (TwoTier) {
                            // The array returned through RoleButtonArrey replaces whatever
                            // RoleButton held from an earlier fetch by any method in this class.
                            mResult = (new BLL.bllFTPrefrenceRiskTempMaster(CurrentUserObj).GetFTPrefrenceRiskTempMaster(tcOptionType, out RoleButtonArrey));
                            RoleButton = new System.Collections.Generic.List<System.String>(RoleButtonArrey);
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            // The service call takes the out RoleButton first and tcOptionType
                            // after it.
                            mResult = Client.GetFTPrefrenceRiskTempMaster(out RoleButton, tcOptionType);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            if (this.GetFTPrefrenceRiskTempMasterCompleted != null)
                                this.GetFTPrefrenceRiskTempMasterCompleted(this, new GetFTPrefrenceRiskTempMasterCompletedEventArgs(new object[] {
                                            mResult,
                                            RoleButton}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Sends a whole vFTParam model and UserAction to SetFTPrefrenceRiskTempMaster, and raises
        /// SetFTPrefrenceRiskTempMasterCompleted with the returned string.
        /// </summary>
        private void OnSetFTPrefrenceRiskTempMasterCompleted(Model.ModFTPrefRiskTemplate vFTParam, string UserAction, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    string mResult = null;
                    try {
                        if (TwoTier) {
                            // vFTParam is captured by the task, so if the caller changes that
                            // object after this method returns, the change may be seen by the
                            // save.
                            mResult = (new BLL.bllFTPrefrenceRiskTempMaster(CurrentUserObj).SetFTPrefrenceRiskTempMaster(vFTParam, UserAction));
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.SetFTPrefrenceRiskTempMaster(vFTParam, UserAction);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            if (this.SetFTPrefrenceRiskTempMasterCompleted != null)
                                this.SetFTPrefrenceRiskTempMasterCompleted(this, new SetFTPrefrenceRiskTempMasterCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Sends ConcateString to CheckConcateString and raises CheckConcateStringCompleted with
        /// the packed data. Unlike the other set-like calls, this one returns a clsZipFile, not a
        /// string.
        /// </summary>
        private void OnCheckConcateStringCompleted(string ConcateString, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    try {
                        if (TwoTier) {
                            // Handled in-process by bllFTPrefrenceRiskTempMaster, the same class
                            // as the FT template fetch and save.
                            mResult = (new BLL.bllFTPrefrenceRiskTempMaster(CurrentUserObj).CheckConcateString(ConcateString));
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.CheckConcateString(ConcateString);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            if (this.CheckConcateStringCompleted != null)
                                this.CheckConcateStringCompleted(this, new CheckConcateStringCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Fetches document data with no inputs through bllAccountOpeningLetter or the service, and
        /// raises getDocumentCompleted.
        /// </summary>
        private void OngetDocumentCompleted(object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    try {
                        if (TwoTier) {
                            mResult = (new BLL.bllAccountOpeningLetter(CurrentUserObj).getDocument());
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.getDocument();
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            if (this.getDocumentCompleted != null)
                                this.getDocumentCompleted(this, new getDocumentCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Fetches a client list for the StartDate to EndDate range and raises
        /// GetClientListTableAccountCompleted with the packed data.
        /// </summary>
        private void OnGetClientListTableAccountCompleted(System.DateTime StartDate, System.DateTime EndDate, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    try {
                        if (TwoTier) {
                            // The in-process method is named GetClientListTable, while the service
                            // method is GetClientListTableAccount. Both receive the two dates in
                            // the same order.
                            mResult = (new BLL.bllAccountOpeningLetter(CurrentUserObj).GetClientListTable(StartDate, EndDate));
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.GetClientListTableAccount(StartDate, EndDate);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            if (this.GetClientListTableAccountCompleted != null)
                                this.GetClientListTableAccountCompleted(this, new GetClientListTableAccountCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Fetches debarred-entity records with a count and the role list, and raises
        /// GetDebarredEntityCompleted with all three.
        /// </summary>
        private void OnGetDebarredEntityCompleted(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    Model.clsZipFile mResult = null;
                    // vCount starts at 0 and keeps that value if the call throws before assigning
                    // it.
                    int vCount = 0;
                    try {
                        if (TwoTier) {
                            // The in-process method is GetDebarredDetails on bllDebarredEntity.
                            // Its outs come last here, while the service call below takes them
                            // first.
                            mResult = (new BLL.bllDebarredEntity(CurrentUserObj).GetDebarredDetails(vRecordnumber, AllRecords, tcOptionType, out vCount, out RoleButtonArrey));
                            RoleButton = new System.Collections.Generic.List<System.String>(RoleButtonArrey);
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.GetDebarredEntity(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptionType);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            // The results are data, vCount and RoleButton, in that order, matching
                            // the other counted fetches.
                            if (this.GetDebarredEntityCompleted != null)
                                this.GetDebarredEntityCompleted(this, new GetDebarredEntityCompletedEventArgs(new object[] {
                                            mResult,
                                            vCount,
                                            RoleButton}, _Exception, false, userState));
                        }));
                }));
        }
        /// <summary>
        /// Sends the vDebarredEntity parameter object and useraction to UpdateDebarredEntity, and
        /// raises UpdateDebarredEntityCompleted with the returned string.
        /// </summary>
        private void OnUpdateDebarredEntityCompleted(Model.Paramaters.DebarredEntityParam vDebarredEntity, string useraction, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(
                new System.Action(delegate() {
                    System.Exception _Exception = null;
                    string mResult = null;
                    try {
                        if (TwoTier) {
                            // The same bllDebarredEntity class serves both the fetch and the
                            // update, each time built fresh for CurrentUserObj.
                            mResult = (new BLL.bllDebarredEntity(CurrentUserObj).UpdateDebarredEntity(vDebarredEntity, useraction));
                        }
                        else {
                            MasterServiceClient Client = ServiceFactory.CreateMasterClient();
                            mResult = Client.UpdateDebarredEntity(vDebarredEntity, useraction);
                        }
                    }
                    catch (System.Exception e) {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(
                        new System.Action(delegate() {
                            // As in every method here, the event is raised on the UI thread with
                            // cancelled set to false and the caller's userState passed back
                            // unchanged.
                            if (this.UpdateDebarredEntityCompleted != null)
                                this.UpdateDebarredEntityCompleted(this, new UpdateDebarredEntityCompletedEventArgs(new object[] {
                                            mResult}, _Exception, false, userState));
                        }));
                }));
        }
    }
}
