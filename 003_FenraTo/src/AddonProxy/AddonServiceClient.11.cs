namespace FenraTo.AddonProxy {
    using System;
    using System.Linq;
    
    
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {

        public void PaymentRequest_Britevan_ClientListAsync(string tcMainstring) {
            this.PaymentRequest_Britevan_ClientListAsync(tcMainstring, null);
        }

        /// <summary>
        /// Pattern shared by every pair of methods in this class. The overload without userState
        /// forwards null, and the event args then carry null as their UserState. This overload
        /// queues the work on the dispatcher of Application.Current. That item runs either the
        /// local business object (TwoTier) or a fresh remote client, and it captures any exception.
        /// It then queues a second item that raises the Completed event. Both items go through the
        /// same dispatcher, so the event is raised on that dispatcher's thread, in a later pass
        /// than the work itself.
        /// </summary>
        public void PaymentRequest_Britevan_ClientListAsync(string tcMainstring, object userState = null) {
            // The SendOrPostCallback is created once, on the first call, and reused after that.
            // The dispatch below goes through Dispatcher.BeginInvoke instead of this callback.
            if ((this.PaymentRequest_Britevan_ClientListOperationCompleted == null)) {
                this.PaymentRequest_Britevan_ClientListOperationCompleted = new System.Threading.SendOrPostCallback(this.OnPaymentRequest_Britevan_ClientListOperationCompleted);
            }
            // Application.Current must be non-null when this is called. Outside a running WPF
            // application, this line throws in the caller rather than being reported through the
            // Completed event.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                // Declared but only assigned in the remote branch. Each call creates a new client
                // from ServiceFactory, so calls share no channel state.
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                // Stays null when the work finishes. Otherwise it holds the exception from either
                // branch, and the event args use it as their Error.
                Exception _Exception = null;
                // Stays null if the work throws before the assignment, so handlers must check
                // Error before reading the result.
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier runs the business layer in process under CurrentUserObj. Otherwise
                    // the same operation goes through the remote AddonService contract, whose
                    // parameter order can differ from the local method's.
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.PaymentRequest_Britevan_ClientList(tcMainstring);
                    }
                } catch (Exception e) {
                    // Every exception is caught, including ones from client creation, and passed
                    // to the handler instead of propagating on the dispatcher.
                    _Exception = e;
                }

                // The completion is queued as a separate dispatcher item rather than raised
                // inline. It therefore runs after the work item has returned and after any items
                // already waiting in the queue.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    // With no subscriber, the result and any captured exception are dropped
                    // silently. Cancelled is always false, because this class offers no
                    // cancellation.
                    if (this.PaymentRequest_Britevan_ClientListCompleted != null) this.PaymentRequest_Britevan_ClientListCompleted (this, new PaymentRequest_Britevan_ClientListCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        public void PaymentRequest_BritevanAsync(string tcClientCode, int tnIntraday, int IncludeMarginAc) {
            this.PaymentRequest_BritevanAsync(tcClientCode, tnIntraday, IncludeMarginAc, null);
        }

        public void PaymentRequest_BritevanAsync(string tcClientCode, int tnIntraday, int IncludeMarginAc, object userState = null) {
            if ((this.PaymentRequest_BritevanOperationCompleted == null)) {
                this.PaymentRequest_BritevanOperationCompleted = new System.Threading.SendOrPostCallback(this.OnPaymentRequest_BritevanOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Filled through an out parameter by either branch. Stays null if the call throws
                // before setting it.
                System.Collections.Generic.List<double> tnLastReqAmtToken = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.PaymentRequest_Britevan(out tnLastReqAmtToken, tcClientCode,
                                          tnIntraday,   IncludeMarginAc);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    // Results[0] is the zip file and Results[1] is the amount list, in that order.
                    // The generated args type reads them by position.
                    if (this.PaymentRequest_BritevanCompleted != null) this.PaymentRequest_BritevanCompleted (this, new PaymentRequest_BritevanCompletedEventArgs(new object[] {
                                mResult,
                                tnLastReqAmtToken}, _Exception, false, userState));
                }));
            }));
        }

        public void ExecYearSpanreverseAsync(Model.OffDeCrExeParm vGetOffDeCrExeParm, System.Collections.Generic.List<Model.getSettlementMaster> _lstSettel) {
            this.ExecYearSpanreverseAsync(vGetOffDeCrExeParm, _lstSettel, null);
        }

        public void ExecYearSpanreverseAsync(Model.OffDeCrExeParm vGetOffDeCrExeParm, System.Collections.Generic.List<Model.getSettlementMaster> _lstSettel, object userState = null) {
            if ((this.ExecYearSpanreverseOperationCompleted == null)) {
                this.ExecYearSpanreverseOperationCompleted = new System.Threading.SendOrPostCallback(this.OnExecYearSpanreverseOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                System.Collections.Generic.List<Model.clsZipFile> mResult = null;
                // Error messages come back as an out list beside the results. A null list means
                // the call threw before producing one.
                System.Collections.Generic.List<string> lstError = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.ExecYearSpanreverse(out lstError, vGetOffDeCrExeParm,   _lstSettel);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    // Order matters: Results[0] is the result list and Results[1] is lstError.
                    if (this.ExecYearSpanreverseCompleted != null) this.ExecYearSpanreverseCompleted (this, new ExecYearSpanreverseCompletedEventArgs(new object[] {
                                mResult,
                                lstError}, _Exception, false, userState));
                }));
            }));
        }

        public void getChqRetDetailsAsync(Model.modChqRetDetailsparam param) {
            this.getChqRetDetailsAsync(param, null);
        }

        public void getChqRetDetailsAsync(Model.modChqRetDetailsparam param, object userState = null) {
            if ((this.getChqRetDetailsOperationCompleted == null)) {
                this.getChqRetDetailsOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetChqRetDetailsOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.getChqRetDetails(param);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.getChqRetDetailsCompleted != null) this.getChqRetDetailsCompleted (this, new getChqRetDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        public void getStatusMemoDetailsAsync() {
            this.getStatusMemoDetailsAsync(null);
        }

        public void getStatusMemoDetailsAsync(object userState = null) {
            if ((this.getStatusMemoDetailsOperationCompleted == null)) {
                this.getStatusMemoDetailsOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetStatusMemoDetailsOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        // The remote contract fills the RoleButton member directly as a
                        // List<string>.
                        mResult = bllObject.getStatusMemoDetails(out RoleButton);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    // RoleButton is a member field, not a local. The args therefore carry the
                    // field's value at the moment this queued item runs.
                    if (this.getStatusMemoDetailsCompleted != null) this.getStatusMemoDetailsCompleted (this, new getStatusMemoDetailsCompletedEventArgs(new object[] {
                                mResult,
                                RoleButton}, _Exception, false, userState));
                }));
            }));
        }

        public void SaveChqRetDetailsAsync(System.Collections.Generic.List<Model.modChqRetDetails> list, Model.modChqRetDetailsparam param) {
            this.SaveChqRetDetailsAsync(list, param, null);
        }

        public void SaveChqRetDetailsAsync(System.Collections.Generic.List<Model.modChqRetDetails> list, Model.modChqRetDetailsparam param, object userState = null) {
            if ((this.SaveChqRetDetailsOperationCompleted == null)) {
                this.SaveChqRetDetailsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSaveChqRetDetailsOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                // The save result is a string, and it stays null when an exception is reported.
                string mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.SaveChqRetDetails(list,   param);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.SaveChqRetDetailsCompleted != null) this.SaveChqRetDetailsCompleted (this, new SaveChqRetDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        public void getLastRowCboxAsync() {
            this.getLastRowCboxAsync(null);
        }

        public void getLastRowCboxAsync(object userState = null) {
            if ((this.getLastRowCboxOperationCompleted == null)) {
                this.getLastRowCboxOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetLastRowCboxOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                // Returns a plain string list, with no zip file wrapper.
                System.Collections.Generic.List<string> mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.getLastRowCbox();
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.getLastRowCboxCompleted != null) this.getLastRowCboxCompleted (this, new getLastRowCboxCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        public void getChqRetAuditDetailsAsync(Model.modChqRetDetailsparam param) {
            this.getChqRetAuditDetailsAsync(param, null);
        }

        public void getChqRetAuditDetailsAsync(Model.modChqRetDetailsparam param, object userState = null) {
            if ((this.getChqRetAuditDetailsOperationCompleted == null)) {
                this.getChqRetAuditDetailsOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetChqRetAuditDetailsOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.getChqRetAuditDetails(param);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.getChqRetAuditDetailsCompleted != null) this.getChqRetAuditDetailsCompleted (this, new getChqRetAuditDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        /// <summary>
        /// The integer and decimal parameters named tc are passed unchanged to both branches. The
        /// overload below differs only by userState.
        /// </summary>
        public void getImportClientMasterAsync(string tcFilename, int tnEmailstatus, string tcBendpcode, string tcBendpid, int tcTotalRec, int tcSucessRec, decimal tcRecPrec) {
            this.getImportClientMasterAsync(tcFilename, tnEmailstatus, tcBendpcode, tcBendpid, tcTotalRec, tcSucessRec, tcRecPrec, null);
        }

        public void getImportClientMasterAsync(string tcFilename, int tnEmailstatus, string tcBendpcode, string tcBendpid, int tcTotalRec, int tcSucessRec, decimal tcRecPrec, object userState = null) {
            if ((this.getImportClientMasterOperationCompleted == null)) {
                this.getImportClientMasterOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetImportClientMasterOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.getImportClientMaster(tcFilename,   tnEmailstatus,
                                          tcBendpcode,   tcBendpid,   tcTotalRec,   tcSucessRec,   tcRecPrec);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.getImportClientMasterCompleted != null) this.getImportClientMasterCompleted (this, new getImportClientMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        /// <summary>
        /// A null vRecordnumber is passed through unchanged, so each branch applies its own
        /// handling for the missing number.
        /// </summary>
        public void GetDpMasterAsync(Nullable<int> vRecordnumber, bool AllRecords, string tcOptiontype) {
            this.GetDpMasterAsync(vRecordnumber, AllRecords, tcOptiontype, null);
        }

        public void GetDpMasterAsync(Nullable<int> vRecordnumber, bool AllRecords, string tcOptiontype, object userState = null) {
            if ((this.GetDpMasterOperationCompleted == null)) {
                this.GetDpMasterOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetDpMasterOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts at 0, so a failed call reports a count of 0 alongside the Error.
                int vCount = 0;
                try {
                    if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        // Remote call: the out parameters (the count and then the roles) come
                        // before the inputs.
                        mResult = bllObject.GetDpMaster(out vCount, out RoleButton,
                                          vRecordnumber,   AllRecords,   tcOptiontype);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    // Positional results: [0] the zip file, [1] the count, [2] the role list.
                    // These must match the generated args' indexes.
                    if (this.GetDpMasterCompleted != null) this.GetDpMasterCompleted (this, new GetDpMasterCompletedEventArgs(new object[] {
                                mResult,
                                vCount,
                                RoleButton}, _Exception, false, userState));
                }));
            }));
        }

        /// <summary>
        /// Despite its name, OptionName is a DateTime here, and it is forwarded as is.
        /// </summary>
        public void getBasketBreakupAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, DateTime OptionName) {
            this.getBasketBreakupAsync(lstBasketBreakUp, OptionName, null);
        }

        public void getBasketBreakupAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, DateTime OptionName, object userState = null) {
            if ((this.getBasketBreakupOperationCompleted == null)) {
                this.getBasketBreakupOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetBasketBreakupOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.getBasketBreakup(lstBasketBreakUp,   OptionName);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.getBasketBreakupCompleted != null) this.getBasketBreakupCompleted (this, new getBasketBreakupCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        public void getExchangeDetailsWithBookTypeAsync() {
            this.getExchangeDetailsWithBookTypeAsync(null);
        }

        public void getExchangeDetailsWithBookTypeAsync(object userState = null) {
            if ((this.getExchangeDetailsWithBookTypeOperationCompleted == null)) {
                this.getExchangeDetailsWithBookTypeOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetExchangeDetailsWithBookTypeOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.getExchangeDetailsWithBookType();
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.getExchangeDetailsWithBookTypeCompleted != null) this.getExchangeDetailsWithBookTypeCompleted (this, new getExchangeDetailsWithBookTypeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        public void UnMarkBankReconAsync(System.Collections.Generic.List<Model.UnMarkBankReconData> lstUnMarkBankReco, string OptionName) {
            this.UnMarkBankReconAsync(lstUnMarkBankReco, OptionName, null);
        }

        public void UnMarkBankReconAsync(System.Collections.Generic.List<Model.UnMarkBankReconData> lstUnMarkBankReco, string OptionName, object userState = null) {
            if ((this.UnMarkBankReconOperationCompleted == null)) {
                this.UnMarkBankReconOperationCompleted = new System.Threading.SendOrPostCallback(this.OnUnMarkBankReconOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.UnMarkBankRecon(lstUnMarkBankReco, OptionName);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.UnMarkBankReconCompleted != null) this.UnMarkBankReconCompleted (this, new UnMarkBankReconCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        public void getstockexhcangecodeAsync(string tcOperationtype) {
            this.getstockexhcangecodeAsync(tcOperationtype, null);
        }

        public void getstockexhcangecodeAsync(string tcOperationtype, object userState = null) {
            if ((this.getstockexhcangecodeOperationCompleted == null)) {
                this.getstockexhcangecodeOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetstockexhcangecodeOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.getstockexhcangecode(tcOperationtype);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.getstockexhcangecodeCompleted != null) this.getstockexhcangecodeCompleted (this, new getstockexhcangecodeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        public void UpdateBankRecoVoucherDateAsync(Model.BankRecoVoucherDateRequestSC objBankRecoVoucherDateRequestSC) {
            this.UpdateBankRecoVoucherDateAsync(objBankRecoVoucherDateRequestSC, null);
        }

        public void UpdateBankRecoVoucherDateAsync(Model.BankRecoVoucherDateRequestSC objBankRecoVoucherDateRequestSC, object userState = null) {
            if ((this.UpdateBankRecoVoucherDateOperationCompleted == null)) {
                this.UpdateBankRecoVoucherDateOperationCompleted = new System.Threading.SendOrPostCallback(this.OnUpdateBankRecoVoucherDateOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.UpdateBankRecoVoucherDate(objBankRecoVoucherDateRequestSC);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.UpdateBankRecoVoucherDateCompleted != null) this.UpdateBankRecoVoucherDateCompleted (this, new UpdateBankRecoVoucherDateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        public void getSettlementMasterAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate) {
            this.getSettlementMasterAsync(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, null);
        }

        /// <summary>
        /// All six arguments are forwarded in the same order to both branches.
        /// </summary>
        public void getSettlementMasterAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate, object userState = null) {
            if ((this.getSettlementMasterOperationCompleted == null)) {
                this.getSettlementMasterOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetSettlementMasterOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.getSettlementMaster(tnDatasessionid,   tnAngleselection,
                                          tcExchangecode,   tcBooktypecode,   tnSettlement,   tdTransactiondate);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.getSettlementMasterCompleted != null) this.getSettlementMasterCompleted (this, new getSettlementMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        public void getSpanPenaltyMastersAsync() {
            this.getSpanPenaltyMastersAsync(null);
        }

        public void getSpanPenaltyMastersAsync(object userState = null) {
            if ((this.getSpanPenaltyMastersOperationCompleted == null)) {
                this.getSpanPenaltyMastersOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetSpanPenaltyMastersOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.getSpanPenaltyMasters();
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.getSpanPenaltyMastersCompleted != null) this.getSpanPenaltyMastersCompleted (this, new getSpanPenaltyMastersCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        /// <summary>
        /// The transaction date and option name are forwarded to both branches without change.
        /// </summary>
        public void UpdateSpanPenaltyAsync(Model.SpanPenaltyJVRequestSC objSpanPenaltyJVRequest, DateTime dtTransDate, string strOptionName) {
            this.UpdateSpanPenaltyAsync(objSpanPenaltyJVRequest, dtTransDate, strOptionName, null);
        }

        public void UpdateSpanPenaltyAsync(Model.SpanPenaltyJVRequestSC objSpanPenaltyJVRequest, DateTime dtTransDate, string strOptionName, object userState = null) {
            if ((this.UpdateSpanPenaltyOperationCompleted == null)) {
                this.UpdateSpanPenaltyOperationCompleted = new System.Threading.SendOrPostCallback(this.OnUpdateSpanPenaltyOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.UpdateSpanPenalty(objSpanPenaltyJVRequest,   dtTransDate,
                                          strOptionName);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.UpdateSpanPenaltyCompleted != null) this.UpdateSpanPenaltyCompleted (this, new UpdateSpanPenaltyCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        /// <summary>
        /// AccountType is forwarded unchanged and selects the account set in the business layer.
        /// </summary>
        public void getAccountDetailsAsync(Model.AccountDetailsReqParams objAccountDetailsReq, string AccountType) {
            this.getAccountDetailsAsync(objAccountDetailsReq, AccountType, null);
        }

        public void getAccountDetailsAsync(Model.AccountDetailsReqParams objAccountDetailsReq, string AccountType, object userState = null) {
            if ((this.getAccountDetailsOperationCompleted == null)) {
                this.getAccountDetailsOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetAccountDetailsOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.getAccountDetails(objAccountDetailsReq,   AccountType);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.getAccountDetailsCompleted != null) this.getAccountDetailsCompleted (this, new getAccountDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        public void VerifyDetailsAsync(Model.Form10DBVerificationRequestSC objVerificationReq) {
            this.VerifyDetailsAsync(objVerificationReq, null);
        }

        public void VerifyDetailsAsync(Model.Form10DBVerificationRequestSC objVerificationReq, object userState = null) {
            if ((this.VerifyDetailsOperationCompleted == null)) {
                this.VerifyDetailsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnVerifyDetailsOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.VerifyDetails(objVerificationReq);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.VerifyDetailsCompleted != null) this.VerifyDetailsCompleted (this, new VerifyDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }

        /// <summary>
        /// lcException is an input string here and is unrelated to the Exception captured below.
        /// </summary>
        public void GetFirmMasterAsync(string lcException) {
            this.GetFirmMasterAsync(lcException, null);
        }

        public void GetFirmMasterAsync(string lcException, object userState = null) {
            if ((this.GetFirmMasterOperationCompleted == null)) {
                this.GetFirmMasterOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetFirmMasterOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // A second zip file returned through an out parameter. It is null if the call
                // throws first.
                Model.clsZipFile ScripExcep = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.GetFirmMaster(out ScripExcep, lcException);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    // Results[0] is the main result and Results[1] is ScripExcep.
                    if (this.GetFirmMasterCompleted != null) this.GetFirmMasterCompleted (this, new GetFirmMasterCompletedEventArgs(new object[] {
                                mResult,
                                ScripExcep}, _Exception, false, userState));
                }));
            }));
        }

        /// <summary>
        /// The three strings are forwarded in the same order to both branches.
        /// </summary>
        public void GetFirmChangeAmountHistoryAsync(string FirmNumber, string FinancialYear, string SecondFimrnumber) {
            this.GetFirmChangeAmountHistoryAsync(FirmNumber, FinancialYear, SecondFimrnumber, null);
        }

        public void GetFirmChangeAmountHistoryAsync(string FirmNumber, string FinancialYear, string SecondFimrnumber, object userState) {
            if ((this.GetFirmChangeAmountHistoryOperationCompleted == null)) {
                this.GetFirmChangeAmountHistoryOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetFirmChangeAmountHistoryOperationCompleted);
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                FenraTo.AddonProxy.AddonServiceClient bllObject;
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); } else {
                        bllObject = ServiceFactory.CreateAddonServiceClient();
                        mResult = bllObject.GetFirmChangeAmountHistory(FirmNumber,   FinancialYear,
                                          SecondFimrnumber);
                    }
                } catch (Exception e) {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(()=>{
                    if (this.GetFirmChangeAmountHistoryCompleted != null) this.GetFirmChangeAmountHistoryCompleted (this, new GetFirmChangeAmountHistoryCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            }));
        }
    }
}
