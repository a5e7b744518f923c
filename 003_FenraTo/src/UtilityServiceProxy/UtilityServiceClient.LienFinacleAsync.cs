/*
 * Wraps the blocking operations of the utility service in event-based asynchronous calls for a WPF
 * client. Each XxxAsync method starts a task with Task.Factory.StartNew and returns at once. The
 * task makes one call, either on the object from ServiceFactory.CreateUtilityServiceClient() or,
 * in the TwoTier branches, on a BLL class built with CurrentUserObj, and keeps the return value
 * and out values, or else the exception. It then hands them to
 * Application.Current.Dispatcher.BeginInvoke, which raises the matching XxxCompleted event with
 * the values packed into an object array in a fixed order. Calls share only the instance's events
 * and its TwoTier and CurrentUserObj members, so several can be in flight and finish in any order,
 * and userState is the one value that tells their results apart.
 */
namespace FenraTo.UtilityServiceProxy {
    using System;
    using System.Collections.Generic;
    using System.Xml.Serialization;
    using Model;

    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {
        /// <summary>
        /// Starts the position export for vParam off the calling thread. The completed args get
        /// [mResult, vSingleFile]: the return value first, then the out file. For example, a
        /// successful call yields two clsZipFile references. A call that throws yields [null, null]
        /// plus the exception, because both locals begin at default(clsZipFile) and neither is set.
        /// </summary>
        public void FtderivativespositionAsync(Model.FTPositionExportParam vParam, object userState = null) {
            // StartNew schedules the delegate and gives back a Task that is discarded here, so the
            // caller learns of completion only through the event and cannot await or cancel the
            // work.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The out and result locals are declared before the try so the dispatcher lambda
                // can capture them. Each one stays null unless the call sets it.
                Model.clsZipFile vSingleFile = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // This call blocks, but only the task's thread waits on it, so the UI thread
                    // stays free while the service works.
                    mResult = ServiceFactory.CreateUtilityServiceClient().Ftderivativesposition(out vSingleFile, vParam);
                }
                catch (System.Exception e) {
                    // The exception is kept rather than rethrown, so a failure still reaches
                    // subscribers through the Error property of the completed args instead of
                    // being lost inside the task.
                    _Exception = e;
                }
                // BeginInvoke queues the raise on the dispatcher of Application.Current and does
                // not wait for it, so handlers run on the UI thread and may touch controls.
                // Application.Current must be non-null by the time the task reaches this line.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscriber check runs on the UI thread at dispatch time. A handler
                    // attached after the call started but before this point still gets the result,
                    // and when no handler is attached the outcome is dropped.
                    if (this.FtderivativespositionCompleted != null) {
                        // The third argument, cancelled, is always false because none of these
                        // calls offers cancellation. userState is passed through unchanged so that
                        // a caller with several requests in flight can match each result to its
                        // request.
                        this.FtderivativespositionCompleted(this, new FtderivativespositionCompletedEventArgs(new object[] {
                                mResult, vSingleFile}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches exchange details for tcOptionType, which reaches both paths unchanged. The
        /// completed args carry a one-element array holding the clsZipFile, or null with Error set
        /// when either path throws.
        /// </summary>
        public void getExchangeDetailsAsync(string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier is read when the task runs, not when this method is called. When it
                    // is true the work runs in-process through a new BLLClientLedger built with
                    // CurrentUserObj; otherwise it goes to the remote client. Both paths fill the
                    // same mResult, so subscribers cannot tell which one served the request.
                    if (TwoTier)
                        mResult = new BLL.BLLClientLedger(CurrentUserObj).getExchangeDetails(tcOptionType);
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().getExchangeDetails(tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExchangeDetailsCompleted != null) {
                        this.getExchangeDetailsCompleted(this, new getExchangeDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Requests grid data for the export file named by fileName and reports the single
        /// clsZipFile as element 0. This method has no TwoTier branch, so the request goes through
        /// the service client even when TwoTier is true.
        /// </summary>
        public void getClientMasterExportGridDataAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getClientMasterExportGridData(fileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientMasterExportGridDataCompleted != null) {
                        this.getClientMasterExportGridDataCompleted(this, new getClientMasterExportGridDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Runs the client export described by vParam. The args order is [mResult, zipFileName],
        /// and zipFileName comes back as an out string from the service call. vParam is captured by
        /// reference, so if the caller changes it before the task reads it, the changed object is
        /// what gets sent.
        /// </summary>
        public void ClientexportAsync(Model.ClientExportParam vParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string zipFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().Clientexport(out zipFileName, vParam);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ClientexportCompleted != null) {
                        this.ClientexportCompleted(this, new ClientexportCompletedEventArgs(new object[] {
                                mResult, zipFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Loads the firm master with no arguments. Like getExchangeDetailsAsync, it picks an
        /// in-process or remote path from TwoTier at run time and reports one clsZipFile.
        /// </summary>
        public void getFirmMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Each call builds its own bllImportHairCut with new, so overlapping requests
                    // never share a BLL instance on the in-process path.
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getFirmMaster();
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().getFirmMaster();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getFirmMasterCompleted != null) {
                        this.getFirmMasterCompleted(this, new getFirmMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches lien pay-in/pay-out details together with NextTrdDate, which comes back as an
        /// out string rather than a DateTime. The args order is [mResult, NextTrdDate]. A handler
        /// that parses NextTrdDate must first check Error, because after a failure that slot is
        /// null.
        /// </summary>
        public void LienPayinPayoutDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string NextTrdDate = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().LienPayinPayoutDetails(out NextTrdDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.LienPayinPayoutDetailsCompleted != null) {
                        this.LienPayinPayoutDetailsCompleted(this, new LienPayinPayoutDetailsCompletedEventArgs(new object[] {
                                mResult, NextTrdDate}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards every lien-processing argument, in declaration order, to the service's
        /// Asianlien call. The parameter list matches that call one for one, so adding, removing or
        /// reordering a parameter means changing both places. Three out values come back with the
        /// return value. No argument is checked here, and empty strings or default dates reach the
        /// service as given.
        /// </summary>
        public void AsianlienAsync(string tcClientcode, System.DateTime tdFinancestartdate, System.DateTime tdFinanceenddate, System.DateTime tdProjstartdate, System.DateTime tdProjenddate, System.DateTime tdProj1startdate, System.DateTime tdProj1enddate, int tnEntirecompanies, int tnIgnorecredit, string tcBankcode, string tcFilepath, string tcBankformat, System.DateTime tdTodaydate, string tcPayseries, string tcExchangecode, string tcPaymentline1, string tcPaymentline2, string tcPaymentline3, string tcPaymentline4, System.DateTime tdVoucherdate, string tcCashbankcode, string tcTransferbankacctno, string tcReceiptline1, string tcReceiptline2, string tcReceiptline3, string tcReceiptline4, string tcCompanybankacctno, string tcLoginname, string tcLoginpassword, string tcServername, string tcDatabasename, string tcRecseries, string tcLienfile, string tcBankBranchcode, int tnIgnoremarginac, string tcFirmFilter, string tcIpaddress, string tcPortnumber, int tnLientodebit, bool tlISO8583, string tcMarkLienFile, bool lbBob, bool lbCanara, int tnPurpose, int tnPickupentirelien, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The out list of ListContainer entries is held in a local so the dispatcher
                // lambda can capture it. It stays null if the call throws before setting it.
                System.Collections.Generic.List<Model.ListContainer> mRecPayContainer = default(System.Collections.Generic.List<Model.ListContainer>);
                string tcDebitfile = default(string);
                string tcCreditfile = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The positional order must match the service signature exactly. Many
                    // neighbouring parameters share a type: runs of strings, six DateTime values
                    // in a row and several int flags. Swapping two of them would still compile and
                    // would send the wrong value without any error.
                    mResult = ServiceFactory.CreateUtilityServiceClient().Asianlien(out mRecPayContainer, out tcDebitfile, out tcCreditfile, tcClientcode, tdFinancestartdate, tdFinanceenddate, tdProjstartdate, tdProjenddate, tdProj1startdate, tdProj1enddate, tnEntirecompanies, tnIgnorecredit, tcBankcode, tcFilepath, tcBankformat, tdTodaydate, tcPayseries, tcExchangecode, tcPaymentline1, tcPaymentline2, tcPaymentline3, tcPaymentline4, tdVoucherdate, tcCashbankcode, tcTransferbankacctno, tcReceiptline1, tcReceiptline2, tcReceiptline3, tcReceiptline4, tcCompanybankacctno, tcLoginname, tcLoginpassword, tcServername, tcDatabasename, tcRecseries, tcLienfile, tcBankBranchcode, tnIgnoremarginac, tcFirmFilter, tcIpaddress, tcPortnumber, tnLientodebit, tlISO8583, tcMarkLienFile, lbBob, lbCanara, tnPurpose, tnPickupentirelien);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.AsianlienCompleted != null) {
                        // The args order is [mResult, mRecPayContainer, tcDebitfile,
                        // tcCreditfile]. After a failure each element is null unless the call set
                        // it before throwing, so handlers should read Error before using any of
                        // the four.
                        this.AsianlienCompleted(this, new AsianlienCompletedEventArgs(new object[] {
                                mResult, mRecPayContainer, tcDebitfile, tcCreditfile}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends the edited LienPayinPayoutSC rows to the service. The call returns nothing, so the
        /// completed event uses the plain AsyncCompletedEventArgs, which carries only Error,
        /// Cancelled and UserState.
        /// </summary>
        public void SaveLienGridValueAsync(System.Collections.Generic.List<Model.LienPayinPayoutSC> loParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                try {
                    // loParam is captured by reference. If the list changes after this method
                    // returns but before the task reads it, the changed contents are sent, so
                    // callers should leave it untouched until the event fires.
                    ServiceFactory.CreateUtilityServiceClient().SaveLienGridValue(loParam);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveLienGridValueCompleted != null) {
                        // Because these are standard AsyncCompletedEventArgs, a handler can call
                        // RaiseExceptionIfNecessary to rethrow a captured failure, wrapped in a
                        // TargetInvocationException.
                        this.SaveLienGridValueCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes fourteen positional arguments to the service's Hrrtlien call without changing
        /// them, and reports only the clsZipFile it returns. The DateTime values go through as-is,
        /// with their time part and Kind, and this layer does no date arithmetic.
        /// </summary>
        public void HrrtlienAsync(string tcSegmenttype, System.DateTime tdFinancedate, System.DateTime tdTodaydate, string tcExchangecode, System.DateTime tdVoucherdate, string tcCashbankcode, string tcReceiptline1, string tcReceiptline2, string tcReceiptline3, string tcReceiptline4, string tcRecseries, int tnLientodebit, System.DateTime tdFinanceplusonedate, int tnPurpose, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().Hrrtlien(tcSegmenttype, tdFinancedate, tdTodaydate, tcExchangecode, tdVoucherdate, tcCashbankcode, tcReceiptline1, tcReceiptline2, tcReceiptline3, tcReceiptline4, tcRecseries, tnLientodebit, tdFinanceplusonedate, tnPurpose);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.HrrtlienCompleted != null) {
                        this.HrrtlienCompleted(this, new HrrtlienCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches data for Firmnumber and tcFormoption between tdStartdate and tdEnddate. The
        /// dates are not checked against each other here, so a start later than the end reaches the
        /// service unchanged, and any error it raises comes back through Error.
        /// </summary>
        public void getDeletDayDataAsync(string Firmnumber, string tcFormoption, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getDeletDayData(Firmnumber, tcFormoption, tdStartdate, tdEnddate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDeletDayDataCompleted != null) {
                        this.getDeletDayDataCompleted(this, new getDeletDayDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends the selected tblDeleteDay rows along with a start date, terminal and transaction
        /// type, and gets back a list of the same row type as element 0. After a failure that
        /// element is null, not an empty list, so handlers must check Error before iterating.
        /// </summary>
        public void ExProcDelDayDataAsync(System.Collections.Generic.List<Model.tblDeleteDay> vDelDemaEntyExParm, System.DateTime tdStartDate, string TerminalNo, string TranType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The result type here is a list of tblDeleteDay rather than the clsZipFile most
                // neighbouring calls return, so the completed args must be read with that type.
                System.Collections.Generic.List<Model.tblDeleteDay> mResult = default(System.Collections.Generic.List<Model.tblDeleteDay>);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().ExProcDelDayData(vDelDemaEntyExParm, tdStartDate, TerminalNo, TranType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcDelDayDataCompleted != null) {
                        this.ExProcDelDayDataCompleted(this, new ExProcDelDayDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches demat detail using six inputs: a session id, a selection flag, exchange and
        /// book-type codes, a settlement number and a transaction date. All six pass through
        /// unchanged, and the return value is the only thing reported.
        /// </summary>
        public void getDelDematDetailAsync(int tnDatasessionid, int tnAngleselection, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getDelDematDetail(tnDatasessionid, tnAngleselection, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDelDematDetailCompleted != null) {
                        this.getDelDematDetailCompleted(this, new getDelDematDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes all five inputs as strings, Spinedit and finansYear included. Any number or year
        /// the caller holds must already be formatted the way the service expects, since nothing
        /// here converts or validates it.
        /// </summary>
        public void OpPayDateAsync(string Firmnumber, string exchangecode, string Gcode, string Spinedit, string finansYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().OpPayDate(Firmnumber, exchangecode, Gcode, Spinedit, finansYear);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.OpPayDateCompleted != null) {
                        this.OpPayDateCompleted(this, new OpPayDateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Submits the chosen settlements for tctransaction on tdTransactionDate and reports the
        /// service's string reply. After a failure element 0 is null, which a handler should not
        /// take for an empty reply.
        /// </summary>
        public void ExProcDelDemEntryAsync(System.Collections.Generic.List<Model.getSettlementMaster> _listselected, string tctransaction, System.DateTime tdTransactionDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().ExProcDelDemEntry(_listselected, tctransaction, tdTransactionDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExProcDelDemEntryCompleted != null) {
                        this.ExProcDelDemEntryCompleted(this, new ExProcDelDemEntryCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes ctclSoftware straight through as an int and reports one clsZipFile. Any value the
        /// int can hold reaches the service; no range is enforced here.
        /// </summary>
        public void getFtOdinMarginDetailsAsync(int ctclSoftware, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getFtOdinMarginDetails(ctclSoftware);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getFtOdinMarginDetailsCompleted != null) {
                        this.getFtOdinMarginDetailsCompleted(this, new getFtOdinMarginDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Runs the margin upload export for fileName and loadedForm. It returns a clsZipFile and
        /// also a list of string lists as an out value, and the args order is [mResult,
        /// zipFileNames].
        /// </summary>
        public void getOdinMarginUploadExportAsync(string fileName, string loadedForm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // A list of lists whose outer reference stays null if the call throws before
                // setting it. Handlers should test it for null before looking at its inner lists.
                System.Collections.Generic.List<System.Collections.Generic.List<string>> zipFileNames = default(System.Collections.Generic.List<System.Collections.Generic.List<string>>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getOdinMarginUploadExport(out zipFileNames, fileName, loadedForm);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getOdinMarginUploadExportCompleted != null) {
                        this.getOdinMarginUploadExportCompleted(this, new getOdinMarginUploadExportCompletedEventArgs(new object[] {
                                mResult, zipFileNames}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes a list of file names and returns a list of clsZipFile, so one request can cover
        /// several files. The input list is captured by reference until the task reads it, and a
        /// null result after failure stands for no list at all.
        /// </summary>
        public void getOdinGridDataAsync(System.Collections.Generic.List<string> fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<Model.clsZipFile> mResult = default(System.Collections.Generic.List<Model.clsZipFile>);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getOdinGridData(fileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getOdinGridDataCompleted != null) {
                        this.getOdinGridDataCompleted(this, new getOdinGridDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches data for one transaction date, forwarding the DateTime with its time part and
        /// Kind unchanged. Callers that mean a whole day should pass a date whose time part is
        /// already cleared.
        /// </summary>
        public void getExchDPC9Async(System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getExchDPC9(tdTransactiondate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExchDPC9Completed != null) {
                        this.getExchDPC9Completed(this, new getExchDPC9CompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards eight conversion inputs in order. tdStarddt and tdEnddate bound the range, and
        /// tcBooktype and tcCDSLBooktype are two separate strings side by side, so swapping them
        /// would compile and send each value in the other's place.
        /// </summary>
        public void GetDPc9convertAsync(string tcExhange, string tcBooktypecode, int tnSettlement, string tcDp9file, System.DateTime tdStarddt, System.DateTime tdEnddate, string tcBooktype, string tcCDSLBooktype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetDPc9convert(tcExhange, tcBooktypecode, tnSettlement, tcDp9file, tdStarddt, tdEnddate, tcBooktype, tcCDSLBooktype);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDPc9convertCompleted != null) {
                        this.GetDPc9convertCompleted(this, new GetDPc9convertCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Builds a file from the Dpc9fileconvert rows. The two out values come back in call order,
        /// string first and then clsZipFile, giving the args array [mResult, tcdpc9file,
        /// vFileDetail]. A handler that cast element 1 to clsZipFile would fail, since that slot
        /// holds the string.
        /// </summary>
        public void Getdpc9fileAsync(System.Collections.Generic.List<Model.Dpc9fileconvert> mlistdpc9, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string tcdpc9file = default(string);
                Model.clsZipFile vFileDetail = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().Getdpc9file(out tcdpc9file, out vFileDetail, mlistdpc9);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.Getdpc9fileCompleted != null) {
                        this.Getdpc9fileCompleted(this, new Getdpc9fileCompletedEventArgs(new object[] {
                                mResult, tcdpc9file, vFileDetail}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// A lookup with no parameters. When two requests overlap, userState is the only thing that
        /// separates their results, and element 0 is null if the call failed.
        /// </summary>
        public void GetExchBooktypeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetExchBooktype();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetExchBooktypeCompleted != null) {
                        this.GetExchBooktypeCompleted(this, new GetExchBooktypeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// A setup-parameter fetch with the same shape as GetExchBooktypeAsync: no inputs, one
        /// clsZipFile result, and null with Error set on failure.
        /// </summary>
        public void GetsetupparamAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().Getsetupparam();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetsetupparamCompleted != null) {
                        this.GetsetupparamCompleted(this, new GetsetupparamCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Another call that checks TwoTier. In-process it uses a new bllBeneficiaryDivAllocation
        /// built with CurrentUserObj; otherwise it uses the remote client. Either way the
        /// subscriber gets one clsZipFile.
        /// </summary>
        public void GetMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // CurrentUserObj is read on the worker thread when the task runs, so the
                    // in-process path sees whatever value it holds at that moment. The remote path
                    // never touches it in this method.
                    if (TwoTier)
                        mResult = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).GetMasterDetails();
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().GetMasterDetails();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetMasterDetailsCompleted != null) {
                        this.GetMasterDetailsCompleted(this, new GetMasterDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards twenty-one export options in positional order and reports one clsZipFile.
        /// Eleven of them are int flags, several side by side, so an order mismatch with the
        /// service signature would compile and quietly change which option each value drives.
        /// </summary>
        public void getFTDelMastExportAsync(int tnEntireclients, string tcClientcode, int tnIgnoreInternetclients, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFilepath, string tcFilename, System.DateTime tdTodaydate, int tnExportactiveclients, int tnMapclientacrossdealers, string tcExportdatafor, string tcFirmfilter, int tnCntDealermapping, int tnIgnoreprovider, int tnDealerHomapping, string OptionTyp, int tnOnlyFileexport, string tcVersionnumber, int tnOnlymodified, int tncodefilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getFTDelMastExport(tnEntireclients, tcClientcode, tnIgnoreInternetclients, tnTimeselection, tdStartdate, tdEnddate, tcFilepath, tcFilename, tdTodaydate, tnExportactiveclients, tnMapclientacrossdealers, tcExportdatafor, tcFirmfilter, tnCntDealermapping, tnIgnoreprovider, tnDealerHomapping, OptionTyp, tnOnlyFileexport, tcVersionnumber, tnOnlymodified, tncodefilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getFTDelMastExportCompleted != null) {
                        this.getFTDelMastExportCompleted(this, new getFTDelMastExportCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards seven export inputs in order. tnSurvFlag and tnSurvOnoff are adjacent ints, so
        /// their order must match the service call exactly, because a swap would not be caught at
        /// compile time.
        /// </summary>
        public void getRelFTDelMastExportAsync(System.DateTime tdTransactiondate, string tcFilepath, string tcFilename, string tcFirmfilter, int tnSurvFlag, int tnSurvOnoff, string Optiontyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getRelFTDelMastExport(tdTransactiondate, tcFilepath, tcFilename, tcFirmfilter, tnSurvFlag, tnSurvOnoff, Optiontyp);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getRelFTDelMastExportCompleted != null) {
                        this.getRelFTDelMastExportCompleted(this, new getRelFTDelMastExportCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// A lookup with no parameters that reports one clsZipFile, or null with Error set when the
        /// call throws.
        /// </summary>
        public void SelectInvestorSegmentAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().SelectInvestorSegment();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SelectInvestorSegmentCompleted != null) {
                        this.SelectInvestorSegmentCompleted(this, new SelectInvestorSegmentCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes the date range as the strings FromDate and ToDate, so formatting them is up to the
        /// caller. Two out strings come back with the return value, giving the args order [mResult,
        /// ocResult, ocFilename].
        /// </summary>
        public void UpExportToDORLELIOAsync(string InvestorGroup, string Exchange, string Segment, string FromDate, string ToDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string ocResult = default(string);
                string ocFilename = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().UpExportToDORLELIO(out ocResult, out ocFilename, InvestorGroup, Exchange, Segment, FromDate, ToDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpExportToDORLELIOCompleted != null) {
                        this.UpExportToDORLELIOCompleted(this, new UpExportToDORLELIOCompletedEventArgs(new object[] {
                                mResult, ocResult, ocFilename}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Takes the same five string inputs as UpGetFinacleAsync but returns two out file names.
        /// The args order is [mResult, ocResult, ocFilename1, ocFilename2]. tcIgnoreOwnClient and
        /// tcIgnoreExpiry are strings, not bools, so the caller chooses their text form.
        /// </summary>
        public void UpExportFinacleAsync(string Exchange, string TranDate, string ExpTranDate, string tcIgnoreOwnClient, string tcIgnoreExpiry, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string ocResult = default(string);
                string ocFilename1 = default(string);
                string ocFilename2 = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().UpExportFinacle(out ocResult, out ocFilename1, out ocFilename2, Exchange, TranDate, ExpTranDate, tcIgnoreOwnClient, tcIgnoreExpiry);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpExportFinacleCompleted != null) {
                        this.UpExportFinacleCompleted(this, new UpExportFinacleCompletedEventArgs(new object[] {
                                mResult, ocResult, ocFilename1, ocFilename2}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Imports the debit and credit response files under the given series and exchange codes.
        /// The out value tcFailurefilename is a clsZipFile, not a string, so handlers must cast
        /// element 1 of [mResult, tcFailurefilename] to clsZipFile.
        /// </summary>
        public void ImportFinacleresponceAsync(string tcDebitfile, string tcCreditfile, string tcRecSeriescode, string tcPayseriescode, string tcExchange, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile tcFailurefilename = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().ImportFinacleresponce(out tcFailurefilename, tcDebitfile, tcCreditfile, tcRecSeriescode, tcPayseriescode, tcExchange);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ImportFinacleresponceCompleted != null) {
                        this.ImportFinacleresponceCompleted(this, new ImportFinacleresponceCompletedEventArgs(new object[] {
                                mResult, tcFailurefilename}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Passes tcFilename and the tlInsert bool straight to the service and reports its string
        /// reply as element 0. That slot is null after a failure.
        /// </summary>
        public void InsertFinacleresimprecordAsync(string tcFilename, bool tlInsert, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().InsertFinacleresimprecord(tcFilename, tlInsert);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.InsertFinacleresimprecordCompleted != null) {
                        this.InsertFinacleresimprecordCompleted(this, new InsertFinacleresimprecordCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// tnBorrowFund is a double, so the amount travels as binary floating point. A value such
        /// as 0.1 has no exact form, and any rounding to currency units is left to whatever the
        /// service does. The reply is a string.
        /// </summary>
        public void UpdateBorrowedFundAsync(double tnBorrowFund, System.DateTime tdTranDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().UpdateBorrowedFund(tnBorrowFund, tdTranDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateBorrowedFundCompleted != null) {
                        this.UpdateBorrowedFundCompleted(this, new UpdateBorrowedFundCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Uses the same inputs as UpExportFinacleAsync but has only one out string. The args order
        /// is [mResult, ocResult].
        /// </summary>
        public void UpGetFinacleAsync(string Exchange, string TranDate, string ExpTranDate, string tcIgnoreOwnClient, string tcIgnoreExpiry, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string ocResult = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().UpGetFinacle(out ocResult, Exchange, TranDate, ExpTranDate, tcIgnoreOwnClient, tcIgnoreExpiry);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpGetFinacleCompleted != null) {
                        this.UpGetFinacleCompleted(this, new UpGetFinacleCompletedEventArgs(new object[] {
                                mResult, ocResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Reads the borrowed-fund data for tdTranDate. It runs apart from UpdateBorrowedFundAsync,
        /// and tasks started one after the other are not ordered, so a read issued right after an
        /// update may run first. Chain the calls through the completed events when order matters.
        /// </summary>
        public void GetBorrowedFundAsync(System.DateTime tdTranDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetBorrowedFund(tdTranDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetBorrowedFundCompleted != null) {
                        this.GetBorrowedFundCompleted(this, new GetBorrowedFundCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Checks TwoTier, and on both paths the call also fills the RoleButton out list. The args
        /// order is [mResult, RoleButton], and RoleButton stays null if the call throws before
        /// setting it.
        /// </summary>
        public void getBankmasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Declared outside the try so that the dispatcher lambda can pass it on whichever
                // branch ran.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllBankMaster(CurrentUserObj).getBankmaster(out RoleButton);
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().getBankmaster(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBankmasterCompleted != null) {
                        this.getBankmasterCompleted(this, new getBankmasterCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards the delete criteria, the tlCMS flag and the date range, and reports the
        /// service's string reply. The call goes out as soon as the task runs; any confirmation has
        /// to happen before this method is called.
        /// </summary>
        public void DeleteBankRecoAsync(bool tlCMS, string FirmNumber, string Oowncode, string TransactionType, System.DateTime StartDate, System.DateTime EndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().DeleteBankReco(tlCMS, FirmNumber, Oowncode, TransactionType, StartDate, EndDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.DeleteBankRecoCompleted != null) {
                        this.DeleteBankRecoCompleted(this, new DeleteBankRecoCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        /// <summary>
        /// Sends a date range and tcClientcode and reports one clsZipFile. The two dates are not
        /// checked against each other here.
        /// </summary>
        public void ProductwiseledbalAsync(System.DateTime tdstartdate, System.DateTime tdEnddate, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().Productwiseledbal(tdstartdate, tdEnddate, tcClientcode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ProductwiseledbalCompleted != null) {
                        this.ProductwiseledbalCompleted(this, new ProductwiseledbalCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }




        /// <summary>
        /// A list fetch with no parameters that reports one clsZipFile as element 0.
        /// </summary>
        public void GetcllistAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().Getcllist();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetcllistCompleted != null) {
                        this.GetcllistCompleted(this, new GetcllistCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// tnAgeAbove is the only input, and an out file name comes back with the result. The args
        /// order is [mResult, tcFileName], and both are null after a failure unless the call set
        /// them.
        /// </summary>
        public void getAgeViolationAsync(int tnAgeAbove, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string tcFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getAgeViolation(out tcFileName, tnAgeAbove);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getAgeViolationCompleted != null) {
                        this.getAgeViolationCompleted(this, new getAgeViolationCompletedEventArgs(new object[] {
                                mResult, tcFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// A lookup with no parameters that reports one clsZipFile, or null with Error set.
        /// </summary>
        public void getCCLookupAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getCCLookup();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCCLookupCompleted != null) {
                        this.getCCLookupCompleted(this, new getCCLookupCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Imports the response file tcFilename for tcCCcode on tdTransactiondate and reports the
        /// service's string reply. The date goes through with its time part unchanged.
        /// </summary>
        public void importSegregationalloresponseAsync(string tcCCcode, System.DateTime tdTransactiondate, string tcFilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().importSegregationalloresponse(tcCCcode, tdTransactiondate, tcFilename);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.importSegregationalloresponseCompleted != null) {
                        this.importSegregationalloresponseCompleted(this, new importSegregationalloresponseCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends tcFileName to the service and reports its string reply. Nothing here checks that
        /// the name is non-empty or refers to an existing file.
        /// </summary>
        public void getSaveAgeViolationAsync(string tcFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getSaveAgeViolation(tcFileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSaveAgeViolationCompleted != null) {
                        this.getSaveAgeViolationCompleted(this, new getSaveAgeViolationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// A settlement fetch with no parameters that reports one clsZipFile.
        /// </summary>
        public void getSettleAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getSettle();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSettleCompleted != null) {
                        this.getSettleCompleted(this, new getSettleCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches data for the startDate to endDate range and reports one clsZipFile. The order of
        /// the dates is not checked here.
        /// </summary>
        public void GetClientAsync(System.DateTime startDate, System.DateTime endDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetClient(startDate, endDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetClientCompleted != null) {
                        this.GetClientCompleted(this, new GetClientCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Generates contracts for the chosen settlements and clients. Both lists are captured by
        /// reference until the task reads them. Five out values come back with the return value, so
        /// the args array has six elements in call order.
        /// </summary>
        public void GenerateContractAsync(System.DateTime startDate, System.DateTime endDate, System.Collections.Generic.List<Model.getSettlementMaster> lstFinalSettle, System.Collections.Generic.List<Model.ContractFileGenerationSc> lstFinalClient, int tnIgnoreinstitution, int tnIgnoresubbroker, int tnPrintbouncedcontract, int tnOnlyfailures, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcDigitalprovider, string tcreportLoc, int tnOnlyEConfirm, string ReportLocation, int tnAnglselection, int tnGSTContract, int tnEnableclearcorp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The five out locals start null and are set by the call. Their order here matches
                // both the out order in the call and the order in the args array.
                System.Collections.Generic.List<string> VFilePaths = default(System.Collections.Generic.List<string>);
                string vXmlFilePath = default(string);
                string datPath = default(string);
                string VOpenPosFile = default(string);
                string VFinanceBalFile = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // tcreportLoc and ReportLocation are two separate string parameters, passed at
                    // different positions, so each must be given its own value. The int flags that
                    // follow are forwarded as given.
                    mResult = ServiceFactory.CreateUtilityServiceClient().GenerateContract(out VFilePaths, out vXmlFilePath, out datPath, out VOpenPosFile, out VFinanceBalFile, startDate, endDate, lstFinalSettle, lstFinalClient, tnIgnoreinstitution, tnIgnoresubbroker, tnPrintbouncedcontract, tnOnlyfailures, tnIgnoreeconfirm, tnIgnoreFamily, tcDigitalprovider, tcreportLoc, tnOnlyEConfirm, ReportLocation, tnAnglselection, tnGSTContract, tnEnableclearcorp);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GenerateContractCompleted != null) {
                        // Element order is [mResult, VFilePaths, vXmlFilePath, datPath,
                        // VOpenPosFile, VFinanceBalFile]. A handler that indexes this array must
                        // keep exactly this order.
                        this.GenerateContractCompleted(this, new GenerateContractCompletedEventArgs(new object[] {
                                mResult, VFilePaths, vXmlFilePath, datPath, VOpenPosFile, VFinanceBalFile}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Builds derivative contract PDFs for the given settlements and filters. tnStartcontractno
        /// and tnEndcontractno are doubles, while tnEntirecontract is an int flag. The out list of
        /// XML file names is element 1 after mResult.
        /// </summary>
        public void derivativescontractPDFAsync(System.Collections.Generic.List<Model.getSettlementMaster> lstFinalClient, string tcClientfilter, int tnPrintbouncedcontract, int tnOnlyfailures, int tnAnglselection, bool tlContbillcombine, string tcScripfilter, int tnSortorder, int tnEntirecontract, double tnStartcontractno, double tnEndcontractno, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcCliinstfilter, string tcStartClientCode, string tcEndClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> vXmlFileName = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().derivativescontractPDF(out vXmlFileName, lstFinalClient, tcClientfilter, tnPrintbouncedcontract, tnOnlyfailures, tnAnglselection, tlContbillcombine, tcScripfilter, tnSortorder, tnEntirecontract, tnStartcontractno, tnEndcontractno, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcCliinstfilter, tcStartClientCode, tcEndClientCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.derivativescontractPDFCompleted != null) {
                        this.derivativescontractPDFCompleted(this, new derivativescontractPDFCompletedEventArgs(new object[] {
                                mResult, vXmlFileName}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// tcFirmNumber defaults to an empty string, which is forwarded unchanged. The result is an
        /// int, so after a failure element 0 holds 0 rather than null, and handlers must check
        /// Error before treating 0 as a real count.
        /// </summary>
        public void GetCommodityAsync(string tcFirmNumber = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // default(int) is 0, and that is the value reported whenever the call throws
                // before assigning mResult.
                int mResult = default(int);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetCommodity(tcFirmNumber);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCommodityCompleted != null) {
                        this.GetCommodityCompleted(this, new GetCommodityCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends a date range and the chosen settlements and reports one clsZipFile. lstFinalSettle
        /// is captured by reference until the task reads it.
        /// </summary>
        public void getDerSettAsync(System.DateTime startDate, System.DateTime endDate, System.Collections.Generic.List<Model.getSettlementMaster> lstFinalSettle, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getDerSett(startDate, endDate, lstFinalSettle);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDerSettCompleted != null) {
                        this.getDerSettCompleted(this, new getDerSettCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches data for the given date range and reports one clsZipFile. Dates go through
        /// unchanged.
        /// </summary>
        public void GetDateRangeAsync(System.DateTime startDate, System.DateTime endDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetDateRange(startDate, endDate);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDateRangeCompleted != null) {
                        this.GetDateRangeCompleted(this, new GetDateRangeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// A firm-number lookup with no parameters that reports one clsZipFile.
        /// </summary>
        public void getFirmNumAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getFirmNum();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getFirmNumCompleted != null) {
                        this.getFirmNumCompleted(this, new getFirmNumCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends FirmNum and gets back an int. As with GetCommodityAsync, 0 is both the failure
        /// default and a possible real answer, so only Error tells them apart.
        /// </summary>
        public void delInactiveClientAsync(string FirmNum, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                int mResult = default(int);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().delInactiveClient(FirmNum);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.delInactiveClientCompleted != null) {
                        this.delInactiveClientCompleted(this, new delInactiveClientCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends cClientCode and reports the service's string reply. That element is null after a
        /// failure rather than empty.
        /// </summary>
        public void delClientListAsync(string cClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().delClientList(cClientCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.delClientListCompleted != null) {
                        this.delClientListCompleted(this, new delClientListCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// A lookup with no parameters that reports one clsZipFile, or null with Error set.
        /// </summary>
        public void getExchImpExchTurnoverAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getExchImpExchTurnover();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExchImpExchTurnoverCompleted != null) {
                        this.getExchImpExchTurnoverCompleted(this, new getExchImpExchTurnoverCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Imports the turnover file tcFileName for tcExchange with a download date, a file type,
        /// an operation string and a final bool. All six values are forwarded in order, and the
        /// service's string reply is reported.
        /// </summary>
        public void ImportExchTurnoverAsync(string tcExchange, string tcFileName, System.DateTime tdDwnldDate, int tnFileType, string tcOperation, bool tcScriptFile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().ImportExchTurnover(tcExchange, tcFileName, tdDwnldDate, tnFileType, tcOperation, tcScriptFile);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ImportExchTurnoverCompleted != null) {
                        this.ImportExchTurnoverCompleted(this, new ImportExchTurnoverCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// A lookup with no parameters that reports one clsZipFile. It follows the same task, catch
        /// and dispatch pattern as every other method here.
        /// </summary>
        public void getCBCodeForPrePrintAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getCBCodeForPrePrint();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getCBCodeForPrePrintCompleted != null) {
                        this.getCBCodeForPrePrintCompleted(this, new getCBCodeForPrePrintCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
