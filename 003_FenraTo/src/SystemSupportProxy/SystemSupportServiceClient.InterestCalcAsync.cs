/*
 * Runs a set of back-office requests without blocking the caller and reports each one through its
 * own Completed event. The requests are product and script lookups, margin and collateral details,
 * exchange lists, client fund and active/inactive exports, KRA/UCC files, and the interest
 * calculation with its firm, branch and product lists. Every XxxAsync method follows one pattern.
 * A task does the work, and TwoTier chooses whether a BLL class built with CurrentUserObj or a
 * fresh proxy from ServiceFactory serves it. Any exception is caught and kept, and the results,
 * exception and userState go to the event through the application dispatcher. The calls share no
 * per-request state except the RoleButton and RoleButtonArrey fields written by getScriptCode and
 * getDetails.
 */
using System;
using System.Collections.Generic;

namespace FenraTo.SystemSupportProxy {
    /// <remarks/>
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {



        /// <summary>
        /// Returns as soon as the task is scheduled. The product description arrives later through
        /// getProdDescCompleted. userState is passed back untouched, so a caller that has several
        /// requests in flight can tell their completions apart.
        /// </summary>
        public void getProdDescAsync(object userState = null) {
            // The work runs as a scheduled task rather than inline. Nothing in this delegate
            // should touch UI objects; the dispatcher post at the end is the only step that
            // reaches the UI thread.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // _Exception and mResult are locals of this delegate, captured by the dispatcher
                // lambda below, so each call hands its own pair to its event.
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // A fresh completion object per call keeps the results of overlapping requests
                // apart.
                // On failure mResult stays null, so handlers must check the exception before using
                // the result.
                try {
                    // TwoTier runs the business logic in-process with the current user; otherwise
                    // the same request goes to the remote service.
                    if (this.TwoTier) {
                        mResult = new BLL.BLLSEBIMTFPos(this.CurrentUserObj).getProdDesc();
                    }
                    else {
                        // A new service this is created for every request rather than reusing
                        // this instance.
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.getProdDesc();
                    }
                }
                catch (Exception ex) {
                    // Any exception lands here instead of escaping the task, including one thrown
                    // while the proxy is being built. The only report of the failure is the
                    // exception handed to the event args.
                    _Exception = ex;
                }
                // Posting with BeginInvoke raises the completed event on the UI thread, after
                // Execute has returned, and it is posted even when the call failed.
                // Application.Current must exist at this point.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The handler list is read on the UI thread when the post runs, not when the
                    // request started. A handler attached in between still fires, and with no
                    // handler the result is simply dropped. The false argument marks the request
                    // as not cancelled; nothing in this file cancels a request.
                    if (this.getProdDescCompleted != null) this.getProdDescCompleted(this, new getProdDescCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Takes an option type and a transaction date. It raises getScriptCodeCompleted with two
        /// results: the script code data and the current value of this.RoleButton.
        /// </summary>
        public void getScriptCodeAsync(string tcOptionType, System.DateTime tdtransdate, object userState = null) {
            // tcOptionType and tdtransdate are captured by the delegate, so the task uses the
            // values given at this call.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The in-process path writes its second output into
                        // this.RoleButtonArrey, a field of the shared this rather than of this
                        // request.
                        mResult = new BLL.BLLSEBIMTFPos(this.CurrentUserObj).getScriptCode(tcOptionType, tdtransdate, out this.RoleButtonArrey);
                    }
                    else {
                        // The out target on either path is an instance field, not a local. A
                        // getDetails call running at the same time writes the same fields, and
                        // whichever finishes last sets the value that both events read.
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        // The remote proxy takes the same inputs but writes its second output into
                        // this.RoleButton.
                        mResult = Service.getScriptCode(tcOptionType, tdtransdate, out this.RoleButton);
                    }
                }
                catch (Exception ex) {
                    // An out write goes straight to the field. If the callee assigns it and then
                    // throws, the field keeps that value, and the event still reads it.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The second result is this.RoleButton as it stands when the event is raised
                    // on the UI thread, not a value captured with this request.
                    if (this.getScriptCodeCompleted != null) this.getScriptCodeCompleted(this, new getScriptCodeCompletedEventArgs(new object[] { mResult, this.RoleButton }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Passes nine inputs unchanged to whichever path TwoTier picks. It raises
        /// SEBIMTFPosCompleted with the single string that the call returns.
        /// </summary>
        public void SEBIMTFPosAsync(string Exch, string GrCode, string grName, int Settlement, System.DateTime SaudaDate, string FileName, int prodCode, string ScriptCode, string tcOperation, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        // The argument order here must match both the business-logic method and
                        // the proxy method, since both take the same positional list.
                        mResult = new BLL.BLLSEBIMTFPos(this.CurrentUserObj).SEBIMTFPos(Exch, GrCode, grName, Settlement, SaudaDate, FileName, prodCode, ScriptCode, tcOperation);
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.SEBIMTFPos(Exch, GrCode, grName, Settlement, SaudaDate, FileName, prodCode, ScriptCode, tcOperation);
                    }
                }
                catch (Exception ex) {
                    // A failure here leaves mResult null, so the handler receives a null string
                    // along with the exception.
                    _Exception = ex;
                }
                // The task ends once this post is queued; it does not wait for the handler. An
                // exception thrown by a handler therefore surfaces on the dispatcher, not in this
                // task.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // mResult is a string here, unlike most requests in this file, which return a
                    // clsZipFile.
                    if (this.SEBIMTFPosCompleted != null) this.SEBIMTFPosCompleted(this, new SEBIMTFPosCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Sends a file name and a book type and raises getMarginDetailsCompleted with one
        /// clsZipFile result. Only the in-process path goes through BLLDematBal; the remote path
        /// calls getMarginDetails on the proxy.
        /// </summary>
        public void getMarginDetailsAsync(string FileName, string tcBooktype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // Margin details come from the demat balance business class in the
                        // in-process path.
                        mResult = new BLL.BLLDematBal(this.CurrentUserObj).getMarginDetails(FileName, tcBooktype);
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.getMarginDetails(FileName, tcBooktype);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Only one result is packed, so the event args hold a single-element array.
                    if (this.getMarginDetailsCompleted != null) this.getMarginDetailsCompleted(this, new getMarginDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Takes no input apart from userState. In-process it calls CollateralDet on
        /// BLLCollateralDet; remotely it calls CollateralDet on the proxy. Both return a string
        /// that goes to CollateralDetCompleted.
        /// </summary>
        public void CollateralDetAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLCollateralDet(this.CurrentUserObj).CollateralDet();
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.CollateralDet();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // On failure the single packed result is null, and the exception travels with
                    // it.
                    if (this.CollateralDetCompleted != null) this.CollateralDetCompleted(this, new CollateralDetCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Raises getExchMasterCompleted with exchange data. Its in-process path shares
        /// BLLClientFundRep with getClientFund, CreateDAT and CreateZip, but each request builds
        /// its own instance of that class.
        /// </summary>
        public void getExchMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The in-process method is getExchange on the this fund business class,
                        // while the remote operation is named getExchMaster; both feed the same
                        // event.
                        mResult = new BLL.BLLClientFundRep(this.CurrentUserObj).getExchange();
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.getExchMaster();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event carries one clsZipFile, whichever path produced it.
                    if (this.getExchMasterCompleted != null) this.getExchMasterCompleted(this, new getExchMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Takes an exchange code, a date range, a file name and the int switches tnFileGen,
        /// tnIgnoreFO and tnLedgerBal. It raises getClientFundCompleted with three results. The
        /// dates and switches are passed through without checks here, so a start date later than
        /// the end date reaches the callee as given.
        /// </summary>
        public void getClientFundAsync(string tcExch, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnFileGen, string tcFileName, int tnIgnoreFO, int tnLedgerBal, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string cMemberCode = string.Empty;
                string datPath = string.Empty;
                // The two string outputs start empty, not null, so a handler still receives empty
                // strings if the call throws before assigning them.
                try {
                    if (this.TwoTier) {
                        // The in-process method takes its out parameters last.
                        mResult = new BLL.BLLClientFundRep(this.CurrentUserObj).getClientFund(tcExch, dtStartDate, dtEndDate, tnFileGen, tcFileName, tnIgnoreFO, tnLedgerBal, out cMemberCode, out datPath);
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        // The proxy method takes the two out parameters first and the inputs after
                        // them, so the argument lists of the two paths differ in order.
                        mResult = Service.getClientFund(out cMemberCode, out datPath, tcExch, dtStartDate, dtEndDate, tnFileGen, tcFileName, tnIgnoreFO, tnLedgerBal);
                    }
                }
                catch (Exception ex) {
                    // If the callee writes cMemberCode or datPath and then throws, that write is
                    // kept and sent to the handler together with the exception.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results are ordered fund data, member code, data path; handlers read them by
                    // that position.
                    if (this.getClientFundCompleted != null) this.getClientFundCompleted(this, new getClientFundCompletedEventArgs(new object[] { mResult, cMemberCode, datPath }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Takes two string lists and hands both to CreateDAT, which receives the list objects
        /// themselves. The task reads them after this method returns, so the caller must not change
        /// them until CreateDATCompleted fires. The string result goes to that event.
        /// </summary>
        public void CreateDATAsync(System.Collections.Generic.List<string> lstFileName, System.Collections.Generic.List<string> lstFileData, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLClientFundRep(this.CurrentUserObj).CreateDAT(lstFileName, lstFileData);
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.CreateDAT(lstFileName, lstFileData);
                    }
                }
                catch (Exception ex) {
                    // On failure the handler gets a null string, so it cannot assume a result
                    // exists without checking the exception.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CreateDATCompleted != null) this.CreateDATCompleted(this, new CreateDATCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Passes the list arr to CreateZip on BLLClientFundRep or on the proxy and reports the
        /// string result through CreateZipCompleted. The list is shared with the task, not copied
        /// here.
        /// </summary>
        public void CreateZipAsync(System.Collections.Generic.List<string> arr, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLClientFundRep(this.CurrentUserObj).CreateZip(arr);
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.CreateZip(arr);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event args take the returned string unchanged; nothing here checks it
                    // for null or empty.
                    if (this.CreateZipCompleted != null) this.CreateZipCompleted(this, new CreateZipCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Raises getExchForActInActCompleted with exchange data for the active/inactive client
        /// requests. It sits beside getExchMasterAsync, which reaches a different business class
        /// for its exchange list.
        /// </summary>
        public void getExchForActInActAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // The in-process method is getExchange on the active and inactive this
                        // class; the remote operation is getExchForActInAct.
                        mResult = new BLL.BLLActiveInactiveClient(this.CurrentUserObj).getExchange();
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.getExchForActInAct();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Like the other lookups, the event args carry one clsZipFile, and it is null
                    // on failure.
                    if (this.getExchForActInActCompleted != null) this.getExchForActInActCompleted(this, new getExchForActInActCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Takes no input and raises getActInactClientCompleted with one clsZipFile. Its in-process
        /// path uses the same BLLActiveInactiveClient class as getExchForActInActAsync and
        /// CreateZipForActInactAsync.
        /// </summary>
        public void getActInactClientAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLActiveInactiveClient(this.CurrentUserObj).getActInactClient();
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.getActInactClient();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The result reaches the handler only through this post; there is no return
                    // value to read earlier.
                    if (this.getActInactClientCompleted != null) this.getActInactClientCompleted(this, new getActInactClientCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Takes a list of file names, passed by reference to the task, and raises
        /// CreateZipForActInactCompleted with the string result. Keep this separate from
        /// CreateZipAsync: the two reach different business classes and different proxy operations.
        /// </summary>
        public void CreateZipForActInactAsync(System.Collections.Generic.List<string> lstFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (this.TwoTier) {
                        // In-process this calls CreateZip on the active and inactive this class;
                        // remotely the operation is CreateZipForActInact, distinct from the this
                        // fund CreateZip.
                        mResult = new BLL.BLLActiveInactiveClient(this.CurrentUserObj).CreateZip(lstFileName);
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.CreateZipForActInact(lstFileName);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // A null result with a non-null exception means the call failed; a null result
                    // with no exception is whatever the callee returned.
                    if (this.CreateZipForActInactCompleted != null) this.CreateZipForActInactCompleted(this, new CreateZipForActInactCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Takes a firm list, an XML file name, an export type, a client range and a set of int and
        /// bool switches. It raises CreateKraUccfileCompleted with two results. Several
        /// neighbouring inputs share a type, such as tnClientSelection, tnOnlyUnexported and
        /// tnEntireBranch. Arguments swapped among them still compile, so both calls below must be
        /// kept in step with the signature.
        /// </summary>
        public void CreateKraUccfileAsync(System.Collections.Generic.List<Model.GetFirmMaster> lstFirm, string tcxmlfilename, string tcExportType, int tnClientSelection, int tnOnlyUnexported, int tnEntireBranch, string tcBranchcode, string tcStartClient, string tcEndClient, int tnIgnoreInactivecl, int tnonlyModified, bool tlKra, bool tlFatca, string tcClientCategory, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                System.Collections.Generic.List<string> lcOutFile = null;
                // The output file list starts null and stays null if the call fails before
                // assigning it.
                try {
                    if (this.TwoTier) {
                        // The out parameter comes last for the business class.
                        mResult = new BLL.bllUccRegistration(this.CurrentUserObj).CreateKraUccfile(lstFirm, tcxmlfilename, tcExportType, tnClientSelection, tnOnlyUnexported, tnEntireBranch, tcBranchcode, tcStartClient, tcEndClient, tnIgnoreInactivecl, tnonlyModified, tlKra, tlFatca, tcClientCategory, out lcOutFile);
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        // The proxy expects the out parameter first, followed by the same inputs
                        // in the same order.
                        mResult = Service.CreateKraUccfile(out lcOutFile, lstFirm, tcxmlfilename, tcExportType, tnClientSelection, tnOnlyUnexported, tnEntireBranch, tcBranchcode, tcStartClient, tcEndClient, tnIgnoreInactivecl, tnonlyModified, tlKra, tlFatca, tcClientCategory);
                    }
                }
                catch (Exception ex) {
                    // If the callee fills lcOutFile and then throws, the list it assigned is still
                    // handed to the handler with the exception.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results are ordered export data, then the list of output files.
                    if (this.CreateKraUccfileCompleted != null) this.CreateKraUccfileCompleted(this, new CreateKraUccfileCompletedEventArgs(new object[] { mResult, lcOutFile }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Sends the whole interest calculation setup as 46 inputs and raises InterestCalcCompleted
        /// with four clsZipFile results. The inputs cover the journal and period dates, amount,
        /// series and account codes, branch, exchange, firm and product choices, four narrations,
        /// cgst/sgst/igst/ugst account codes and client range filters. lnInterestFreq is a string
        /// despite its prefix, and lnInterestAmt is a double.
        /// </summary>
        public void InterestCalcAsync(System.DateTime dtJournal, System.DateTime dtStartDate, System.DateTime dtEndDate, double lnInterestAmt, string lcSeriesCode, string lcAccountCode, int lnEntireBranch, string lcBranchCode, int lnSetOffExch, string lcExchCode, int lnExcludeDerivative, int lnEntireFirm, string lcFirmNum, int lnSetOffCashAcc, int lnEntireProduct, int lnProductCode, int lnCreditInterest, string lcNarr1, string lcNarr2, string lcNarr3, string lcNarr4, int lnIgnoreFamily, int lnFileGen, int lnProductInterest, string lcProductString, string lnInterestFreq, int lnIgnoreInactive, int lnclearbalance, int lnIgnoreMutualfund, string tcBlockomgeo, string tccgstaccount, string tcsgstaccount, string tcigstaccount, string tcugstaccount, int tnapplygst, string tcProductcode, string tcClientFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcServicestate, string tcIncomeIntoffsetaccount, int tnreceiptonrealized, int tnMarkettype, int tnUsePaymentstop, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Model.clsZipFile vFileDetail = null;
                Model.clsZipFile GstIntDet = null;
                Model.clsZipFile JvImport = null;
                // The three extra outputs start null and stay null on failure, so handlers must
                // check each before use.
                try {
                    // Long runs of string and int inputs sit next to each other. An argument
                    // shifted by one place, for example lcProductString and lnInterestFreq
                    // swapped, still compiles, and only the values would be wrong.
                    if (this.TwoTier) {
                        // In the in-process call the out parameters sit in the middle of the list:
                        // vFileDetail after tcBlockomgeo, GstIntDet and JvImport after
                        // tcIncomeIntoffsetaccount. Adding or moving a parameter needs care with
                        // each position.
                        mResult = new BLL.BLLInterestCalc(this.CurrentUserObj).InterestCalc(dtJournal, dtStartDate, dtEndDate, lnInterestAmt, lcSeriesCode, lcAccountCode, lnEntireBranch, lcBranchCode, lnSetOffExch, lcExchCode, lnExcludeDerivative, lnEntireFirm, lcFirmNum, lnSetOffCashAcc, lnEntireProduct, lnProductCode, lnCreditInterest, lcNarr1, lcNarr2, lcNarr3, lcNarr4, lnIgnoreFamily, lnFileGen, lnProductInterest, lcProductString, lnInterestFreq, lnIgnoreInactive, lnclearbalance, lnIgnoreMutualfund, tcBlockomgeo, out vFileDetail, tccgstaccount, tcsgstaccount, tcigstaccount, tcugstaccount, tnapplygst, tcProductcode, tcClientFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcServicestate, tcIncomeIntoffsetaccount, out GstIntDet, out JvImport, tnreceiptonrealized, tnMarkettype, tnUsePaymentstop);
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        // The proxy takes all three out parameters first, then the inputs in the
                        // same relative order as the in-process call.
                        mResult = Service.InterestCalc(out vFileDetail, out GstIntDet, out JvImport, dtJournal, dtStartDate, dtEndDate, lnInterestAmt, lcSeriesCode, lcAccountCode, lnEntireBranch, lcBranchCode, lnSetOffExch, lcExchCode, lnExcludeDerivative, lnEntireFirm, lcFirmNum, lnSetOffCashAcc, lnEntireProduct, lnProductCode, lnCreditInterest, lcNarr1, lcNarr2, lcNarr3, lcNarr4, lnIgnoreFamily, lnFileGen, lnProductInterest, lcProductString, lnInterestFreq, lnIgnoreInactive, lnclearbalance, lnIgnoreMutualfund, tcBlockomgeo, tccgstaccount, tcsgstaccount, tcigstaccount, tcugstaccount, tnapplygst, tcProductcode, tcClientFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcServicestate, tcIncomeIntoffsetaccount, tnreceiptonrealized, tnMarkettype, tnUsePaymentstop);
                    }
                }
                catch (Exception ex) {
                    // The four result locals are left as they stood when the call threw. Any out
                    // value the callee wrote before failing goes to the handler alongside the
                    // exception.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results are ordered main result, file detail, GST interest detail, journal
                    // import; handlers read them by that position.
                    if (this.InterestCalcCompleted != null) this.InterestCalcCompleted(this, new InterestCalcCompletedEventArgs(new object[] { mResult, vFileDetail, GstIntDet, JvImport }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Takes no input and raises getDetailsCompleted with two results, the same way
        /// getScriptCodeAsync does. Because the two methods write to the same instance fields,
        /// their second results can interfere when both run at once.
        /// </summary>
        public void getDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // As with getScriptCode, the in-process path writes its extra output into
                        // this.RoleButtonArrey.
                        mResult = new BLL.BLLInterestCalc(this.CurrentUserObj).getDetails(out this.RoleButtonArrey);
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        // The remote path writes its extra output into this.RoleButton on the
                        // shared this.
                        mResult = Service.getDetails(out this.RoleButton);
                    }
                }
                catch (Exception ex) {
                    // A failure after the out field was written leaves that field changed for
                    // later requests too, since it belongs to the client, not to this call.
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The second result is read from this.RoleButton at raise time on the UI
                    // thread.
                    if (this.getDetailsCompleted != null) this.getDetailsCompleted(this, new getDetailsCompletedEventArgs(new object[] { mResult, this.RoleButton }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// This is one of three parameterless lookups on BLLInterestCalc, for firm, branch and
        /// product. They differ only in the method called and the event raised, so a change to one
        /// usually belongs in all three.
        /// </summary>
        public void getIntCalcFirmAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLInterestCalc(this.CurrentUserObj).getIntCalcFirm();
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.getIntCalcFirm();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The handler receives one clsZipFile, null on failure, with userState from
                    // this call.
                    if (this.getIntCalcFirmCompleted != null) this.getIntCalcFirmCompleted(this, new getIntCalcFirmCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Fetches the branch list through getIntCalcBranch, in-process or remote, and reports it
        /// through getIntCalcBranchCompleted.
        /// </summary>
        public void getIntCalcBranchAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLInterestCalc(this.CurrentUserObj).getIntCalcBranch();
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.getIntCalcBranch();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // As in the other lookups, the handler must check the exception before reading
                    // the single result.
                    if (this.getIntCalcBranchCompleted != null) this.getIntCalcBranchCompleted(this, new getIntCalcBranchCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }


        /// <summary>
        /// Fetches the product list through getIntCalcProduct, in-process or remote, and reports it
        /// through getIntCalcProductCompleted.
        /// </summary>
        public void getIntCalcProductAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.BLLInterestCalc(this.CurrentUserObj).getIntCalcProduct();
                    }
                    else {
                        SystemSupportProxy.SystemSupportServiceClient Service = ServiceFactory.CreateSystemSupportClient();
                        mResult = Service.getIntCalcProduct();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // This is the last step of the task; after this post is queued the request
                    // holds no further state on this client.
                    if (this.getIntCalcProductCompleted != null) this.getIntCalcProductCompleted(this, new getIntCalcProductCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

    }
}
