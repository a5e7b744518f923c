/*
 * Wraps UtilityService operations in an event-based asynchronous form for a WPF client. Each
 * ...Async method runs the blocking call on a task started with Task.Factory.StartNew and catches
 * any exception. It then goes back to the application's dispatcher to raise the matching
 * ...Completed event. The call goes to a client obtained from
 * ServiceFactory.CreateUtilityServiceClient, or, in methods that test TwoTier, to a business-layer
 * object built with CurrentUserObj and run in this process. Results, including out and ref values,
 * are packed by position into an object array along with the caught exception, a cancelled flag of
 * false and the caller's userState.
 */
namespace FenraTo.UtilityServiceProxy {
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {

        /// <summary>
        /// Sends the three lists and the merge flag to the service's SaveCommonContractNSDEXSetup
        /// and reports the string it returns. The method returns as soon as the task is queued, so
        /// callers learn the outcome only from SaveCommonContractNSDEXSetupCompleted. There is no
        /// two-tier path here, so the service is contacted even when TwoTier is set.
        /// </summary>
        public void SaveCommonContractNSDEXSetupAsync(System.Collections.Generic.List<Model.PrePrintedCommonContractNCDEXSC> lst, System.Collections.Generic.List<Model.PrePrintedCommonContractNCDEXSC> lstExch, System.Collections.Generic.List<Model.PrePrintedCommonContractNCDEXSC> lstBranch, bool isMergeContractSetting, object userState = null) {
            // The delegate runs off the calling thread. The lists are captured by reference and
            // handed to the service only when the task runs, which is after this method has
            // returned.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts as null, so a call that throws reports a null result rather than a
                // partial one.
                string mResult = default(string);
                // An exception cannot be thrown across to the caller's thread from here, so the
                // failure is kept in this local and handed to the event args as their error.
                System.Exception _Exception = null;
                try {
                    // A client is requested from ServiceFactory for this call instead of calling
                    // through this ClientBase instance.
                    mResult = ServiceFactory.CreateUtilityServiceClient().SaveCommonContractNSDEXSetup(lst, lstExch, lstBranch, isMergeContractSetting);
                }
                catch (System.Exception e) {
                    // Any exception is swallowed here, including one raised while obtaining the
                    // client. It reaches the caller only through the event args, and is lost if
                    // nobody handles the event.
                    _Exception = e;
                }
                // BeginInvoke queues the callback on the UI dispatcher and returns without
                // waiting. Handlers therefore run on the UI thread and may touch WPF controls,
                // while the worker task finishes at once.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // With no subscriber, the result and any error are dropped without a trace.
                    if (this.SaveCommonContractNSDEXSetupCompleted != null) {
                        // The result sits at index 0 of the results array. If the service returns
                        // s, the args are built from {s}, null, false, userState; if it throws e,
                        // they are built from {null}, e, false, userState. Cancelled is always
                        // false, and userState comes back untouched so a caller with several saves
                        // in flight can tell them apart.
                        this.SaveCommonContractNSDEXSetupCompleted(this, new SaveCommonContractNSDEXSetupCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Same flow as the NSDEX save, but with PrePrintedCommonContractMCXSC lists and the
        /// service's SaveCommonContractCALTATRA. This method also always goes to the service,
        /// whatever TwoTier holds.
        /// </summary>
        public void SaveCommonContractCALTATRAAsync(System.Collections.Generic.List<Model.PrePrintedCommonContractMCXSC> lst, System.Collections.Generic.List<Model.PrePrintedCommonContractMCXSC> lstExch, System.Collections.Generic.List<Model.PrePrintedCommonContractMCXSC> lstBranch, bool isMergeContractSetting, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // lst, lstExch and lstBranch are passed by position. All three share one type,
                    // so swapping two of them would compile and still send the wrong set.
                    mResult = ServiceFactory.CreateUtilityServiceClient().SaveCommonContractCALTATRA(lst, lstExch, lstBranch, isMergeContractSetting);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveCommonContractCALTATRACompleted != null) {
                        this.SaveCommonContractCALTATRACompleted(this, new SaveCommonContractCALTATRACompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes nothing but userState and fetches a Model.clsZipFile from the service's
        /// getBranchCodeNSDX. On failure the event carries a null clsZipFile together with the
        /// error.
        /// </summary>
        public void getBranchCodeNSDXAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getBranchCodeNSDX();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // The dispatcher hop is queued whether the call succeeded or failed, so the
                // handler fires exactly once per call in either case.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBranchCodeNSDXCompleted != null) {
                        this.getBranchCodeNSDXCompleted(this, new getBranchCodeNSDXCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// This is the first method here with a two-tier path. When TwoTier is true, a
        /// bllPrePrintedCommonContract built with CurrentUserObj produces the branch codes in this
        /// process; otherwise the service does. Both paths fill the same mResult and raise the same
        /// event, so handlers need not know which one ran.
        /// </summary>
        public void getBranchCodeAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier and CurrentUserObj are read on the worker thread when the task runs,
                    // not when this method is called. A change made in between therefore decides
                    // which path is taken.
                    if (TwoTier)
                        mResult = new BLL.bllPrePrintedCommonContract(CurrentUserObj).getBranchCode();
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().getBranchCode();
                }
                catch (System.Exception e) {
                    // Both the in-process call and the service call sit inside one try, so a
                    // business-layer exception is reported exactly like a service fault.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBranchCodeCompleted != null) {
                        this.getBranchCodeCompleted(this, new getBranchCodeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Counterpart of getBranchCodeAsync for cash branch codes. Its in-process path uses
        /// bllPrePrintedBillSetup instead of bllPrePrintedCommonContract.
        /// </summary>
        public void getBranchCodeCashAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllPrePrintedBillSetup(CurrentUserObj).getBranchCodeCash();
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().getBranchCodeCash();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBranchCodeCashCompleted != null) {
                        this.getBranchCodeCashCompleted(this, new getBranchCodeCashCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Loads bill setup for one exchange code, branch code and option type. The three strings
        /// go unchanged to bllPrePrintedBillSetup.getBillSetup or to the service, with no checks
        /// here, so null values reach that layer as given.
        /// </summary>
        public void getBillSetupAsync(string tcExchCode, string tcBranchCode, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllPrePrintedBillSetup(CurrentUserObj).getBillSetup(tcExchCode, tcBranchCode, OptionType);
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().getBillSetup(tcExchCode, tcBranchCode, OptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getBillSetupCompleted != null) {
                        this.getBillSetupCompleted(this, new getBillSetupCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Saves bill setup lists, passing isGlobalSetting straight through. The returned string
        /// reaches the handler as results[0]; when the save throws, that slot is null and the error
        /// is set.
        /// </summary>
        public void SaveBillSetupAsync(System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lst, System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lstExch, System.Collections.Generic.List<Model.PrePrintedBillSetupSC> lstBranch, bool isGlobalSetting, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllPrePrintedBillSetup(CurrentUserObj).SaveBillSetup(lst, lstExch, lstBranch, isGlobalSetting);
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().SaveBillSetup(lst, lstExch, lstBranch, isGlobalSetting);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Tasks from several calls run concurrently, so with two saves in flight the
                // handlers fire in the order the tasks finish, not the order the methods were
                // called.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveBillSetupCompleted != null) {
                        this.SaveBillSetupCompleted(this, new SaveBillSetupCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Cash variant of SaveBillSetupAsync. It takes PrePrintedBillSetupCashSC lists and calls
        /// SaveBillSetupCash, either on bllPrePrintedBillSetup or on the service.
        /// </summary>
        public void SaveBillSetupCashAsync(System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lst, System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lstExch, System.Collections.Generic.List<Model.PrePrintedBillSetupCashSC> lstBranch, bool isGlobalSetting, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllPrePrintedBillSetup(CurrentUserObj).SaveBillSetupCash(lst, lstExch, lstBranch, isGlobalSetting);
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().SaveBillSetupCash(lst, lstExch, lstBranch, isGlobalSetting);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveBillSetupCashCompleted != null) {
                        this.SaveBillSetupCashCompleted(this, new SaveBillSetupCashCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Runs the service's TransferNseBooktype, which returns a string and also fills a list of
        /// BookTypeTransfer through an out parameter. Both values are sent to the handler, and
        /// there is no in-process path.
        /// </summary>
        public void TransferNseBooktypeAsync(string tcFilename, string tcExch, string tcExchOperation, int tnCorporateaction, string OptionName, string tcBooktype, System.DateTime dtTrans, string tcSegment, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Declared outside the try so the dispatcher lambda can still read it after a
                // failure; if the call throws, it stays null.
                System.Collections.Generic.List<Model.BookTypeTransfer> lstBSEScripDet = default(System.Collections.Generic.List<Model.BookTypeTransfer>);
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().TransferNseBooktype(out lstBSEScripDet, tcFilename, tcExch, tcExchOperation, tnCorporateaction, OptionName, tcBooktype, dtTrans, tcSegment);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.TransferNseBooktypeCompleted != null) {
                        // The string is at index 0 and the BookTypeTransfer list at index 1. Code
                        // that reads these results by position must use that order.
                        this.TransferNseBooktypeCompleted(this, new TransferNseBooktypeCompletedEventArgs(new object[] {
                                mResult, lstBSEScripDet}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Passes two file names, an option name, a transaction date and a combined file name to
        /// the service's BSENseScripcreation, and reports the clsZipFile it returns. This method
        /// only ever calls the service.
        /// </summary>
        public void BSENseScripcreationAsync(string tcBSEFilename, string tcNSEfilename, string OptionName, System.DateTime dtTransDate, string tcBseNsecombinefile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().BSENseScripcreation(tcBSEFilename, tcNSEfilename, OptionName, dtTransDate, tcBseNsecombinefile);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.BSENseScripcreationCompleted != null) {
                        this.BSENseScripcreationCompleted(this, new BSENseScripcreationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Asks for lock details between tdFrom and tdTo for one option name. The range is
        /// forwarded as given, so whatever bllDeleteDematDetail or the service does with an
        /// inverted range applies. In two-tier mode bllDeleteDematDetail does the work.
        /// </summary>
        public void getLockDetailAsync(System.DateTime tdFrom, System.DateTime tdTo, string Optionname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDeleteDematDetail(CurrentUserObj).getLockDetail(tdFrom, tdTo, Optionname);
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().getLockDetail(tdFrom, tdTo, Optionname);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getLockDetailCompleted != null) {
                        this.getLockDetailCompleted(this, new getLockDetailCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards the lock/unlock file name, the integer chkDinCrit and three dates to
        /// updateLockUnlock on bllDeleteDematDetail or the service, and reports the string result.
        /// The three DateTime arguments are positional and the same type, so their order matters.
        /// </summary>
        public void updateLockUnlockAsync(string tcLockUnlockfile, int chkDinCrit, System.DateTime dtCBRec, System.DateTime dtCBPay, System.DateTime DtJouEntry, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllDeleteDematDetail(CurrentUserObj).updateLockUnlock(tcLockUnlockfile, chkDinCrit, dtCBRec, dtCBPay, DtJouEntry);
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().updateLockUnlock(tcLockUnlockfile, chkDinCrit, dtCBRec, dtCBPay, DtJouEntry);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.updateLockUnlockCompleted != null) {
                        this.updateLockUnlockCompleted(this, new updateLockUnlockCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Both layers take the error text by ref. The caller's p_Error value seeds it, and
        /// whatever the callee leaves there comes back in the event at index 1, after the
        /// clsZipFile at index 0.
        /// </summary>
        public void getMemberShipCodeAsync(string tcExchange, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // p_Error is a plain value parameter, so this local copy is what gets passed by
                // ref. The caller's own variable is never changed; the updated text reaches the
                // caller only through the event.
                string p_Error_ = p_Error;
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getMemberShipCode(tcExchange, ref p_Error_);
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().getMemberShipCode(tcExchange, ref p_Error_);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getMemberShipCodeCompleted != null) {
                        // If the call throws, p_Error_ keeps whatever it held at that point. For a
                        // call that never wrote to it, that is the caller's seed value.
                        this.getMemberShipCodeCompleted(this, new getMemberShipCodeCompletedEventArgs(new object[] {
                                mResult, p_Error_}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Loads the portfolio product list. In two-tier mode it uses bllMilesSoftwareExport, the
        /// same class that getPortfolioexportAsync uses.
        /// </summary>
        public void getPortfolioProductAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllMilesSoftwareExport(CurrentUserObj).getPortfolioProduct();
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().getPortfolioProduct();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getPortfolioProductCompleted != null) {
                        this.getPortfolioProductCompleted(this, new getPortfolioProductCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Runs a portfolio export with twelve filter values and reports two clsZipFile objects:
        /// the returned one and a second one delivered through an out parameter. Integer flags such
        /// as tnEntireProduct, tnOnlynbfc and tnEntirebranch are forwarded here without being
        /// interpreted.
        /// </summary>
        public void getPortfolioexportAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, string tcClientFilter, string tcSegment, int tnAngleSelection, bool ShowDataGrid, int tnEntireProduct, string tcProduct, int tnTerminalExport, int tnOnlynbfc, int tnEntirebranch, string tcBranchfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Kept separate from mResult so both objects can be reported; it stays null if the
                // export throws.
                Model.clsZipFile _FileExport = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // Whichever layer runs assigns the out argument, so _FileExport is filled the
                    // same way on both paths.
                    if (TwoTier)
                        mResult = new BLL.bllMilesSoftwareExport(CurrentUserObj).getPortfolioexport(out _FileExport, tdStartDate, tdEndDate, tcClientFilter, tcSegment, tnAngleSelection, ShowDataGrid, tnEntireProduct, tcProduct, tnTerminalExport, tnOnlynbfc, tnEntirebranch, tcBranchfilter);
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().getPortfolioexport(out _FileExport, tdStartDate, tdEndDate, tcClientFilter, tcSegment, tnAngleSelection, ShowDataGrid, tnEntireProduct, tcProduct, tnTerminalExport, tnOnlynbfc, tnEntirebranch, tcBranchfilter);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getPortfolioexportCompleted != null) {
                        // Index 0 holds the returned object and index 1 the out-parameter object.
                        this.getPortfolioexportCompleted(this, new getPortfolioexportCompletedEventArgs(new object[] {
                                mResult, _FileExport}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Looks up a client list table through the service only. The lookup is driven by the
        /// selection integer, the ordering text, the main string, the firm filter and the
        /// tnOnlynbfc flag, all forwarded in that order.
        /// </summary>
        public void getMilesClientListTableAsync(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter, int tnOnlynbfc, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getMilesClientListTable(_Angleselection, _Ordercriteria, _MainString, _tcFirmFilter, tnOnlynbfc);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getMilesClientListTableCompleted != null) {
                        this.getMilesClientListTableCompleted(this, new getMilesClientListTableCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends a file name and a firm to TransferMaxPosLmt on bllMaxPosLmt in two-tier mode, or
        /// to the service otherwise, and reports the string result.
        /// </summary>
        public void TransferMaxPosLmtAsync(string tcFileName, string tcFirm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllMaxPosLmt(CurrentUserObj).TransferMaxPosLmt(tcFileName, tcFirm);
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().TransferMaxPosLmt(tcFileName, tcFirm);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.TransferMaxPosLmtCompleted != null) {
                        this.TransferMaxPosLmtCompleted(this, new TransferMaxPosLmtCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Fetches a firm list from the service even when TwoTier is set, whereas
        /// TransferMaxPosLmtAsync can run in process. A two-tier setup therefore still needs the
        /// service reachable for this list.
        /// </summary>
        public void GetFirmListForMaxPosAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetFirmListForMaxPos();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetFirmListForMaxPosCompleted != null) {
                        this.GetFirmListForMaxPosCompleted(this, new GetFirmListForMaxPosCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends a single Model.DelSebiPayout object, named listSeb, to InsertSebipayout and
        /// reports the string it returns.
        /// </summary>
        public void InsertSebipayoutAsync(Model.DelSebiPayout listSeb, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().InsertSebipayout(listSeb);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.InsertSebipayoutCompleted != null) {
                        this.InsertSebipayoutCompleted(this, new InsertSebipayoutCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Passes tcFilename to UpdateInterestRate, on bllInterestRate in two-tier mode or on the
        /// service otherwise, and reports the string result.
        /// </summary>
        public void UpdateInterestRateAsync(string tcFilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllInterestRate(CurrentUserObj).UpdateInterestRate(tcFilename);
                    else
                        mResult = ServiceFactory.CreateUtilityServiceClient().UpdateInterestRate(tcFilename);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateInterestRateCompleted != null) {
                        this.UpdateInterestRateCompleted(this, new UpdateInterestRateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends a list of ScripIssueSizeSC rows, the exchange code, a main file name and a file
        /// size to CompanyIssueDetails. lnFilesize is a long, so values above the int range pass
        /// through intact.
        /// </summary>
        public void CompanyIssueDetailsAsync(System.Collections.Generic.List<Model.ScripIssueSizeSC> lstCompIssueDet, string tcExchangeCode, string tcMainfilename, long lnFilesize, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().CompanyIssueDetails(lstCompIssueDet, tcExchangeCode, tcMainfilename, lnFilesize);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CompanyIssueDetailsCompleted != null) {
                        this.CompanyIssueDetailsCompleted(this, new CompanyIssueDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Calls companyIssueSizeforNSE on the service with a file name, an exchange code, a main
        /// file name and a file size, and reports the clsZipFile it returns.
        /// </summary>
        public void companyIssueSizeforNSEAsync(string tcfilename, string tcExchangeCode, string lcMainfilename, long lnFilesize, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string tcMainfilename = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().companyIssueSizeforNSE(tcfilename, tcExchangeCode, tcMainfilename, lnFilesize);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.companyIssueSizeforNSECompleted != null) {
                        this.companyIssueSizeforNSECompleted(this, new companyIssueSizeforNSECompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Calls FOGetExchList on the service with no arguments; only the clsZipFile it returns is
        /// reported.
        /// </summary>
        public void FOGetExchListAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().FOGetExchList();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.FOGetExchListCompleted != null) {
                        this.FOGetExchListCompleted(this, new FOGetExchListCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Passes a file name and an exchange code to GetFOContractMultiplier and reports the
        /// returned string. The service is always used.
        /// </summary>
        public void GetFOContractMultiplierAsync(string tcfilename, string tcExchangecode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetFOContractMultiplier(tcfilename, tcExchangecode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetFOContractMultiplierCompleted != null) {
                        this.GetFOContractMultiplierCompleted(this, new GetFOContractMultiplierCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends the old firm name and then the new one to UpdateFirmName. Both are strings, so
        /// swapping them would compile and pass the names in the opposite roles.
        /// </summary>
        public void UpdateFirmNameAsync(string tcoldfirmname, string tcnewfirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().UpdateFirmName(tcoldfirmname, tcnewfirmname);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdateFirmNameCompleted != null) {
                        this.UpdateFirmNameCompleted(this, new UpdateFirmNameCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Reports two string lists for the given option type: the list the call returns and
        /// RoleButton, which the call fills through an out parameter.
        /// </summary>
        public void RoleCheckforChangeFirmAsync(string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null when the call throws, so index 1 of the results can be null as well
                // as index 0.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                System.Collections.Generic.List<string> mResult = default(System.Collections.Generic.List<string>);
                System.Exception _Exception = null;
                try {
                    // RoleButton is filled through out by the service call, and the returned list
                    // lands in mResult. The results array keeps that order: mResult first,
                    // RoleButton second.
                    mResult = ServiceFactory.CreateUtilityServiceClient().RoleCheckforChangeFirm(out RoleButton, tcOptionType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.RoleCheckforChangeFirmCompleted != null) {
                        this.RoleCheckforChangeFirmCompleted(this, new RoleCheckforChangeFirmCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Fetches client annexure data for one exchange code from the service as a clsZipFile.
        /// </summary>
        public void GetClientAnnexureAsync(string tcExchange, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetClientAnnexure(tcExchange);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetClientAnnexureCompleted != null) {
                        this.GetClientAnnexureCompleted(this, new GetClientAnnexureCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Fetches firm details from the service with no arguments and reports the clsZipFile it
        /// returns.
        /// </summary>
        public void getFirmDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getFirmDetails();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getFirmDetailsCompleted != null) {
                        this.getFirmDetailsCompleted(this, new getFirmDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Saves a list of RakshakActSC rows. Unlike the other save methods in this class, it gets
        /// back a clsZipFile instead of a string.
        /// </summary>
        public void SaveRakshakDetailsAsync(System.Collections.Generic.List<Model.RakshakActSC> lstRakshak, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().SaveRakshakDetails(lstRakshak);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveRakshakDetailsCompleted != null) {
                        this.SaveRakshakDetailsCompleted(this, new SaveRakshakDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Passes a file name, an option name, a transaction date, the tcpledgeedpid and
        /// tcpledgeedpcode strings and an integer clearing type to GetObreTroLienDetails. This
        /// method only ever calls the service.
        /// </summary>
        public void GetObreTroLienDetailsAsync(string tcFilename, string OptionName, System.DateTime dtTrans, string tcpledgeedpid, string tcpledgeedpcode, int lnclearingtype, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetObreTroLienDetails(tcFilename, OptionName, dtTrans, tcpledgeedpid, tcpledgeedpcode, lnclearingtype);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetObreTroLienDetailsCompleted != null) {
                        this.GetObreTroLienDetailsCompleted(this, new GetObreTroLienDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends these values to GetAutoStrikemodification on the service: the transaction date,
        /// the existing and adjusted position file names, the symbol, the exchange and book type
        /// codes, the settlement number and the parent broker. Six of these are adjacent strings,
        /// so their order matters.
        /// </summary>
        public void GetAutoStrikemodificationAsync(System.DateTime tdTransactiondate, string tcExistingpositionfile, string tcAdjustedpositionfile, string tcSymbol, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcParentbroker, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetAutoStrikemodification(tdTransactiondate, tcExistingpositionfile, tcAdjustedpositionfile, tcSymbol, tcExchangecode, tcBooktypecode, tnSettlement, tcParentbroker);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetAutoStrikemodificationCompleted != null) {
                        this.GetAutoStrikemodificationCompleted(this, new GetAutoStrikemodificationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes fifteen inputs, two of them doubles (tnPenaltyamount and tnSttcharges) and several
        /// int flags passed as given. It also receives a file name and a date back through out
        /// parameters.
        /// </summary>
        public void NseAuctionFileTransferAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcAuctionfile, string tcReportfile, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, double tnPenaltyamount, int tnCsvfile, int tnFtpfileselection, double tnSttcharges, int tnAddDollar, string tcFobgfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string tcFileName = default(string);
                // Starts at default(DateTime), which is DateTime.MinValue, and keeps that value if
                // the call throws. A handler that sees this value with an error set should not
                // treat it as a real date.
                System.DateTime opdate = default(System.DateTime);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The two out locals are assigned when the call returns normally. Nothing here
                    // checks them before they are packed into the results.
                    mResult = ServiceFactory.CreateUtilityServiceClient().NseAuctionFileTransfer(out tcFileName, out opdate, tcExchangecode, tcBooktypecode, tnSettlement, tcAuctionfile, tcReportfile, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnPenaltyamount, tnCsvfile, tnFtpfileselection, tnSttcharges, tnAddDollar, tcFobgfile);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.NseAuctionFileTransferCompleted != null) {
                        // The order here is result, file name, date. BseAuctionFileTransferAsync
                        // packs the date before the file name, so code reading these arrays by
                        // index cannot use one layout for both.
                        this.NseAuctionFileTransferCompleted(this, new NseAuctionFileTransferCompletedEventArgs(new object[] {
                                mResult, tcFileName, opdate}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Follows the flow of NseAuctionFileTransferAsync with its own int flags (tnSelfAuction,
        /// tnAutobreakup, tnChargeServicetax, tnAspermarkup, tnAddDollar). It has no report file,
        /// no tcFobgfile and no double inputs, and its out parameters come in the order date, then
        /// file name.
        /// </summary>
        public void BseAuctionFileTransferAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcAuctionfile, System.DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, int tnSelfAuction, int tnAutobreakup, int tnChargeServicetax, int tnAspermarkup, int tnAddDollar, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.DateTime opdate = default(System.DateTime);
                string tcFileName = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().BseAuctionFileTransfer(out opdate, out tcFileName, tcExchangecode, tcBooktypecode, tnSettlement, tcAuctionfile, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnSelfAuction, tnAutobreakup, tnChargeServicetax, tnAspermarkup, tnAddDollar);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.BseAuctionFileTransferCompleted != null) {
                        // Results go out as clsZipFile, date, file name, which matches the order
                        // of the out arguments in the call.
                        this.BseAuctionFileTransferCompleted(this, new BseAuctionFileTransferCompletedEventArgs(new object[] {
                                mResult, opdate, tcFileName}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Passes one payment file name to the service's getReversepaymentdet and reports the
        /// clsZipFile it returns. ExportReversepaymentAsync also takes a tcPaymentfile.
        /// </summary>
        public void getReversepaymentdetAsync(string tcPaymentfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().getReversepaymentdet(tcPaymentfile);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getReversepaymentdetCompleted != null) {
                        this.getReversepaymentdetCompleted(this, new getReversepaymentdetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Forwards seventeen values by position: four leading strings, three dates, and two
        /// narration code groups each followed by four narration strings. Many adjacent arguments
        /// are strings, so a misordered argument still compiles.
        /// </summary>
        public void ExportReversepaymentAsync(string tcPaymentfile, string tcDebitAc, string tcJvseriescode, string tcReceiptseriescode, System.DateTime tdTransactiondate, System.DateTime tdJvdate, string tcJvnarrationcode, string tcJvnarration1, string tcJvnarration2, string tcJvnarration3, string tcJvnarration4, System.DateTime tdRecdate, string tcRecNarrationcode, string tcRecnarration1, string tcRecnarration2, string tcRecnarration3, string tcRecnarration4, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().ExportReversepayment(tcPaymentfile, tcDebitAc, tcJvseriescode, tcReceiptseriescode, tdTransactiondate, tdJvdate, tcJvnarrationcode, tcJvnarration1, tcJvnarration2, tcJvnarration3, tcJvnarration4, tdRecdate, tcRecNarrationcode, tcRecnarration1, tcRecnarration2, tcRecnarration3, tcRecnarration4);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExportReversepaymentCompleted != null) {
                        this.ExportReversepaymentCompleted(this, new ExportReversepaymentCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Calls GetMasterdet on the service with no arguments and reports the clsZipFile it
        /// returns.
        /// </summary>
        public void GetMasterdetAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetMasterdet();
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetMasterdetCompleted != null) {
                        this.GetMasterdetCompleted(this, new GetMasterdetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends the tcPaymentreversal string to Updatereversalpayreq and reports the string it
        /// returns. This method only ever calls the service.
        /// </summary>
        public void UpdatereversalpayreqAsync(string tcPaymentreversal, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().Updatereversalpayreq(tcPaymentreversal);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.UpdatereversalpayreqCompleted != null) {
                        this.UpdatereversalpayreqCompleted(this, new UpdatereversalpayreqCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes all its filters in one ClientDealerMappingParamSC object rather than separate
        /// arguments. That object is handed to GetDealerclmapping on the service when the task
        /// runs.
        /// </summary>
        public void GetDealerclmappingAsync(Model.ClientDealerMappingParamSC mMappingParamSC, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateUtilityServiceClient().GetDealerclmapping(mMappingParamSC);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDealerclmappingCompleted != null) {
                        this.GetDealerclmappingCompleted(this, new GetDealerclmappingCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
