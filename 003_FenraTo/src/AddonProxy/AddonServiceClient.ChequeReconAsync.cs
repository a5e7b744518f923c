/*
 * Wraps cheque return, bank reconciliation, span penalty, settlement, DP master and firm master
 * operations as fire-and-forget calls that finish by raising Completed events. Most methods queue
 * a task that chooses a data source from TwoTier. When it is true, a new BLL object is built with
 * CurrentUserObj and called in-process; otherwise the same operation is called on a client from
 * ServiceFactory.CreateAddonServiceClient. Exceptions are caught and kept rather than rethrown,
 * and the outcome is posted through Application.Current.Dispatcher so the event fires on the
 * dispatcher thread, with the return value first and any out values after it. Three methods skip
 * the TwoTier choice, and GetFirmChangeAmountHistoryAsync schedules its work on the dispatcher
 * instead of a task.
 */
namespace FenraTo.AddonProxy {
    using System;
    using System.Linq;
    
    
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {

        public void PaymentRequest_Britevan_ClientListAsync(string tcMainstring) {
            // Passing null explicitly selects the userState overload. A one-argument call binds to
            // this method rather than the other one, because C# prefers the candidate that needs
            // no default value filled in.
            this.PaymentRequest_Britevan_ClientListAsync(tcMainstring, null);
        }

        /// <summary>
        /// Returns at once. The clsZipFile result reaches subscribers as the only element of the
        /// results array.
        /// </summary>
        public void PaymentRequest_Britevan_ClientListAsync(string tcMainstring, object userState = null) {
            // StartNew queues the delegate on the default scheduler, so the request and any
            // in-process BLL work run off the calling thread.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Both locals are captured by the dispatcher lambda below. They must be
                // initialised here because a captured variable has to be definitely assigned, and
                // the try block may throw before assigning it.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Each call builds a fresh bllPaymentRequest or a fresh service client.
                    // Nothing is cached between calls.
                    if (TwoTier)
                        mResult = new BLL.bllPaymentRequest(CurrentUserObj).PaymentRequest_Britevan_ClientList(tcMainstring);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().PaymentRequest_Britevan_ClientList(tcMainstring);
                }
                catch (System.Exception e) {
                    // The failure stops here: mResult stays null and the exception goes into the
                    // event's error slot, so handlers must check it before reading the results.
                    _Exception = e;
                }
                // BeginInvoke only queues the callback, so the task ends without waiting for
                // handlers. The handlers then run on the dispatcher thread and can touch UI
                // elements.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The null check runs when the dispatcher executes the callback. A handler
                    // attached after the call started but before completion still receives the
                    // result.
                    if (this.PaymentRequest_Britevan_ClientListCompleted != null) {
                        // Cancelled is always false because this method offers no way to cancel.
                        this.PaymentRequest_Britevan_ClientListCompleted(this, new PaymentRequest_Britevan_ClientListCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void PaymentRequest_BritevanAsync(string tcClientCode, int tnIntraday, int IncludeMarginAc) {
            // Forwards the three inputs in the same order and passes null as userState.
            this.PaymentRequest_BritevanAsync(tcClientCode, tnIntraday, IncludeMarginAc, null);
        }

        public void PaymentRequest_BritevanAsync(string tcClientCode, int tnIntraday, int IncludeMarginAc, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // This out value travels back to handlers beside the main result. It is
                // initialised so the lambda can capture it after a possible throw.
                System.Collections.Generic.List<double> tnLastReqAmtToken = default(System.Collections.Generic.List<double>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both branches receive the out value first and then the three inputs in their
                    // original order.
                    if (TwoTier)
                        mResult = new BLL.bllPaymentRequest(CurrentUserObj).PaymentRequest_Britevan(out tnLastReqAmtToken, tcClientCode, tnIntraday, IncludeMarginAc);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().PaymentRequest_Britevan(out tnLastReqAmtToken, tcClientCode, tnIntraday, IncludeMarginAc);
                }
                catch (System.Exception e) {
                    // After a throw, mResult is null, and the out list holds null unless the
                    // callee wrote it before failing.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.PaymentRequest_BritevanCompleted != null) {
                        // The result goes at position 0 (clsZipFile) and the last requested
                        // amounts at position 1 (List<double>).
                        this.PaymentRequest_BritevanCompleted(this, new PaymentRequest_BritevanCompletedEventArgs(new object[] {
                                mResult, tnLastReqAmtToken}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void ExecYearSpanreverseAsync(Model.OffDeCrExeParm vGetOffDeCrExeParm, System.Collections.Generic.List<Model.getSettlementMaster> _lstSettel) {
            // The settlement list is forwarded as the same reference, along with the parameter
            // object.
            this.ExecYearSpanreverseAsync(vGetOffDeCrExeParm, _lstSettel, null);
        }

        public void ExecYearSpanreverseAsync(Model.OffDeCrExeParm vGetOffDeCrExeParm, System.Collections.Generic.List<Model.getSettlementMaster> _lstSettel, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Receives the error messages the callee reports through its out parameter. This
                // is separate from _Exception, which only holds a thrown exception.
                System.Collections.Generic.List<string> lstError = default(System.Collections.Generic.List<string>);
                System.Collections.Generic.List<Model.clsZipFile> mResult = default(System.Collections.Generic.List<Model.clsZipFile>);
                System.Exception _Exception = null;
                try {
                    // The in-process path uses bllOffsetDrCr, with the out list first and then the
                    // two inputs.
                    if (TwoTier)
                        mResult = new BLL.bllOffsetDrCr(CurrentUserObj).ExecYearSpanreverse(out lstError, vGetOffDeCrExeParm, _lstSettel);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().ExecYearSpanreverse(out lstError, vGetOffDeCrExeParm, _lstSettel);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExecYearSpanreverseCompleted != null) {
                        // Position 0 holds the list of clsZipFile results and position 1 holds the
                        // error strings. Both are null when the call threw before producing them.
                        this.ExecYearSpanreverseCompleted(this, new ExecYearSpanreverseCompletedEventArgs(new object[] {
                                mResult, lstError}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getChqRetDetailsAsync(Model.modChqRetDetailsparam param) {
            // Same binding rule as the other short overloads: this runs for a one-argument call
            // and forwards with a null userState.
            this.getChqRetDetailsAsync(param, null);
        }

        public void getChqRetDetailsAsync(Model.modChqRetDetailsparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The in-process path uses bllChqRetDetails, the same class used by the status
                    // memo, save and last-row calls below.
                    if (TwoTier)
                        mResult = new BLL.bllChqRetDetails(CurrentUserObj).getChqRetDetails(param);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getChqRetDetails(param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // A single clsZipFile is reported, or null on failure.
                    if (this.getChqRetDetailsCompleted != null) {
                        this.getChqRetDetailsCompleted(this, new getChqRetDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getStatusMemoDetailsAsync() {
            // The parameterless call binds here, and this passes an explicit null to reach the
            // userState overload.
            this.getStatusMemoDetailsAsync(null);
        }

        public void getStatusMemoDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Out list of role button names, reported at position 1 after the clsZipFile.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // There are no inputs. Only the out list and the return value come back.
                    if (TwoTier)
                        mResult = new BLL.bllChqRetDetails(CurrentUserObj).getStatusMemoDetails(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getStatusMemoDetails(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getStatusMemoDetailsCompleted != null) {
                        this.getStatusMemoDetailsCompleted(this, new getStatusMemoDetailsCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void SaveChqRetDetailsAsync(System.Collections.Generic.List<Model.modChqRetDetails> list, Model.modChqRetDetailsparam param) {
            // Both the row list and the parameter object are forwarded unchanged.
            this.SaveChqRetDetailsAsync(list, param, null);
        }

        public void SaveChqRetDetailsAsync(System.Collections.Generic.List<Model.modChqRetDetails> list, Model.modChqRetDetailsparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The save reports a string rather than a clsZipFile. It is null if the call
                // threw.
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Both branches take the list first and the parameter object second.
                    if (TwoTier)
                        mResult = new BLL.bllChqRetDetails(CurrentUserObj).SaveChqRetDetails(list, param);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().SaveChqRetDetails(list, param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveChqRetDetailsCompleted != null) {
                        this.SaveChqRetDetailsCompleted(this, new SaveChqRetDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getLastRowCboxAsync() {
            // Forwards to the userState overload with null.
            this.getLastRowCboxAsync(null);
        }

        public void getLastRowCboxAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The result is a plain list of strings, reported as the only element of the
                // results array.
                System.Collections.Generic.List<string> mResult = default(System.Collections.Generic.List<string>);
                System.Exception _Exception = null;
                try {
                    // Again uses bllChqRetDetails in-process, with no arguments.
                    if (TwoTier)
                        mResult = new BLL.bllChqRetDetails(CurrentUserObj).getLastRowCbox();
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getLastRowCbox();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getLastRowCboxCompleted != null) {
                        this.getLastRowCboxCompleted(this, new getLastRowCboxCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getChqRetAuditDetailsAsync(Model.modChqRetDetailsparam param) {
            // Takes the same parameter type as getChqRetDetailsAsync but calls a separate audit
            // operation.
            this.getChqRetAuditDetailsAsync(param, null);
        }

        public void getChqRetAuditDetailsAsync(Model.modChqRetDetailsparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The in-process path uses bllChqRetAuditDetails rather than bllChqRetDetails.
                    if (TwoTier)
                        mResult = new BLL.bllChqRetAuditDetails(CurrentUserObj).getChqRetAuditDetails(param);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getChqRetAuditDetails(param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getChqRetAuditDetailsCompleted != null) {
                        this.getChqRetAuditDetailsCompleted(this, new getChqRetAuditDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// The integer and decimal parameters named tc are passed unchanged to both branches. The
        /// overload below differs only by userState.
        /// </summary>
        public void getImportClientMasterAsync(string tcFilename, int tnEmailstatus, string tcBendpcode, string tcBendpid, int tcTotalRec, int tcSucessRec, decimal tcRecPrec) {
            // The seven inputs and a null userState go to the full overload in their original
            // order.
            this.getImportClientMasterAsync(tcFilename, tnEmailstatus, tcBendpcode, tcBendpid, tcTotalRec, tcSucessRec, tcRecPrec, null);
        }

        public void getImportClientMasterAsync(string tcFilename, int tnEmailstatus, string tcBendpcode, string tcBendpid, int tcTotalRec, int tcSucessRec, decimal tcRecPrec, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // No TwoTier check is made here, so this call always goes through a service
                    // client even in two-tier mode.
                    mResult = ServiceFactory.CreateAddonServiceClient().getImportClientMaster(tcFilename, tnEmailstatus, tcBendpcode, tcBendpid, tcTotalRec, tcSucessRec, tcRecPrec);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getImportClientMasterCompleted != null) {
                        this.getImportClientMasterCompleted(this, new getImportClientMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// A null vRecordnumber is passed through unchanged, so each branch applies its own
        /// handling for the missing number.
        /// </summary>
        public void GetDpMasterAsync(Nullable<int> vRecordnumber, bool AllRecords, string tcOptiontype) {
            // Forwards the nullable record number, the all-records flag and the option type with a
            // null userState.
            this.GetDpMasterAsync(vRecordnumber, AllRecords, tcOptiontype, null);
        }

        public void GetDpMasterAsync(Nullable<int> vRecordnumber, bool AllRecords, string tcOptiontype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Record count from the out parameter. It stays 0 when the call throws before
                // writing it.
                int vCount = default(int);
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The count and the role list are both out values and precede the three inputs
                    // in each branch.
                    if (TwoTier)
                        mResult = new BLL.bllDpMaster(CurrentUserObj).GetDpMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptiontype);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().GetDpMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, tcOptiontype);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDpMasterCompleted != null) {
                        // The results are ordered [0] clsZipFile, [1] count, [2] role list. For
                        // example, a failed call yields {null, 0, null} plus the exception.
                        this.GetDpMasterCompleted(this, new GetDpMasterCompletedEventArgs(new object[] {
                                mResult, vCount, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Despite its name, OptionName is a DateTime here, and it is forwarded as is.
        /// </summary>
        public void getBasketBreakupAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, DateTime OptionName) {
            // Forwards the basket list and the DateTime with a null userState.
            this.getBasketBreakupAsync(lstBasketBreakUp, OptionName, null);
        }

        public void getBasketBreakupAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, DateTime OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The in-process path uses bllBasketBreakup.
                    if (TwoTier)
                        mResult = new BLL.bllBasketBreakup(CurrentUserObj).getBasketBreakup(lstBasketBreakUp, OptionName);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getBasketBreakup(lstBasketBreakUp, OptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBasketBreakupCompleted != null) {
                        this.getBasketBreakupCompleted(this, new getBasketBreakupCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getExchangeDetailsWithBookTypeAsync() {
            // The parameterless call binds here and forwards an explicit null.
            this.getExchangeDetailsWithBookTypeAsync(null);
        }

        public void getExchangeDetailsWithBookTypeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // There is no TwoTier branch, so the service client is used in every mode.
                    mResult = ServiceFactory.CreateAddonServiceClient().getExchangeDetailsWithBookType();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExchangeDetailsWithBookTypeCompleted != null) {
                        this.getExchangeDetailsWithBookTypeCompleted(this, new getExchangeDetailsWithBookTypeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void UnMarkBankReconAsync(System.Collections.Generic.List<Model.UnMarkBankReconData> lstUnMarkBankReco, string OptionName) {
            // Here OptionName is a string, unlike the DateTime of the same name in
            // getBasketBreakupAsync.
            this.UnMarkBankReconAsync(lstUnMarkBankReco, OptionName, null);
        }

        public void UnMarkBankReconAsync(System.Collections.Generic.List<Model.UnMarkBankReconData> lstUnMarkBankReco, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The in-process path uses bllUnMarkBankRecon, with the list first and the
                    // option name second.
                    if (TwoTier)
                        mResult = new BLL.bllUnMarkBankRecon(CurrentUserObj).UnMarkBankRecon(lstUnMarkBankReco, OptionName);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().UnMarkBankRecon(lstUnMarkBankReco, OptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UnMarkBankReconCompleted != null) {
                        this.UnMarkBankReconCompleted(this, new UnMarkBankReconCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getstockexhcangecodeAsync(string tcOperationtype) {
            // Forwards the operation type with a null userState.
            this.getstockexhcangecodeAsync(tcOperationtype, null);
        }

        public void getstockexhcangecodeAsync(string tcOperationtype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The result is a single string, or null on failure.
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // The in-process path uses bllLDClassLibrary.
                    if (TwoTier)
                        mResult = new BLL.bllLDClassLibrary(CurrentUserObj).getstockexhcangecode(tcOperationtype);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getstockexhcangecode(tcOperationtype);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getstockexhcangecodeCompleted != null) {
                        this.getstockexhcangecodeCompleted(this, new getstockexhcangecodeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void UpdateBankRecoVoucherDateAsync(Model.BankRecoVoucherDateRequestSC objBankRecoVoucherDateRequestSC) {
            // Forwards the request object with a null userState.
            this.UpdateBankRecoVoucherDateAsync(objBankRecoVoucherDateRequestSC, null);
        }

        public void UpdateBankRecoVoucherDateAsync(Model.BankRecoVoucherDateRequestSC objBankRecoVoucherDateRequestSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The update reports a string result rather than a clsZipFile.
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // The in-process path uses bllBankRecoVoucherDate.
                    if (TwoTier)
                        mResult = new BLL.bllBankRecoVoucherDate(CurrentUserObj).UpdateBankRecoVoucherDate(objBankRecoVoucherDateRequestSC);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().UpdateBankRecoVoucherDate(objBankRecoVoucherDateRequestSC);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateBankRecoVoucherDateCompleted != null) {
                        this.UpdateBankRecoVoucherDateCompleted(this, new UpdateBankRecoVoucherDateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getSettlementMasterAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate) {
            // Forwards all six inputs in order with a null userState.
            this.getSettlementMasterAsync(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, null);
        }

        public void getSettlementMasterAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The in-process path uses bllSpanPenaltyJV, which also serves
                    // UpdateSpanPenaltyAsync and getAccountDetailsAsync.
                    if (TwoTier)
                        mResult = new BLL.bllSpanPenaltyJV(CurrentUserObj).getSettlementMaster(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getSettlementMaster(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSettlementMasterCompleted != null) {
                        this.getSettlementMasterCompleted(this, new getSettlementMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getSpanPenaltyMastersAsync() {
            // The parameterless call binds here and forwards an explicit null.
            this.getSpanPenaltyMastersAsync(null);
        }

        public void getSpanPenaltyMastersAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // There is no TwoTier branch, so the masters always come from a service
                    // client.
                    mResult = ServiceFactory.CreateAddonServiceClient().getSpanPenaltyMasters();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSpanPenaltyMastersCompleted != null) {
                        this.getSpanPenaltyMastersCompleted(this, new getSpanPenaltyMastersCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// The transaction date and option name are forwarded to both branches without change.
        /// </summary>
        public void UpdateSpanPenaltyAsync(Model.SpanPenaltyJVRequestSC objSpanPenaltyJVRequest, DateTime dtTransDate, string strOptionName) {
            // Forwards the request, date and option name with a null userState.
            this.UpdateSpanPenaltyAsync(objSpanPenaltyJVRequest, dtTransDate, strOptionName, null);
        }

        public void UpdateSpanPenaltyAsync(Model.SpanPenaltyJVRequestSC objSpanPenaltyJVRequest, DateTime dtTransDate, string strOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The in-process path uses bllSpanPenaltyJV, with the request, date and option
                    // name in that order.
                    if (TwoTier)
                        mResult = new BLL.bllSpanPenaltyJV(CurrentUserObj).UpdateSpanPenalty(objSpanPenaltyJVRequest, dtTransDate, strOptionName);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().UpdateSpanPenalty(objSpanPenaltyJVRequest, dtTransDate, strOptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateSpanPenaltyCompleted != null) {
                        this.UpdateSpanPenaltyCompleted(this, new UpdateSpanPenaltyCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// AccountType is forwarded unchanged and selects the account set in the business layer.
        /// </summary>
        public void getAccountDetailsAsync(Model.AccountDetailsReqParams objAccountDetailsReq, string AccountType) {
            // Forwards the request parameters and account type with a null userState.
            this.getAccountDetailsAsync(objAccountDetailsReq, AccountType, null);
        }

        public void getAccountDetailsAsync(Model.AccountDetailsReqParams objAccountDetailsReq, string AccountType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The request object comes first and AccountType second in both branches.
                    if (TwoTier)
                        mResult = new BLL.bllSpanPenaltyJV(CurrentUserObj).getAccountDetails(objAccountDetailsReq, AccountType);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().getAccountDetails(objAccountDetailsReq, AccountType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getAccountDetailsCompleted != null) {
                        this.getAccountDetailsCompleted(this, new getAccountDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void VerifyDetailsAsync(Model.Form10DBVerificationRequestSC objVerificationReq) {
            // Forwards the verification request with a null userState.
            this.VerifyDetailsAsync(objVerificationReq, null);
        }

        public void VerifyDetailsAsync(Model.Form10DBVerificationRequestSC objVerificationReq, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The in-process path uses bllForm10DBVerification, which also serves the two
                    // firm master calls below.
                    if (TwoTier)
                        mResult = new BLL.bllForm10DBVerification(CurrentUserObj).VerifyDetails(objVerificationReq);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().VerifyDetails(objVerificationReq);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.VerifyDetailsCompleted != null) {
                        this.VerifyDetailsCompleted(this, new VerifyDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// lcException is an input string here and is unrelated to the Exception captured below.
        /// </summary>
        public void GetFirmMasterAsync(string lcException) {
            // Forwards the input string with a null userState.
            this.GetFirmMasterAsync(lcException, null);
        }

        public void GetFirmMasterAsync(string lcException, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Out clsZipFile reported at position 1. It is initialised so the lambda can
                // capture it after a possible throw.
                Model.clsZipFile ScripExcep = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both branches take the out value first and then lcException.
                    if (TwoTier)
                        mResult = new BLL.bllForm10DBVerification(CurrentUserObj).GetFirmMaster(out ScripExcep, lcException);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().GetFirmMaster(out ScripExcep, lcException);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetFirmMasterCompleted != null) {
                        // The result goes at [0] and the out value at [1]. Either may be null when
                        // _Exception is set.
                        this.GetFirmMasterCompleted(this, new GetFirmMasterCompletedEventArgs(new object[] {
                                mResult, ScripExcep}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Adapts a generic InvokeAsyncCompletedEventArgs into the typed args, copying the results,
        /// error, cancelled flag and user state unchanged. If no handler is attached, it does
        /// nothing and never casts state.
        /// </summary>
        private void OnGetFirmChangeAmountHistoryOperationCompleted(object state) {
            if ((this.GetFirmChangeAmountHistoryCompleted != null)) {
                // A direct cast, so a state of any other type would throw InvalidCastException
                // here.
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetFirmChangeAmountHistoryCompleted(this, new GetFirmChangeAmountHistoryCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// The three strings are forwarded in the same order to both branches.
        /// </summary>
        public void GetFirmChangeAmountHistoryAsync(string FirmNumber, string FinancialYear, string SecondFimrnumber) {
            // Calls the four-argument overload with null. Unlike the other pairs, that overload
            // gives userState no default value.
            this.GetFirmChangeAmountHistoryAsync(FirmNumber, FinancialYear, SecondFimrnumber, null);
        }

        public void GetFirmChangeAmountHistoryAsync(string FirmNumber, string FinancialYear, string SecondFimrnumber, object userState) {
            // The callback delegate is created only on the first call and reused afterwards.
            if ((this.GetFirmChangeAmountHistoryOperationCompleted == null)) {
                this.GetFirmChangeAmountHistoryOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetFirmChangeAmountHistoryOperationCompleted);
            }
            // This method differs from the task-based pattern above: the request runs inside a
            // dispatcher callback, so it executes on the dispatcher thread.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                // This variable is assigned only in the non-two-tier branch.
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        // The in-process path uses bllForm10DBVerification with the three strings.
                        mResult = new BLL.bllForm10DBVerification(CurrentUserObj).GetFirmChangeAmountHistory(
                                          FirmNumber,   FinancialYear,   SecondFimrnumber);
                    } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.GetFirmChangeAmountHistory(FirmNumber,   FinancialYear,
                                          SecondFimrnumber);
                    }
                } catch (Exception e) {
                    // As elsewhere, the exception is kept for the event, and mResult stays null.
                    _Exception = e;
                }

                // A second BeginInvoke queues raising the event as a separate dispatcher operation
                // that runs after the current one finishes.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    // The result is reported as a single clsZipFile, with cancelled set to false
                    // and the caller's userState.
                    if (this.GetFirmChangeAmountHistoryCompleted != null) this.GetFirmChangeAmountHistoryCompleted (this, new GetFirmChangeAmountHistoryCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }
    }
}
