/*
 * Runs master-data operations away from the calling thread and reports each outcome through a
 * matching Completed event raised on the application's dispatcher thread. Each method starts a
 * task. For most operations the task calls a BLL class in-process when TwoTier is set, and
 * otherwise a client from ServiceFactory.CreateMasterClient; a number of operations skip that
 * check and always use the client. Any exception is caught and passed to the event instead of
 * being thrown. The result, any out values and the caller's userState are packed into the event
 * arguments, and every method passes false as the cancelled flag.
 */
namespace FenraTo.MasterProxy {
    using System;

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        /// <summary>
        /// Returns as soon as the task is queued. The string result or the failure reaches callers
        /// only through SetInvestorGroupCompleted, so attaching a handler before the call is the
        /// way to be sure of seeing it. userState is handed back untouched, which lets a caller
        /// with several requests in flight tell which completion belongs to which.
        /// </summary>
        public void SetInvestorGroupAsync(string InvestorGroupID, string InvestorGroupName, string Address, string City, int Pincode, string State, string Country, string Telephone, string Fax, string EmailID, string PanGir, string Mobile, string UserAction, object userState = null) {
            // The returned task is not kept, so the work cannot be awaited or cancelled from here.
            // Completion is signalled solely by the event raised at the end of this delegate. Two
            // calls made one after the other run as independent tasks, so their completions are
            // not bound to arrive in call order.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // mResult starts at default, which is null for a string. It stays null when the
                // call below throws, because the assignment never happens, so handlers must look
                // at the error before trusting the result.
                string mResult = default(string);
                // _Exception is null on success and holds the caught failure otherwise. Both
                // locals are captured by the dispatcher lambda, which is queued only after this
                // delegate has written them.
                System.Exception _Exception = null;
                try {
                    // TwoTier picks the path. When it is set, a new bllInvestorGroupMaster is
                    // built for CurrentUserObj and does the work in this process; when it is
                    // clear, the same thirteen arguments go in the same order to a service client.
                    // CurrentUserObj is read when the task runs, not when the Async method is
                    // called. Both calls must be changed together if the signature changes.
                    if (TwoTier)
                        mResult = new BLL.bllInvestorGroupMaster(CurrentUserObj).SetInvestorGroup(InvestorGroupID, InvestorGroupName, Address, City, Pincode, State, Country, Telephone, Fax, EmailID, PanGir, Mobile, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().SetInvestorGroup(InvestorGroupID, InvestorGroupName, Address, City, Pincode, State, Country, Telephone, Fax, EmailID, PanGir, Mobile, UserAction);
                }
                catch (System.Exception e) {
                    // Every exception type is caught, including failures while building the BLL
                    // object or obtaining the client, and none is rethrown. The failure is visible
                    // only through the event arguments.
                    _Exception = e;
                }
                // BeginInvoke queues the lambda on the dispatcher of Application.Current at normal
                // priority and returns without waiting, so the worker finishes at once. Handlers
                // then run on the UI thread, where they may touch controls, but long work inside
                // them stalls that thread. Application.Current must be non-null when this line
                // runs.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscriber check runs when the queued lambda executes, not when the
                    // Async method was called. A handler attached in between still receives this
                    // completion, and with no subscriber the outcome is dropped without any
                    // signal.
                    if (this.SetInvestorGroupCompleted != null) {
                        // The object array carries the single string result. false is the
                        // cancelled flag and userState is the value given to the Async method. An
                        // exception thrown by a handler surfaces on the dispatcher thread, outside
                        // the try above.
                        this.SetInvestorGroupCompleted(this, new SetInvestorGroupCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Has the same shape as the investor-group call, but the result type is Model.clsZipFile,
        /// so a failed call gives handlers a null clsZipFile instead of a null string. ExchangeCode
        /// and Operation are forwarded unchanged on either path, with no check for null or empty
        /// values.
        /// </summary>
        public void GetExcWiseSetupParamAsync(string ExchangeCode, string Operation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // In-process, the work goes to a new bllExcWiseSetupParam, the same BLL class
                    // that SetExcWiseSetupParamAsync uses. A fresh instance is created on every
                    // call, so no BLL state carries over between requests made through this
                    // client.
                    if (TwoTier)
                        mResult = new BLL.bllExcWiseSetupParam(CurrentUserObj).GetExcWiseSetupParam(ExchangeCode, Operation);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetExcWiseSetupParam(ExchangeCode, Operation);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetExcWiseSetupParamCompleted != null) {
                        // Only the clsZipFile goes into the array, because this operation has no
                        // out values.
                        this.GetExcWiseSetupParamCompleted(this, new GetExcWiseSetupParamCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Every parameter passes straight through, in declaration order, to both paths. Many
        /// neighbouring parameters share a type (string or double), so a swapped pair in either
        /// call still compiles and stores values in the wrong fields. The signature, the BLL call
        /// and the service call have to be edited together, keeping the order identical.
        /// </summary>
        public void SetExcWiseSetupParamAsync(string CExchangeCode, string COperation, string CReinitializedContracton, string CReinitializedBill, string CMainMember, string CMembershipCode, string CAuthorizedSignatory1, string CAuthorizedSignatory2, string CSebiRegistrationNumber, double NServiceTax, double NDeliveryTurnoverTax, double NJobbingTurnoverTax, double NOtherCharges, string CStampOn, double NJobStampCharges, string CCarryForwardTaxes, string CServiceTaxHeader, string CTurnoverJobTaxHeader, string CTurnoverDelTaxHeader, string COtherHeader, string CStampHeader, string CNsdlClientId, string CRoundOffTax, string CFaYear, string CFuturesClearingCode, string CDadLaonRealized, string CNsdlDCcode, string CCDslDpId, string CCDslDpCode, string CBrokerageServTaxIncl, string CClubTrade, string CClubLevel, int NPrefTouse, string CParentBrokerClubTrade, double NDerivativesOtherCharges, double NDerivativesStampCharges, double NFuturesCharges, string COtherChargesInrs, string CStampChargesInrs, string CToChargesInrs, string CCBblDpId, string CEnableAddition, double NDeliveryStampCharges, string CContractBillCombine, string CAutoCreateSeries, string CToChargeOnStkPrem, string CPrintBalance, string CAutoCreateScrip, string CCdslPrincipalAccount, string CNsdlCmBpId, string COtherCmBpId, string CTaxesOnMarketRate, string CAllowCustodianMarkup, string CServiceTaxRegistrationNumber, string CEarlyPayInAccountNumber, string CInternalTerminal, string CIgnoreTaxesOnCloseOut, int NBatId, string CCdslClearingMemberId, double NSttexCashJob, double NSttexCashDel, double NSttexfutJob, string CSttCashDelHeader, string CSttCashJobHeader, string CSttDerJobHeader, string COddlotDelCharge, int NTMinus, string CGlobalMarginSeperate, string CMapInId, string CDirector1, string CDirector2, string CDirector3, string CDirector4, string CDirector5, string CAuthorizedSignatory3, string CAuthorizedSignatory4, double NJobStampOCharges, double NDeliveryStampOCharges, double NFuturesOwnCharges, string CIgnoreBillCharges, double NOptTot, string CBookEqualBrokerage, string CFMCMembership, string CTradingMemberExist, double NCessCharges, int NServTaxOnTurn, int NServTaxOnOthers, string CComplianceOfficer, string CComplianceEmailid, string CComplianceContact, string CExchangeEmailid, System.DateTime DVerifiedDate, int Nverified, double NVatCharges, string CVatHeader, object userState = null) {
            // The delegate captures the parameters, which are strings, doubles, ints and one
            // DateTime. The values sent are therefore fixed at call time, and nothing the caller
            // does afterwards can change them.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Both calls list the arguments in the same sequence. DVerifiedDate is the one
                    // DateTime. The ints NPrefTouse, NBatId, NTMinus, NServTaxOnTurn,
                    // NServTaxOnOthers and Nverified sit among the strings and doubles and are
                    // passed without conversion.
                    if (TwoTier)
                        mResult = new BLL.bllExcWiseSetupParam(CurrentUserObj).SetExcWiseSetupParam(CExchangeCode, COperation, CReinitializedContracton, CReinitializedBill, CMainMember, CMembershipCode, CAuthorizedSignatory1, CAuthorizedSignatory2, CSebiRegistrationNumber, NServiceTax, NDeliveryTurnoverTax, NJobbingTurnoverTax, NOtherCharges, CStampOn, NJobStampCharges, CCarryForwardTaxes, CServiceTaxHeader, CTurnoverJobTaxHeader, CTurnoverDelTaxHeader, COtherHeader, CStampHeader, CNsdlClientId, CRoundOffTax, CFaYear, CFuturesClearingCode, CDadLaonRealized, CNsdlDCcode, CCDslDpId, CCDslDpCode, CBrokerageServTaxIncl, CClubTrade, CClubLevel, NPrefTouse, CParentBrokerClubTrade, NDerivativesOtherCharges, NDerivativesStampCharges, NFuturesCharges, COtherChargesInrs, CStampChargesInrs, CToChargesInrs, CCBblDpId, CEnableAddition, NDeliveryStampCharges, CContractBillCombine, CAutoCreateSeries, CToChargeOnStkPrem, CPrintBalance, CAutoCreateScrip, CCdslPrincipalAccount, CNsdlCmBpId, COtherCmBpId, CTaxesOnMarketRate, CAllowCustodianMarkup, CServiceTaxRegistrationNumber, CEarlyPayInAccountNumber, CInternalTerminal, CIgnoreTaxesOnCloseOut, NBatId, CCdslClearingMemberId, NSttexCashJob, NSttexCashDel, NSttexfutJob, CSttCashDelHeader, CSttCashJobHeader, CSttDerJobHeader, COddlotDelCharge, NTMinus, CGlobalMarginSeperate, CMapInId, CDirector1, CDirector2, CDirector3, CDirector4, CDirector5, CAuthorizedSignatory3, CAuthorizedSignatory4, NJobStampOCharges, NDeliveryStampOCharges, NFuturesOwnCharges, CIgnoreBillCharges, NOptTot, CBookEqualBrokerage, CFMCMembership, CTradingMemberExist, NCessCharges, NServTaxOnTurn, NServTaxOnOthers, CComplianceOfficer, CComplianceEmailid, CComplianceContact, CExchangeEmailid, DVerifiedDate, Nverified, NVatCharges, CVatHeader);
                    else
                        mResult = ServiceFactory.CreateMasterClient().SetExcWiseSetupParam(CExchangeCode, COperation, CReinitializedContracton, CReinitializedBill, CMainMember, CMembershipCode, CAuthorizedSignatory1, CAuthorizedSignatory2, CSebiRegistrationNumber, NServiceTax, NDeliveryTurnoverTax, NJobbingTurnoverTax, NOtherCharges, CStampOn, NJobStampCharges, CCarryForwardTaxes, CServiceTaxHeader, CTurnoverJobTaxHeader, CTurnoverDelTaxHeader, COtherHeader, CStampHeader, CNsdlClientId, CRoundOffTax, CFaYear, CFuturesClearingCode, CDadLaonRealized, CNsdlDCcode, CCDslDpId, CCDslDpCode, CBrokerageServTaxIncl, CClubTrade, CClubLevel, NPrefTouse, CParentBrokerClubTrade, NDerivativesOtherCharges, NDerivativesStampCharges, NFuturesCharges, COtherChargesInrs, CStampChargesInrs, CToChargesInrs, CCBblDpId, CEnableAddition, NDeliveryStampCharges, CContractBillCombine, CAutoCreateSeries, CToChargeOnStkPrem, CPrintBalance, CAutoCreateScrip, CCdslPrincipalAccount, CNsdlCmBpId, COtherCmBpId, CTaxesOnMarketRate, CAllowCustodianMarkup, CServiceTaxRegistrationNumber, CEarlyPayInAccountNumber, CInternalTerminal, CIgnoreTaxesOnCloseOut, NBatId, CCdslClearingMemberId, NSttexCashJob, NSttexCashDel, NSttexfutJob, CSttCashDelHeader, CSttCashJobHeader, CSttDerJobHeader, COddlotDelCharge, NTMinus, CGlobalMarginSeperate, CMapInId, CDirector1, CDirector2, CDirector3, CDirector4, CDirector5, CAuthorizedSignatory3, CAuthorizedSignatory4, NJobStampOCharges, NDeliveryStampOCharges, NFuturesOwnCharges, CIgnoreBillCharges, NOptTot, CBookEqualBrokerage, CFMCMembership, CTradingMemberExist, NCessCharges, NServTaxOnTurn, NServTaxOnOthers, CComplianceOfficer, CComplianceEmailid, CComplianceContact, CExchangeEmailid, DVerifiedDate, Nverified, NVatCharges, CVatHeader);
                }
                catch (System.Exception e) {
                    // A failure here, as elsewhere, leaves mResult null and is reported only
                    // through SetExcWiseSetupParamCompleted.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetExcWiseSetupParamCompleted != null) {
                        // The string result is the only value; the long input list produces no out
                        // values.
                        this.SetExcWiseSetupParamCompleted(this, new SetExcWiseSetupParamCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no input besides userState. It produces a clsZipFile and a list of strings named
        /// RoleButton, which comes back through an out parameter.
        /// </summary>
        public void GetDistinctValuationAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // RoleButton is a local that the out argument fills on the worker thread, and the
                // event lambda then captures it. If the call throws, it can stay null.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDistinctValuation(CurrentUserObj).GetDistinctValuation(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDistinctValuation(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDistinctValuationCompleted != null) {
                        // The array holds the result first and RoleButton second. This positional
                        // order is what the event arguments receive, so the two must not be
                        // swapped.
                        this.GetDistinctValuationCompleted(this, new GetDistinctValuationCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// UpdatingString and ROWID are forwarded as given. Nothing is parsed or validated here, so
        /// an empty or null value reaches the BLL or the service unchanged.
        /// </summary>
        public void UpDelDistinctValuationAsync(string UpdatingString, string ROWID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Uses bllDistinctValuation, the same BLL class as GetDistinctValuationAsync,
                    // with a new instance per call.
                    if (TwoTier)
                        mResult = new BLL.bllDistinctValuation(CurrentUserObj).UpDelDistinctValuation(UpdatingString, ROWID);
                    else
                        mResult = ServiceFactory.CreateMasterClient().UpDelDistinctValuation(UpdatingString, ROWID);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpDelDistinctValuationCompleted != null) {
                        this.UpDelDistinctValuationCompleted(this, new UpDelDistinctValuationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// RecordNum is a nullable int and AllRecords a flag; both, together with tcOptionType,
        /// pass through untouched. The call also yields a count and RoleButton through out
        /// parameters.
        /// </summary>
        public void GetExceptionalDealerBranchAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // count starts at zero, so a failure reports 0 alongside a null result unless the
                // callee set it before throwing.
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The out arguments come first in both calls, ahead of the inputs. In-process
                    // the work goes to bllPaymentDetermination.
                    if (TwoTier)
                        mResult = new BLL.bllPaymentDetermination(CurrentUserObj).GetExceptionalDealerBranch(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetExceptionalDealerBranch(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetExceptionalDealerBranchCompleted != null) {
                        // The array holds result, count and RoleButton in that order. The
                        // corporate CTCL dealer and debarred entity reads use the same three-value
                        // layout.
                        this.GetExceptionalDealerBranchCompleted(this, new GetExceptionalDealerBranchCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no inputs. In-process it uses bllPaymentDetermination, the class behind the
        /// exceptional dealer branch calls.
        /// </summary>
        public void getBranchCodesAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllPaymentDetermination(CurrentUserObj).getBranchCodes();
                    else
                        mResult = ServiceFactory.CreateMasterClient().getBranchCodes();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBranchCodesCompleted != null) {
                        this.getBranchCodesCompleted(this, new getBranchCodesCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// ValidityDate is forwarded as it stands, with no range or time-zone handling here.
        /// FromBranch, ToBranch and UserAction also pass straight through to whichever path TwoTier
        /// selects.
        /// </summary>
        public void SetExceptionalDealerBranchAsync(string FromBranch, string ToBranch, System.DateTime ValidityDate, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllPaymentDetermination(CurrentUserObj).SetExceptionalDealerBranch(FromBranch, ToBranch, ValidityDate, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().SetExceptionalDealerBranch(FromBranch, ToBranch, ValidityDate, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetExceptionalDealerBranchCompleted != null) {
                        this.SetExceptionalDealerBranchCompleted(this, new SetExceptionalDealerBranchCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Mirrors GetExceptionalDealerBranchAsync in inputs and outputs. Only the BLL class
        /// (bllCorporateCtctlDealer) and the operation called differ.
        /// </summary>
        public void GetCorporateCTCLDealerAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int count = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCorporateCtctlDealer(CurrentUserObj).GetCorporateCTCLDealer(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetCorporateCTCLDealer(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCorporateCTCLDealerCompleted != null) {
                        // As in the other paged reads, the count sits between the result and
                        // RoleButton in the array.
                        this.GetCorporateCTCLDealerCompleted(this, new GetCorporateCTCLDealerCompletedEventArgs(new object[] {
                                mResult, count, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Has no TwoTier branch. It always calls the client from ServiceFactory, even when TwoTier
        /// is set, so that client has to be obtainable in a two-tier setup too.
        /// </summary>
        public void getBranchDealerCodeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // A failure while obtaining the client or during the call itself lands in
                    // _Exception, just as in the branching methods.
                    mResult = ServiceFactory.CreateMasterClient().getBranchDealerCode();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBranchDealerCodeCompleted != null) {
                        this.getBranchDealerCodeCompleted(this, new getBranchDealerCodeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// CTCLGroupCode, CTCLDealerCode and CTCLCurrDealerCode are three strings in a row, so
        /// swapping two of them at a call site compiles without complaint. They go on in the same
        /// order to both paths.
        /// </summary>
        public void SetCorporateCTCLDealerAsync(string CTCLGroupCode, string CTCLDealerCode, string CTCLCurrDealerCode, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCorporateCtctlDealer(CurrentUserObj).SetCorporateCTCLDealer(CTCLGroupCode, CTCLDealerCode, CTCLCurrDealerCode, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().SetCorporateCTCLDealer(CTCLGroupCode, CTCLDealerCode, CTCLCurrDealerCode, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetCorporateCTCLDealerCompleted != null) {
                        this.SetCorporateCTCLDealerCompleted(this, new SetCorporateCTCLDealerCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Returns a clsZipFile plus RoleButton. In both calls tcOptionType follows the out
        /// parameter.
        /// </summary>
        public void GetFTPrefrenceRiskTempMasterAsync(string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllFTPrefrenceRiskTempMaster(CurrentUserObj).GetFTPrefrenceRiskTempMaster(out RoleButton, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetFTPrefrenceRiskTempMaster(out RoleButton, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetFTPrefrenceRiskTempMasterCompleted != null) {
                        this.GetFTPrefrenceRiskTempMasterCompleted(this, new GetFTPrefrenceRiskTempMasterCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// In the TwoTier path, bllFTPrefrenceRiskTempMaster receives the very vFTParam instance
        /// the caller passed, not a copy. The caller should therefore leave that object unchanged
        /// until SetFTPrefrenceRiskTempMasterCompleted fires.
        /// </summary>
        public void SetFTPrefrenceRiskTempMasterAsync(global::Model.ModFTPrefRiskTemplate vFTParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllFTPrefrenceRiskTempMaster(CurrentUserObj).SetFTPrefrenceRiskTempMaster(vFTParam, UserAction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().SetFTPrefrenceRiskTempMaster(vFTParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SetFTPrefrenceRiskTempMasterCompleted != null) {
                        this.SetFTPrefrenceRiskTempMasterCompleted(this, new SetFTPrefrenceRiskTempMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends ConcateString unchanged and gets a clsZipFile back. In-process it shares
        /// bllFTPrefrenceRiskTempMaster with the two template calls.
        /// </summary>
        public void CheckConcateStringAsync(string ConcateString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllFTPrefrenceRiskTempMaster(CurrentUserObj).CheckConcateString(ConcateString);
                    else
                        mResult = ServiceFactory.CreateMasterClient().CheckConcateString(ConcateString);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CheckConcateStringCompleted != null) {
                        this.CheckConcateStringCompleted(this, new CheckConcateStringCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no inputs. In-process it uses bllAccountOpeningLetter and returns a clsZipFile.
        /// </summary>
        public void getDocumentAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllAccountOpeningLetter(CurrentUserObj).getDocument();
                    else
                        mResult = ServiceFactory.CreateMasterClient().getDocument();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDocumentCompleted != null) {
                        this.getDocumentCompleted(this, new getDocumentCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Always uses the service client, with no TwoTier branch. StartDate and EndDate are
        /// forwarded without any check that one precedes the other.
        /// </summary>
        public void GetClientListTableAccountAsync(System.DateTime StartDate, System.DateTime EndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().GetClientListTableAccount(StartDate, EndDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetClientListTableAccountCompleted != null) {
                        this.GetClientListTableAccountCompleted(this, new GetClientListTableAccountCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// vRecordnumber and vCount play the same roles as RecordNum and count in the dealer reads.
        /// In-process the work goes to bllDebarredEntity.
        /// </summary>
        public void GetDebarredEntityAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // vCount stays 0 if the call fails before it is set.
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDebarredEntity(CurrentUserObj).GetDebarredEntity(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptionType);
                    else
                        mResult = ServiceFactory.CreateMasterClient().GetDebarredEntity(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDebarredEntityCompleted != null) {
                        // The order is result, vCount, RoleButton, the same layout as the other
                        // paged reads.
                        this.GetDebarredEntityCompleted(this, new GetDebarredEntityCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// vDebarredEntity is shared with the in-process BLL rather than copied, and useraction
        /// goes in as the second argument on both paths.
        /// </summary>
        public void UpdateDebarredEntityAsync(global::Model.Paramaters.DebarredEntityParam vDebarredEntity, string useraction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDebarredEntity(CurrentUserObj).UpdateDebarredEntity(vDebarredEntity, useraction);
                    else
                        mResult = ServiceFactory.CreateMasterClient().UpdateDebarredEntity(vDebarredEntity, useraction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateDebarredEntityCompleted != null) {
                        this.UpdateDebarredEntityCompleted(this, new UpdateDebarredEntityCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// lcBankcode is forwarded unchanged. In-process the work goes to bllWMSDetails.
        /// </summary>
        public void getClientlisttableAsync(string lcBankcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllWMSDetails(CurrentUserObj).getClientlisttable(lcBankcode);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getClientlisttable(lcBankcode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientlisttableCompleted != null) {
                        this.getClientlisttableCompleted(this, new getClientlisttableCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only: the TwoTier flag is not consulted. RoleButton comes back through the out
        /// parameter and travels beside the result.
        /// </summary>
        public void getBranchCTCLimitAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getBranchCTCLimit(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBranchCTCLimitCompleted != null) {
                        this.getBranchCTCLimitCompleted(this, new getBranchCTCLimitCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. The parameter object and UserAction are forwarded unchanged, and only a
        /// string result returns.
        /// </summary>
        public void ExProcBranchCTCLimitAsync(global::Model.BranchCTCLimitParam vGetProcBranchCTCLimit, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().ExProcBranchCTCLimit(vGetProcBranchCTCLimit, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcBranchCTCLimitCompleted != null) {
                        this.ExProcBranchCTCLimitCompleted(this, new ExProcBranchCTCLimitCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. It returns a clsZipFile and RoleButton, and a failure can leave both null.
        /// </summary>
        public void getNEATeminalregAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getNEATeminalreg(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getNEATeminalregCompleted != null) {
                        this.getNEATeminalregCompleted(this, new getNEATeminalregCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. vGetProcNeatParam is passed by reference to the client call and is not
        /// copied here.
        /// </summary>
        public void ExProcNeatMastAsync(global::Model.NEATerminalParam vGetProcNeatParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().ExProcNeatMast(vGetProcNeatParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcNeatMastCompleted != null) {
                        this.ExProcNeatMastCompleted(this, new ExProcNeatMastCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The read for this data branches on TwoTier and uses bllSlipBookMaster, while the
        /// matching save, ExProcNbfcpoaSlipMastAsync, always goes through the service. With TwoTier
        /// set, reading and saving therefore take different paths.
        /// </summary>
        public void getNBFCPoaClientSlipBookMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllSlipBookMaster(CurrentUserObj).getNBFCPoaClientSlipBookMaster(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getNBFCPoaClientSlipBookMaster(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getNBFCPoaClientSlipBookMasterCompleted != null) {
                        this.getNBFCPoaClientSlipBookMasterCompleted(this, new getNBFCPoaClientSlipBookMasterCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// tcMainstring is forwarded as given. In-process the work goes to bllMasterCreation.
        /// </summary>
        public void getClientMasterAsync(string tcMainstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllMasterCreation(CurrentUserObj).getClientMaster(tcMainstring);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getClientMaster(tcMainstring);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientMasterCompleted != null) {
                        this.getClientMasterCompleted(this, new getClientMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only, regardless of TwoTier. It returns a string.
        /// </summary>
        public void ExProcNbfcpoaSlipMastAsync(Model.getNBFCpoaslipParam vGetProcsNbfcpoaParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().ExProcNbfcpoaSlipMast(vGetProcsNbfcpoaParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcNbfcpoaSlipMastCompleted != null) {
                        this.ExProcNbfcpoaSlipMastCompleted(this, new ExProcNbfcpoaSlipMastCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. RoleButton is filled through the out parameter and placed after the
        /// result.
        /// </summary>
        public void getTradingmemberdetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getTradingmemberdetails(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getTradingmemberdetailsCompleted != null) {
                        this.getTradingmemberdetailsCompleted(this, new getTradingmemberdetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. It sends the TradingMemberParam object and UserAction.
        /// </summary>
        public void ExProcTradingmemberMastAsync(Model.TradingMemberParam vGetProcsTradingMemParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().ExProcTradingmemberMast(vGetProcsTradingMemParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcTradingmemberMastCompleted != null) {
                        this.ExProcTradingmemberMastCompleted(this, new ExProcTradingmemberMastCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only, unlike getClientMasterAsync, which takes a tcMainstring of the same type
        /// but branches on TwoTier.
        /// </summary>
        public void getTraidingClientDetailsAsync(string tcMainstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getTraidingClientDetails(tcMainstring);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getTraidingClientDetailsCompleted != null) {
                        this.getTraidingClientDetailsCompleted(this, new getTraidingClientDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. OptionTyp is forwarded unchanged and a clsZipFile returns.
        /// </summary>
        public void getSMSUseddefinedmessageAsync(string OptionTyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getSMSUseddefinedmessage(OptionTyp);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSMSUseddefinedmessageCompleted != null) {
                        this.getSMSUseddefinedmessageCompleted(this, new getSMSUseddefinedmessageCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. SaveFileName and OptTyp are passed in that order, and a string returns.
        /// </summary>
        public void SMSuseddefinedSaveAsync(string SaveFileName, string OptTyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().SMSuseddefinedSave(SaveFileName, OptTyp);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SMSuseddefinedSaveCompleted != null) {
                        this.SMSuseddefinedSaveCompleted(this, new SMSuseddefinedSaveCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. It returns a clsZipFile and RoleButton.
        /// </summary>
        public void getCustodianAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getCustodian(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCustodianCompleted != null) {
                        this.getCustodianCompleted(this, new getCustodianCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Branches on TwoTier. In-process the work goes to BllManualTransEntryMTC with
        /// tcMainstring unchanged.
        /// </summary>
        public void getClientListAsync(string tcMainstring, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.BllManualTransEntryMTC(CurrentUserObj).getClientList(tcMainstring);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getClientList(tcMainstring);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientListCompleted != null) {
                        this.getClientListCompleted(this, new getClientListCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. It sends the CustodianParam object and UserAction.
        /// </summary>
        public void ExProcCustdionMastAsync(Model.CustodianParam vGetProcCustodianParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().ExProcCustdionMast(vGetProcCustodianParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcCustdionMastCompleted != null) {
                        this.ExProcCustdionMastCompleted(this, new ExProcCustdionMastCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. It returns a clsZipFile and RoleButton.
        /// </summary>
        public void getPoacategoryAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getPoacategory(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getPoacategoryCompleted != null) {
                        this.getPoacategoryCompleted(this, new getPoacategoryCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. It sends the PoacategoryParam object and UserAction.
        /// </summary>
        public void ExProcPoacatMastAsync(Model.PoacategoryParam vGetProcPoacatParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().ExProcPoacatMast(vGetProcPoacatParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcPoacatMastCompleted != null) {
                        this.ExProcPoacatMastCompleted(this, new ExProcPoacatMastCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only. The out RoleButton precedes tcUseraction in the call.
        /// </summary>
        public void getEmployerAsync(string tcUseraction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().getEmployer(out RoleButton, tcUseraction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getEmployerCompleted != null) {
                        this.getEmployerCompleted(this, new getEmployerCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Service-only, like the other ExProc saves. It sends the EmployerParam object and
        /// UserAction and reports a string through ExProcEmpMastCompleted.
        /// </summary>
        public void ExProcEmpMastAsync(Model.EmployerParam vGetProcEmpParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMasterClient().ExProcEmpMast(vGetProcEmpParam, UserAction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcEmpMastCompleted != null) {
                        this.ExProcEmpMastCompleted(this, new ExProcEmpMastCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
