#pragma warning disable 1591

namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        /// <summary>
        /// Returns before the service call starts; the outcome arrives only through
        /// OTPNonConfSqOffsaveCompleted. The nine arguments are captured by the delegate and passed
        /// unchanged to OTPNonConfSqOffsave, and userState comes back untouched in the event args
        /// so a caller can tell overlapping calls apart.
        /// </summary>
        public void OTPNonConfSqOffsaveAsync(string tcSebimtfxmlfile, string tcProducttype, System.DateTime tdTransactiondate, int tnProductcode, string tcSqExchangecode, string tcSqBooktype, string tcSqBooktypecode, int tnSqSettlement, string tcSqExchangeOperation, object userState = null) {
            // The work is scheduled with Task.Factory.StartNew, so it runs off the calling thread
            // and the caller is not blocked by the network round trip; the returned Task is
            // dropped, so completion is seen only through the event.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts at null so that, if the call throws, the event still carries a value:
                // Result holds null and Error holds the exception.
                string mResult = default(string);
                // Set only in the catch block; a null value here tells the event handler that the
                // call succeeded.
                System.Exception _Exception = null;
                try {
                    // A new client is taken from ServiceFactory on every call, so calls made at
                    // the same time do not share a client object.
                    mResult = ServiceFactory.CreateDayToDayClient().OTPNonConfSqOffsave(tcSebimtfxmlfile, tcProducttype, tdTransactiondate, tnProductcode, tcSqExchangecode, tcSqBooktype, tcSqBooktypecode, tnSqSettlement, tcSqExchangeOperation);
                }
                catch (System.Exception e) {
                    // Every exception type is caught here, including service faults and
                    // communication failures. It is passed to the handler through the event args,
                    // so a failed call still raises the Completed event instead of ending the task
                    // unobserved.
                    _Exception = e;
                }
                // Handlers run on the thread of the current WPF application's dispatcher, so they
                // can update UI elements directly. BeginInvoke queues the lambda and does not
                // wait, so the task ends without waiting for the handlers.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscriber check runs on the dispatcher thread just before raising. With
                    // no subscriber, the service call has still run and its result is discarded.
                    if (this.OTPNonConfSqOffsaveCompleted != null) {
                        // The object array holds the call's outputs in a fixed order, and the
                        // EventArgs class reads them by position; here index 0 is the string
                        // returned by the service.
                        this.OTPNonConfSqOffsaveCompleted(this, new OTPNonConfSqOffsaveCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Follows the same pattern, but the service operation returns no value, so there is no
        /// result variable to carry.
        /// </summary>
        public void BulkEditSaveAsync(string tcXmlFile, System.DateTime FrmDate, System.DateTime ToDate, int nUniqAspID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                try {
                    // Only an exception can come back from this call; success means the call
                    // returned without throwing.
                    ServiceFactory.CreateDayToDayClient().BulkEditSave(tcXmlFile, FrmDate, ToDate, nUniqAspID);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.BulkEditSaveCompleted != null) {
                        // With no result to pass, the plain AsyncCompletedEventArgs is used, so a
                        // handler learns success or failure only from its Error property.
                        this.BulkEditSaveCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends FileName to the service on a background task and delivers the returned
        /// Model.clsZipFile through ImportUpdateCompleted.
        /// </summary>
        public void ImportUpdateAsync(string FileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().ImportUpdate(FileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ImportUpdateCompleted != null) {
                        this.ImportUpdateCompleted(this, new ImportUpdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Passes the five filter arguments to ColCashEquilanGridDetails unchanged and reports the
        /// clsZipFile it returns, or the exception, through ColCashEquilanGridDetailsCompleted.
        /// </summary>
        public void ColCashEquilanGridDetailsAsync(string lcClienCode, string lcExchCode, string lcGroupCode, int lnProductCode, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().ColCashEquilanGridDetails(lcClienCode, lcExchCode, lcGroupCode, lnProductCode, OptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ColCashEquilanGridDetailsCompleted != null) {
                        this.ColCashEquilanGridDetailsCompleted(this, new ColCashEquilanGridDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends CashEqulFile and OptionName to UpdCashEquApprl and reports the returned string
        /// through UpdCashEquApprlCompleted.
        /// </summary>
        public void UpdCashEquApprlAsync(string CashEqulFile, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().UpdCashEquApprl(CashEqulFile, OptionName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdCashEquApprlCompleted != null) {
                        this.UpdCashEquApprlCompleted(this, new UpdCashEquApprlCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// One of the methods that can run without the remote service: the TwoTier flag chooses
        /// where the data comes from, and the event is raised the same way in both cases.
        /// </summary>
        public void getClientdefaulterAsync(System.DateTime dtTrDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // When TwoTier is true, BLL.BLLDefaulterTag is called in-process with
                    // CurrentUserObj; when it is false, the service client is used. Exceptions
                    // from either branch end in the same catch, so the handler cannot tell which
                    // branch ran.
                    if (TwoTier)
                        mResult = new BLL.BLLDefaulterTag(CurrentUserObj).getClientdefaulter(dtTrDate);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getClientdefaulter(dtTrDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientdefaulterCompleted != null) {
                        this.getClientdefaulterCompleted(this, new getClientdefaulterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Same local-or-remote choice as getClientdefaulterAsync, using BLL.BLLBulkDeal in the
        /// TwoTier case.
        /// </summary>
        public void getExchangeOfDateAsync(System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The TwoTier flag is read when the task runs, not when the method is called,
                    // so a change to it in between affects the call.
                    if (TwoTier)
                        mResult = new BLL.BLLBulkDeal(CurrentUserObj).getExchangeOfDate(tdTransactiondate);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getExchangeOfDate(tdTransactiondate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExchangeOfDateCompleted != null) {
                        this.getExchangeOfDateCompleted(this, new getExchangeOfDateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes no input besides userState; the service call returns two values, the clsZipFile
        /// result and the RoleButton list from an out parameter.
        /// </summary>
        public void getDPDetAndFirmNumAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The out parameter is declared in the delegate so that its value can be captured
                // by the dispatcher lambda. It stays null if the call throws before assigning it.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The out argument is filled by the call itself; only after it returns are
                    // both values ready to be packed into the event args.
                    mResult = ServiceFactory.CreateDayToDayClient().getDPDetAndFirmNum(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDPDetAndFirmNumCompleted != null) {
                        // The array order matters: index 0 is the clsZipFile and index 1 is
                        // RoleButton. Getting them out of order would give the EventArgs class the
                        // wrong types at each position.
                        this.getDPDetAndFirmNumCompleted(this, new getDPDetAndFirmNumCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Forwards all eleven arguments, including the double tnMarketcap, to poatonbfcinstruction
        /// and reports the clsZipFile result through poatonbfcinstructionCompleted.
        /// </summary>
        public void poatonbfcinstructionAsync(System.DateTime tdPoadate, string tcTransfercritieria, System.DateTime tdExecutiondate, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnBenapprovedscrips, string tcBendpid, string tcBendpcode, string tcSecuritiesFirmnumber, double tnMarketcap, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().poatonbfcinstruction(tdPoadate, tcTransfercritieria, tdExecutiondate, tcExchangecode, tcBooktypecode, tnSettlement, tnBenapprovedscrips, tcBendpid, tcBendpcode, tcSecuritiesFirmnumber, tnMarketcap);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.poatonbfcinstructionCompleted != null) {
                        this.poatonbfcinstructionCompleted(this, new poatonbfcinstructionCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends the thirteen arguments, led by the tcFilePOAtoNBFC file, to poatonbfcUpdation and
        /// reports the returned string through poatonbfcUpdationCompleted.
        /// </summary>
        public void poatonbfcUpdationAsync(string tcFilePOAtoNBFC, string tcIsNegligible, System.DateTime tdPoadate, string tcExchCode, string tcBookType, int tnVallan, System.DateTime tdTranDate, string tcBendpid, string tcBendpcode, double tnToBeHold, string tcSecuritiesFirm, string tcTransferType, string tcReasonForTransfer, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().poatonbfcUpdation(tcFilePOAtoNBFC, tcIsNegligible, tdPoadate, tcExchCode, tcBookType, tnVallan, tdTranDate, tcBendpid, tcBendpcode, tnToBeHold, tcSecuritiesFirm, tcTransferType, tcReasonForTransfer);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.poatonbfcUpdationCompleted != null) {
                        this.poatonbfcUpdationCompleted(this, new poatonbfcUpdationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Forwards eight arguments to poaofftobeninstruction on a background task and reports the
        /// clsZipFile result through poaofftobeninstructionCompleted.
        /// </summary>
        public void poaofftobeninstructionAsync(System.DateTime tdPoadate, string tcDpid, string tcDepository, string tcBackend, System.DateTime tdExecutiondate, string tcBendpid, string tcBendpcode, string tcSecuritiesfirmno, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().poaofftobeninstruction(tdPoadate, tcDpid, tcDepository, tcBackend, tdExecutiondate, tcBendpid, tcBendpcode, tcSecuritiesfirmno);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.poaofftobeninstructionCompleted != null) {
                        this.poaofftobeninstructionCompleted(this, new poaofftobeninstructionCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends tcFilePOAOffToNBFC and nine more arguments to poaofftonbfcUpdation and reports the
        /// returned string through poaofftonbfcUpdationCompleted.
        /// </summary>
        public void poaofftonbfcUpdationAsync(string tcFilePOAOffToNBFC, string tcExchCode, string tcBookType, int tnVallan, string tcTransferType, System.DateTime tdTranDate, string tcBendpid, string tcBendpcode, double tnToBeHold, string tcSecuritiesFirm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().poaofftonbfcUpdation(tcFilePOAOffToNBFC, tcExchCode, tcBookType, tnVallan, tcTransferType, tdTranDate, tcBendpid, tcBendpcode, tnToBeHold, tcSecuritiesFirm);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.poaofftonbfcUpdationCompleted != null) {
                        this.poaofftonbfcUpdationCompleted(this, new poaofftonbfcUpdationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Passes tnAngleSelection and Filename to getQuasalixDetails and reports the clsZipFile
        /// result through getQuasalixDetailsCompleted.
        /// </summary>
        public void getQuasalixDetailsAsync(int tnAngleSelection, string Filename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().getQuasalixDetails(tnAngleSelection, Filename);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getQuasalixDetailsCompleted != null) {
                        this.getQuasalixDetailsCompleted(this, new getQuasalixDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Looks up data for the given Option through getSetupParameter and reports the clsZipFile
        /// result through getSetupParameterCompleted.
        /// </summary>
        public void getSetupParameterAsync(string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().getSetupParameter(Option);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSetupParameterCompleted != null) {
                        this.getSetupParameterCompleted(this, new getSetupParameterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Passes previuosDate to RefreshOfflineData and delivers the returned clsZipFile through
        /// RefreshOfflineDataCompleted.
        /// </summary>
        public void RefreshOfflineDataAsync(System.DateTime previuosDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().RefreshOfflineData(previuosDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.RefreshOfflineDataCompleted != null) {
                        this.RefreshOfflineDataCompleted(this, new RefreshOfflineDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// The form model and grid list are captured by reference and read when the task runs, so
        /// changes made to them after this call returns but before the call is sent can affect what
        /// is sent.
        /// </summary>
        public void SaveOfflineEntryAsync(Model.ModOfflineOrderEntry formParam, System.Collections.Generic.List<Model.ModOfflineOrderEntryGrid> gridParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateDayToDayClient().SaveOfflineEntry(formParam, gridParam);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveOfflineEntryCompleted != null) {
                        this.SaveOfflineEntryCompleted(this, new SaveOfflineEntryCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Returns two strings: the service's return value and Marketrate from an out parameter,
        /// packed in that order.
        /// </summary>
        public void getExchnageAndClosingMarketAsync(string exchange, string booktype, int settlement, string tcScripCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Declared before the call so the out value can reach the dispatcher lambda; it is
                // null when the call fails.
                string Marketrate = default(string);
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Marketrate is the first argument of the service method, an out parameter,
                    // even though it is packed second in the event args.
                    mResult = ServiceFactory.CreateDayToDayClient().getExchnageAndClosingMarket(out Marketrate, exchange, booktype, settlement, tcScripCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExchnageAndClosingMarketCompleted != null) {
                        // Index 0 holds mResult and index 1 holds Marketrate; after a failure both
                        // are null and Error is set.
                        this.getExchnageAndClosingMarketCompleted(this, new getExchnageAndClosingMarketCompletedEventArgs(new object[] {
                                mResult, Marketrate}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Of the five data arguments, only the first four are passed to getBenHolding;
        /// tdMarketdate is captured but the service call here does not use it.
        /// </summary>
        public void getBenHoldingAsync(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The client is created and called inside the try block, so a failure to build
                    // the client is also reported through the event.
                    mResult = ServiceFactory.CreateDayToDayClient().getBenHolding(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBenHoldingCompleted != null) {
                        this.getBenHoldingCompleted(this, new getBenHoldingCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Reads data with no input besides userState; NextTrdDate comes back from an out parameter
        /// next to the clsZipFile result.
        /// </summary>
        public void poatobendetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Kept as a string in the event args; any parsing into a date is left to the
                // handler.
                string NextTrdDate = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Both branches fill NextTrdDate through out: bllPOAtoBen with CurrentUserObj
                    // when TwoTier is true, and the remote service otherwise.
                    if (TwoTier)
                        mResult = new BLL.bllPOAtoBen(CurrentUserObj).poatobendetails(out NextTrdDate);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().poatobendetails(out NextTrdDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.poatobendetailsCompleted != null) {
                        // Index 0 is the clsZipFile and index 1 is NextTrdDate, matching the order
                        // poatobendetailsCompletedEventArgs reads.
                        this.poatobendetailsCompleted(this, new poatobendetailsCompletedEventArgs(new object[] {
                                mResult, NextTrdDate}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes the longest parameter list in this group; every argument is passed in the same
        /// order to both branches, so adding or reordering one means changing the signature and
        /// both calls together.
        /// </summary>
        public void poatobeninstructionAsync(int tnDatasessionid, System.DateTime tdPoadate, string tcDpid, int tnProductpickup, string tcDepository, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, int tnBenapprovedscrips, int tnIlliquidscrips, string tcBendpid, string tcBendpcode, System.DateTime tdMarketdate, System.DateTime tdIlldate, string tcExchangecode, string tcBooktypecode, int tnSebimtfapprovedscrips, int tnOnlySebimtfclients, int tnOnlyApprovedScrips, int tnAngleselection, string ImportfileName, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, int tnPeakshortage, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Filled by the out parameter of poatobeninstruction and handed to the handler at
                // index 1; after a failure it is null.
                string XmlFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Chooses the in-process bllPOAtoBen when TwoTier is true and the service
                    // otherwise; both branches take the same argument list with XmlFileName first
                    // as out.
                    if (TwoTier)
                        mResult = new BLL.bllPOAtoBen(CurrentUserObj).poatobeninstruction(out XmlFileName, tnDatasessionid, tdPoadate, tcDpid, tnProductpickup, tcDepository, tcTransfercritieria, tcBackend, tdExecutiondate, tnBenapprovedscrips, tnIlliquidscrips, tcBendpid, tcBendpcode, tdMarketdate, tdIlldate, tcExchangecode, tcBooktypecode, tnSebimtfapprovedscrips, tnOnlySebimtfclients, tnOnlyApprovedScrips, tnAngleselection, ImportfileName, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tnPeakshortage);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().poatobeninstruction(out XmlFileName, tnDatasessionid, tdPoadate, tcDpid, tnProductpickup, tcDepository, tcTransfercritieria, tcBackend, tdExecutiondate, tnBenapprovedscrips, tnIlliquidscrips, tcBendpid, tcBendpcode, tdMarketdate, tdIlldate, tcExchangecode, tcBooktypecode, tnSebimtfapprovedscrips, tnOnlySebimtfclients, tnOnlyApprovedScrips, tnAngleselection, ImportfileName, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tnPeakshortage);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.poatobeninstructionCompleted != null) {
                        this.poatobeninstructionCompleted(this, new poatobeninstructionCompletedEventArgs(new object[] {
                                mResult, XmlFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Passes the XML file name, date and two integer flags to poatobenmarginshortfall,
        /// in-process or remote depending on TwoTier.
        /// </summary>
        public void poatobenmarginshortfallAsync(string tcPoaxmlfile, System.DateTime tdPoadate, int tnSpanshortfall, int tnpeakshortage, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The result is a single clsZipFile, packed alone at index 0 of the event
                    // args.
                    if (TwoTier)
                        mResult = new BLL.bllPOAtoBen(CurrentUserObj).poatobenmarginshortfall(tcPoaxmlfile, tdPoadate, tnSpanshortfall, tnpeakshortage);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().poatobenmarginshortfall(tcPoaxmlfile, tdPoadate, tnSpanshortfall, tnpeakshortage);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.poatobenmarginshortfallCompleted != null) {
                        this.poatobenmarginshortfallCompleted(this, new poatobenmarginshortfallCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Forwards twenty-five arguments to Poatobenexport; the long tnChequeno is passed as is,
        /// and a WarningMsg comes back through an out parameter next to the result.
        /// </summary>
        public void PoatobenexportAsync(string tcCertificateSubject, string tcDpid, string tcDepository, string tcPoadepository, string tcPoaXmlfile, System.DateTime tdExecutiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnSpicePoa, long tnChequeno, string tcPoadpid, int tnDirectexport, int tnNsdledpm, string tcDpcode, int tnSettlementPocket, string tcLastExportedFile, string tcReasoncode, string tcReasondesc, int tnPhysicaltransfer, int tnPrefixformat, string tcPrefix, string tcPoadpcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The out value starts null and is set by the export call; the handler receives it
                // at index 1 even when the result itself is usable.
                string WarningMsg = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // As in the other TwoTier methods, the in-process and service branches take
                    // identical arguments, with the out WarningMsg first.
                    if (TwoTier)
                        mResult = new BLL.bllPOAtoBen(CurrentUserObj).Poatobenexport(out WarningMsg, tcCertificateSubject, tcDpid, tcDepository, tcPoadepository, tcPoaXmlfile, tdExecutiondate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tcExchangeOperation, tnSpicePoa, tnChequeno, tcPoadpid, tnDirectexport, tnNsdledpm, tcDpcode, tnSettlementPocket, tcLastExportedFile, tcReasoncode, tcReasondesc, tnPhysicaltransfer, tnPrefixformat, tcPrefix, tcPoadpcode);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().Poatobenexport(out WarningMsg, tcCertificateSubject, tcDpid, tcDepository, tcPoadepository, tcPoaXmlfile, tdExecutiondate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tcExchangeOperation, tnSpicePoa, tnChequeno, tcPoadpid, tnDirectexport, tnNsdledpm, tcDpcode, tnSettlementPocket, tcLastExportedFile, tcReasoncode, tcReasondesc, tnPhysicaltransfer, tnPrefixformat, tcPrefix, tcPoadpcode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.PoatobenexportCompleted != null) {
                        // The array pairs the clsZipFile at index 0 with WarningMsg at index 1 for
                        // PoatobenexportCompletedEventArgs.
                        this.PoatobenexportCompleted(this, new PoatobenexportCompletedEventArgs(new object[] {
                                mResult, WarningMsg}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends one XML file name to poatobenSms through the local BLL or the service and reports
        /// the clsZipFile result through poatobenSmsCompleted.
        /// </summary>
        public void poatobenSmsAsync(string tcPoabenXmlfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // When TwoTier is true, a new bllPOAtoBen is built with CurrentUserObj for
                    // this call only; otherwise a new service client is created.
                    if (TwoTier)
                        mResult = new BLL.bllPOAtoBen(CurrentUserObj).poatobenSms(tcPoabenXmlfile);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().poatobenSms(tcPoabenXmlfile);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.poatobenSmsCompleted != null) {
                        this.poatobenSmsCompleted(this, new poatobenSmsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}

#pragma warning restore 1591
