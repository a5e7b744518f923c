/*
 * Runs each back-office operation on a task started with Task.Factory.StartNew, so the calling
 * thread returns at once and only learns the outcome through the matching Completed event. Some
 * methods check TwoTier. When it is true, they build a BLL object around CurrentUserObj and call
 * it in-process. Otherwise, and in every method that does not check TwoTier, a fresh client from
 * ServiceFactory.CreateDayToDayClient() is used. The result, any out value, the caught exception,
 * a cancelled flag of false and the caller's userState are then posted to the WPF dispatcher,
 * where the event is raised.
 */
namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        /// <summary>
        /// Starts Poabenformula in the background and reports through PoabenformulaCompleted. It
        /// never checks TwoTier, so it always goes through the service client. The method returns
        /// before the work begins, so the caller cannot rely on any order against other Async
        /// calls.
        /// </summary>
        public void PoabenformulaAsync(int tnDatasessionid, int tnAngleselection, System.DateTime tdTransactiondate, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, double tnHaircut, double tnIgnorevalfactor, string tcXmlFile, System.DateTime tdPoadate, int tnTransfermodeclearance, System.DateTime tdSpandate, int tnIgnoreSebimtf, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Starts as null so that, if the call throws, the event still gets a result slot,
                // holding null, next to the exception.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // A new client is created for every call. All twenty-four arguments are passed
                    // positionally in declaration order, so inserting or reordering a parameter
                    // must be mirrored here.
                    mResult = ServiceFactory.CreateDayToDayClient().Poabenformula(tnDatasessionid, tnAngleselection, tdTransactiondate, tdEffectivedate, tdFinupto, tnIgnoreamount, tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmfilter, tnIncludefobal, tcBranchFilter, tcDematdetails, tnIncludemargin, tcCashsettlementfilter, tnHaircut, tnIgnorevalfactor, tcXmlFile, tdPoadate, tnTransfermodeclearance, tdSpandate, tnIgnoreSebimtf);
                }
                catch (System.Exception e) {
                    // The exception is stored, not rethrown, so the failure reaches subscribers
                    // through the event args and is not left unobserved on the background task.
                    _Exception = e;
                }
                // BeginInvoke queues the callback on the UI dispatcher without waiting, so the
                // background task finishes without blocking on slow handlers. Handlers then run on
                // the UI thread and may touch UI elements.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event is read only when the dispatcher callback runs. If nobody is
                    // subscribed at that moment, the result and any exception are silently
                    // discarded.
                    if (this.PoabenformulaCompleted != null) {
                        // The object array fills the args' result slots, with the result at index
                        // 0. False marks the operation as not cancelled. userState is handed back
                        // unchanged so a caller can match overlapping requests to their responses.
                        this.PoabenformulaCompleted(this, new PoabenformulaCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Unlike the other methods here, userState has no default, so every caller must pass it
        /// explicitly, even as null.
        /// </summary>
        public void setPoastkupdateAsync(string tcPoaxmlfile, System.DateTime tdPoadate, string tcPledgeeDpcode, string tcPledgeeDpid, string tcMarginreqfile, string tcMachineIP, string tcEntryDoneAt, System.DateTime tdExecutiondate, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Null stays the reported result whenever either backend call throws.
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // When TwoTier is true, bllPOAPayin runs in this process with CurrentUserObj.
                    // Otherwise the service client is called. Both branches pass the same two
                    // arguments and yield a string, so the event sees the same shape either way.
                    if (TwoTier)
                        mResult = new BLL.bllPOAPayin(CurrentUserObj).setPoastkupdate(tcPoaxmlfile, tdPoadate);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().setPoastkupdate(tcPoaxmlfile, tdPoadate);
                }
                catch (System.Exception e) {
                    // Exceptions from either branch, including from constructing the BLL object or
                    // creating the client, land here.
                    _Exception = e;
                }
                // Same marshalling as the other methods: queued on the UI dispatcher, not awaited.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.setPoastkupdateCompleted != null) {
                        this.setPoastkupdateCompleted(this, new setPoastkupdateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// tcFilename and tcfilename differ only in case and occupy different positions in the
        /// service call, so swapping them at a call site compiles silently.
        /// </summary>
        public void getDospoatomarketinstructionAsync(string tcFilename, System.DateTime tdPoadate, string tcDpid, string tcTransfercritieria, System.DateTime tdExecutiondate, string CheqSeries, int tnFileType, int tncopies, string tcfilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Filled only through the out argument. If the call throws before assigning it, it
                // stays null and is reported as null.
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // This call always uses the service client; TwoTier is not consulted.
                    mResult = ServiceFactory.CreateDayToDayClient().getDospoatomarketinstruction(out p_OutputType, tcFilename, tdPoadate, tcDpid, tcTransfercritieria, tdExecutiondate, CheqSeries, tnFileType, tncopies, tcfilename);
                }
                catch (System.Exception e) {
                    // Assigning the exception does not clear p_OutputType, so subscribers should
                    // test the error before reading either slot.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDospoatomarketinstructionCompleted != null) {
                        // The array holds the result, then the output type. That order must match
                        // the positions the args class reads, or the two values would be swapped.
                        this.getDospoatomarketinstructionCompleted(this, new getDospoatomarketinstructionCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// tcdwFilename and tcfilename are distinct parameters sent in different positions.
        /// tnExtraLine is forwarded as the last argument on both paths.
        /// </summary>
        public void getDospoatobeninstructionAsync(string tcdwFilename, System.DateTime tdPoadate, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcBendpcode, int tnFileType, int tncopies, string tcfilename, int tnExtraLine, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Set by whichever branch runs through its out parameter, and null if that branch
                // throws before assigning it.
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // When TwoTier is true, bllPOAtoBen runs in-process. Both branches receive the
                    // identical argument list, so a parameter change must be made on both lines.
                    if (TwoTier)
                        mResult = new BLL.bllPOAtoBen(CurrentUserObj).getDospoatobeninstruction(out p_OutputType, tcdwFilename, tdPoadate, tcDpid, tcDepository, tdExecutiondate, tcBendpcode, tnFileType, tncopies, tcfilename, tnExtraLine);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getDospoatobeninstruction(out p_OutputType, tcdwFilename, tdPoadate, tcDpid, tcDepository, tdExecutiondate, tcBendpcode, tnFileType, tncopies, tcfilename, tnExtraLine);
                }
                catch (System.Exception e) {
                    // Catches failures from either path, so a two-tier run reports errors through
                    // the same event as a service run.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDospoatobeninstructionCompleted != null) {
                        // As with the market instruction call, the result is first and the output
                        // type second in the array.
                        this.getDospoatobeninstructionCompleted(this, new getDospoatobeninstructionCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// A one-argument lookup that always uses the service client, whatever TwoTier holds.
        /// </summary>
        public void getScripwisedetailsAsync(string ScripCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // ScripCode is forwarded as given; this method does no checks of its own for
                    // null or empty codes.
                    mResult = ServiceFactory.CreateDayToDayClient().getScripwisedetails(ScripCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getScripwisedetailsCompleted != null) {
                        // On failure the event carries null as its result together with the
                        // exception.
                        this.getScripwisedetailsCompleted(this, new getScripwisedetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Both the list and param are handed to the service client. The string reply is reported
        /// as the result, and this method does not interpret it.
        /// </summary>
        public void SaveInsertPhysicalAsync(System.Collections.Generic.List<Model.DistinctiveNumbrs> listDistinctiveDet, Model.modInsertShareIOdetailsparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Always uses the service client, with no TwoTier branch.
                    mResult = ServiceFactory.CreateDayToDayClient().SaveInsertPhysical(listDistinctiveDet, param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveInsertPhysicalCompleted != null) {
                        this.SaveInsertPhysicalCompleted(this, new SaveInsertPhysicalCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// tnAngleSelction is forwarded unchanged next to param on both paths.
        /// </summary>
        public void getSharesDematDetailsAsync(Model.ScripWiseDematDetailsparam param, int tnAngleSelction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // When TwoTier is true, bllDematDetails is built around CurrentUserObj and
                    // runs locally. Otherwise the same two arguments go to the service client.
                    if (TwoTier)
                        mResult = new BLL.bllDematDetails(CurrentUserObj).getSharesDematDetails(param, tnAngleSelction);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getSharesDematDetails(param, tnAngleSelction);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getSharesDematDetailsCompleted != null) {
                        this.getSharesDematDetailsCompleted(this, new getSharesDematDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards a file name with exchange, settlement, transaction date and menu id to the
        /// service, and reports the string reply.
        /// </summary>
        public void InsertScripDataAsync(string fileName, string tcExchange, string tcSettlement, System.DateTime tdTransactionDate, int tnUniqueMenuID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Always uses the service client; TwoTier is not checked.
                    mResult = ServiceFactory.CreateDayToDayClient().InsertScripData(fileName, tcExchange, tcSettlement, tdTransactionDate, tnUniqueMenuID);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.InsertScripDataCompleted != null) {
                        this.InsertScripDataCompleted(this, new InsertScripDataCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no inputs besides userState. The service supplies both a string result and a list
        /// through RoleButton.
        /// </summary>
        public void CheckRoleAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null if CheckRole throws before filling its out parameter, so handlers see
                // a null list on error.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // RoleButton is filled through the out parameter of this call.
                    mResult = ServiceFactory.CreateDayToDayClient().CheckRole(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CheckRoleCompleted != null) {
                        // The array holds the result, then RoleButton, so the list sits at index 1
                        // for the args class.
                        this.CheckRoleCompleted(this, new CheckRoleCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes the selected settlement-master item through to the service and reports its string
        /// reply.
        /// </summary>
        public void CheckSettlementAsync(Model.getSettlementMaster SelectedBseEXchItem, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Always uses the service client, whatever TwoTier holds.
                    mResult = ServiceFactory.CreateDayToDayClient().CheckSettlement(SelectedBseEXchItem);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CheckSettlementCompleted != null) {
                        this.CheckSettlementCompleted(this, new CheckSettlementCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Follows the same pattern as CheckRoleAsync but calls CheckRoleOpeningBooks. Its
        /// Completed event is separate, so a handler on CheckRoleCompleted does not see these
        /// results.
        /// </summary>
        public void CheckRoleOpeningBooksAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // RoleButton is filled through the out parameter.
                    mResult = ServiceFactory.CreateDayToDayClient().CheckRoleOpeningBooks(out RoleButton);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.CheckRoleOpeningBooksCompleted != null) {
                        // The array holds the result, then RoleButton, as in CheckRoleAsync.
                        this.CheckRoleOpeningBooksCompleted(this, new CheckRoleOpeningBooksCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches opening-stock details for param, either locally through bllOpeningStock or
        /// remotely, chosen by TwoTier.
        /// </summary>
        public void getOpeningStockdetailsAsync(Model.modOpeningStockparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The same param object reaches whichever path runs.
                    if (TwoTier)
                        mResult = new BLL.bllOpeningStock(CurrentUserObj).getOpeningStockdetails(param);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getOpeningStockdetails(param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getOpeningStockdetailsCompleted != null) {
                        this.getOpeningStockdetailsCompleted(this, new getOpeningStockdetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// listdeleteditems and listscrip are separate lists passed in that order, followed by
        /// param. This save always goes through the service client, even when the matching fetch
        /// ran in two-tier mode.
        /// </summary>
        public void savePortfolioAsync(System.Collections.Generic.List<Model.modOpeningStock> listdeleteditems, System.Collections.Generic.List<Model.modOpeningStock> listscrip, Model.modOpeningStockparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // The string reply is reported unchanged; success or failure is reflected only
                    // in the string or the exception.
                    mResult = ServiceFactory.CreateDayToDayClient().savePortfolio(listdeleteditems, listscrip, param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.savePortfolioCompleted != null) {
                        this.savePortfolioCompleted(this, new savePortfolioCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// lcSubString is forwarded as the search text on both paths.
        /// </summary>
        public void SearchCashCompanyMasterAsync(string lcSubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // When TwoTier is true, bllCashCompanyMaster runs in-process; otherwise the
                    // service client is used.
                    if (TwoTier)
                        mResult = new BLL.bllCashCompanyMaster(CurrentUserObj).SearchCashCompanyMaster(lcSubString);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().SearchCashCompanyMaster(lcSubString);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SearchCashCompanyMasterCompleted != null) {
                        this.SearchCashCompanyMasterCompleted(this, new SearchCashCompanyMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The fetch side of internal close-out. It and SaveinternalCloseOutAsync both choose
        /// bllInternalCloseOut when TwoTier is true.
        /// </summary>
        public void getInternalCloseOutDetailsAsync(Model.modInternalCloseOutparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // The same param is sent on either path, so the fetch and a later save can
                    // share one param object.
                    if (TwoTier)
                        mResult = new BLL.bllInternalCloseOut(CurrentUserObj).getInternalCloseOutDetails(param);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getInternalCloseOutDetails(param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getInternalCloseOutDetailsCompleted != null) {
                        this.getInternalCloseOutDetailsCompleted(this, new getInternalCloseOutDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Saves the close-out rows together with the param used to fetch them. The path is chosen
        /// by TwoTier, as in the fetch.
        /// </summary>
        public void SaveinternalCloseOutAsync(System.Collections.Generic.List<Model.InternalCloseOutDetails> listinternalCloseOut, Model.modInternalCloseOutparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // Each call creates a new bllInternalCloseOut, so no BLL instance is shared
                    // between the fetch and the save.
                    if (TwoTier)
                        mResult = new BLL.bllInternalCloseOut(CurrentUserObj).SaveinternalCloseOut(listinternalCloseOut, param);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().SaveinternalCloseOut(listinternalCloseOut, param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveinternalCloseOutCompleted != null) {
                        this.SaveinternalCloseOutCompleted(this, new SaveinternalCloseOutCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Fetches NBFC-to-POA details. TwoTier selects bllNBFCtoPOA or the service, as in the save
        /// below.
        /// </summary>
        public void getNBFCtoPOAdetailsAsync(Model.modNBFCtoPOAparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // A new bllNBFCtoPOA is constructed with CurrentUserObj on each call.
                    if (TwoTier)
                        mResult = new BLL.bllNBFCtoPOA(CurrentUserObj).getNBFCtoPOAdetails(param);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().getNBFCtoPOAdetails(param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getNBFCtoPOAdetailsCompleted != null) {
                        this.getNBFCtoPOAdetailsCompleted(this, new getNBFCtoPOAdetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends only a file name for saving. Its path follows TwoTier, like the matching fetch.
        /// </summary>
        public void SaveNBFCtoPOAAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                string mResult = default(string);
                System.Exception _Exception = null;
                try {
                    // In two-tier mode, fileName is handed straight to the local BLL, so it is
                    // resolved in this process.
                    if (TwoTier)
                        mResult = new BLL.bllNBFCtoPOA(CurrentUserObj).SaveNBFCtoPOA(fileName);
                    else
                        mResult = ServiceFactory.CreateDayToDayClient().SaveNBFCtoPOA(fileName);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SaveNBFCtoPOACompleted != null) {
                        this.SaveNBFCtoPOACompleted(this, new SaveNBFCtoPOACompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Always uses the service client. The clsZipFile reply is reported as the result of
        /// getBuyInBookTypeCompleted.
        /// </summary>
        public void getBuyInBookTypeAsync(Model.BuyInReversalparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // param is forwarded unchanged.
                    mResult = ServiceFactory.CreateDayToDayClient().getBuyInBookType(param);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event is checked on the UI thread. Handlers see either the reply or null
                    // plus the exception.
                    if (this.getBuyInBookTypeCompleted != null) {
                        this.getBuyInBookTypeCompleted(this, new getBuyInBookTypeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
