namespace FenraTo.DayToDayProxy {
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        /// <summary>
        /// Runs the POA-to-beneficiary formula on a thread-pool task and raises
        /// PoabenformulaCompleted on the UI thread. The call returns at once; the result reaches
        /// the caller only through the event, never as a return value. Every Async method in this
        /// class follows the same shape, so a change to the pattern belongs in all of them.
        /// </summary>
        public void PoabenformulaAsync(int tnDatasessionid, int tnAngleselection, System.DateTime tdTransactiondate, System.DateTime tdEffectivedate, System.DateTime tdFinupto, int tnIgnoreamount, string tcDematsettlementfilter, string tcBackend, short tnDisplayledgerbalances, short tnClearbalance, short tnIgnorefirmnumber, string tcFirmfilter, short tnIncludefobal, string tcBranchFilter, string tcDematdetails, int tnIncludemargin, string tcCashsettlementfilter, double tnHaircut, double tnIgnorevalfactor, string tcXmlFile, System.DateTime tdPoadate, int tnTransfermodeclearance, System.DateTime tdSpandate, int tnIgnoreSebimtf, object userState = null) {
            // Task.Factory.StartNew uses the default scheduler, so the work never runs on the UI
            // thread and never blocks it. The returned task is not kept, so nothing here can wait
            // on it or cancel it.
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile mResult;
                System.Exception _Exception = null;
                // The result stays null when the call throws, so a handler must check the Error
                // property of the event args before reading the result.
                mResult = null;
                try {
                    // TwoTier picks the path: when true, the business logic runs in this process
                    // under the current user object; when false, the same request goes to the
                    // remote day-to-day service. Both branches must take the same arguments in the
                    // same order, or the two modes will give different results.
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        // A new service client is made for each call and is never closed or kept,
                        // so no channel state carries over from one call to the next.
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.Poabenformula(tnDatasessionid, tnAngleselection, tdTransactiondate, tdEffectivedate, tdFinupto, tnIgnoreamount, tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmfilter, tnIncludefobal, tcBranchFilter, tcDematdetails, tnIncludemargin, tcCashsettlementfilter, tnHaircut, tnIgnorevalfactor, tcXmlFile, tdPoadate, tnTransfermodeclearance, tdSpandate, tnIgnoreSebimtf);
                    }
                }
                catch (System.Exception e) {
                    // Any failure from either path, including a transport fault in three-tier
                    // mode, is caught here and handed to the completion event instead of escaping
                    // the task. Without this catch the exception would stay unobserved on the task
                    // and the UI would never hear that the call ended.
                    _Exception = e;
                }
                // Marshals the completion onto the WPF dispatcher, because handlers usually touch
                // UI-bound state. This depends on Application.Current being non-null, so these
                // methods need a running WPF application.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    // Reads the event field at the moment of firing. A handler attached after the
                    // call starts but before the dispatcher runs this delegate will still be
                    // notified.
                    if ((this.PoabenformulaCompleted != null)) {
                        // The object array is the result slot the generated event-args type reads
                        // from, so the order of its items must match that type's properties. The
                        // third argument is the cancelled flag, and it is always false because
                        // none of these operations can be cancelled.
                        this.PoabenformulaCompleted(this, new PoabenformulaCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Saves the POA stock update. There is no return value, so completion uses the plain
        /// AsyncCompletedEventArgs, and only Error and UserState carry any meaning.
        /// </summary>
        public void setPoastkupdateAsync(string tcPoaxmlfile, System.DateTime tdPoadate, string tcPledgeeDpcode, string tcPledgeeDpid, string tcMarginreqfile, string tcMachineIP, string tcEntryDoneAt, System.DateTime tdExecutiondate, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                System.Exception _Exception = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        // In three-tier mode the service operation is named PoatoBenSave rather
                        // than setPoastkupdate. The arguments must stay in the same order as the
                        // local call.
                        client.PoatoBenSave(tcPoaxmlfile, tdPoadate, tcPledgeeDpcode, tcPledgeeDpid, tcMarginreqfile, tcMachineIP, tcEntryDoneAt, tdExecutiondate);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.setPoastkupdateCompleted != null)) {
                        this.setPoastkupdateCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Builds the POA-to-market instruction file. It has two outputs: the zip result and an
        /// output-type string.
        /// </summary>
        public void getDospoatomarketinstructionAsync(string tcFilename, System.DateTime tdPoadate, string tcDpid, string tcTransfercritieria, System.DateTime tdExecutiondate, string CheqSeries, int tnFileType, int tncopies, string tcfilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile mResult;
                string p_OutputType;
                System.Exception _Exception = null;
                mResult = null;
                // Starts as an empty string, not null, so when the call fails the event still
                // carries a non-null output type.
                p_OutputType = string.Empty;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getDospoatomarketinstruction(out p_OutputType, tcFilename, tdPoadate, tcDpid, tcTransfercritieria, tdExecutiondate, CheqSeries, tnFileType, tncopies, tcfilename);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.getDospoatomarketinstructionCompleted != null)) {
                        // The item order matches the event args: the zip result first, then the
                        // output type.
                        this.getDospoatomarketinstructionCompleted(this, new getDospoatomarketinstructionCompletedEventArgs(new object[] {
                                        mResult,
                                        p_OutputType}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Builds the POA-to-beneficiary instruction file. It follows the same two-output pattern
        /// as the market instruction, plus an extra-line count.
        /// </summary>
        public void getDospoatobeninstructionAsync(string tcdwFilename, System.DateTime tdPoadate, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcBendpcode, int tnFileType, int tncopies, string tcfilename, int tnExtraLine, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile mResult;
                string p_OutputType;
                System.Exception _Exception = null;
                mResult = null;
                p_OutputType = string.Empty;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        // The out parameter comes first in the service signature, and tnExtraLine
                        // comes last in both paths.
                        mResult = client.getDospoatobeninstruction(out p_OutputType, tcdwFilename, tdPoadate, tcDpid, tcDepository, tdExecutiondate, tcBendpcode, tnFileType, tncopies, tcfilename, tnExtraLine);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.getDospoatobeninstructionCompleted != null)) {
                        this.getDospoatobeninstructionCompleted(this, new getDospoatobeninstructionCompletedEventArgs(new object[] {
                                        mResult,
                                        p_OutputType}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Fetches the details for one scrip code, packed in a clsZipFile.
        /// </summary>
        public void getScripwisedetailsAsync(string ScripCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getScripwisedetails(ScripCode);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.getScripwisedetailsCompleted != null)) {
                        this.getScripwisedetailsCompleted(this, new getScripwisedetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Saves a set of physical share records from a list of distinctive numbers. The result
        /// string comes straight from the business layer or the service.
        /// </summary>
        public void SaveInsertPhysicalAsync(System.Collections.Generic.List<Model.DistinctiveNumbrs> listDistinctiveDet, Model.modInsertShareIOdetailsparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.SaveInsertPhysical(listDistinctiveDet, param);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.SaveInsertPhysicalCompleted != null)) {
                        this.SaveInsertPhysicalCompleted(this, new SaveInsertPhysicalCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Fetches demat details per scrip. tnAngleSelction is passed through unchanged on both
        /// paths.
        /// </summary>
        public void getSharesDematDetailsAsync(Model.ScripWiseDematDetailsparam param, int tnAngleSelction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getSharesDematDetails(param, tnAngleSelction);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.getSharesDematDetailsCompleted != null)) {
                        this.getSharesDematDetailsCompleted(this, new getSharesDematDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Imports scrip data from a file. The business layer takes an extra leading empty-string
        /// argument that the service signature does not have, so the two call shapes differ by one
        /// parameter.
        /// </summary>
        public void InsertScripDataAsync(string fileName, string tcExchange, string tcSettlement, System.DateTime tdTransactionDate, int tnUniqueMenuID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.InsertScripData(fileName, tcExchange, tcSettlement, tdTransactionDate, tnUniqueMenuID);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.InsertScripDataCompleted != null)) {
                        this.InsertScripDataCompleted(this, new InsertScripDataCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Loads the role buttons for the current user. The button list is written to the shared
        /// instance fields RoleButtonArrey and RoleButton from a background thread, so two
        /// overlapping role checks on one client write to the same fields.
        /// </summary>
        public void CheckRoleAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        // On a failed call RoleButton keeps whatever value it had before, and that
                        // stale list is still sent in the event args below.
                        mResult = client.CheckRole(out RoleButton);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.CheckRoleCompleted != null)) {
                        // RoleButton is read again on the UI thread when the event fires, not at
                        // the moment the call finished, so a later role check that writes the
                        // field first changes what this handler sees.
                        this.CheckRoleCompleted(this, new CheckRoleCompletedEventArgs(new object[] {
                                        mResult,
                                        RoleButton}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Validates the selected exchange settlement and reports the result as a string.
        /// </summary>
        public void CheckSettlementAsync(Model.getSettlementMaster SelectedBseEXchItem, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.CheckSettlement(SelectedBseEXchItem);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.CheckSettlementCompleted != null)) {
                        this.CheckSettlementCompleted(this, new CheckSettlementCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Works like CheckRoleAsync but for opening books, and it writes to the same shared
        /// RoleButton fields. Running it at the same time as CheckRoleAsync lets one overwrite the
        /// other's buttons.
        /// </summary>
        public void CheckRoleOpeningBooksAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.CheckRoleOpeningBooks(out RoleButton);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.CheckRoleOpeningBooksCompleted != null)) {
                        this.CheckRoleOpeningBooksCompleted(this, new CheckRoleOpeningBooksCompletedEventArgs(new object[] {
                                        mResult,
                                        RoleButton}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Fetches the opening stock details for the given parameters.
        /// </summary>
        public void getOpeningStockdetailsAsync(Model.modOpeningStockparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getOpeningStockdetails(param);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.getOpeningStockdetailsCompleted != null)) {
                        this.getOpeningStockdetailsCompleted(this, new getOpeningStockdetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Saves the opening-stock portfolio. The deleted items and the current scrip list are sent
        /// together so that a single call applies both.
        /// </summary>
        public void savePortfolioAsync(System.Collections.Generic.List<Model.modOpeningStock> listdeleteditems, System.Collections.Generic.List<Model.modOpeningStock> listscrip, Model.modOpeningStockparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.savePortfolio(listdeleteditems, listscrip, param);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.savePortfolioCompleted != null)) {
                        this.savePortfolioCompleted(this, new savePortfolioCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Searches the cash company master by substring and returns the matches in a clsZipFile.
        /// </summary>
        public void SearchCashCompanyMasterAsync(string lcSubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.SearchCashCompanyMaster(lcSubString);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.SearchCashCompanyMasterCompleted != null)) {
                        this.SearchCashCompanyMasterCompleted(this, new SearchCashCompanyMasterCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Fetches internal close-out details for the given parameters.
        /// </summary>
        public void getInternalCloseOutDetailsAsync(Model.modInternalCloseOutparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getInternalCloseOutDetails(param);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.getInternalCloseOutDetailsCompleted != null)) {
                        this.getInternalCloseOutDetailsCompleted(this, new getInternalCloseOutDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Saves the internal close-out rows along with their parameters.
        /// </summary>
        public void SaveinternalCloseOutAsync(System.Collections.Generic.List<Model.InternalCloseOutDetails> listinternalCloseOut, Model.modInternalCloseOutparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.SaveinternalCloseOut(listinternalCloseOut, param);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.SaveinternalCloseOutCompleted != null)) {
                        this.SaveinternalCloseOutCompleted(this, new SaveinternalCloseOutCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Fetches NBFC-to-POA details.
        /// </summary>
        public void getNBFCtoPOAdetailsAsync(Model.modNBFCtoPOAparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getNBFCtoPOAdetails(param);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.getNBFCtoPOAdetailsCompleted != null)) {
                        this.getNBFCtoPOAdetailsCompleted(this, new getNBFCtoPOAdetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Saves NBFC-to-POA data from the named file.
        /// </summary>
        public void SaveNBFCtoPOAAsync(string fileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.SaveNBFCtoPOA(fileName);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.SaveNBFCtoPOACompleted != null)) {
                        this.SaveNBFCtoPOACompleted(this, new SaveNBFCtoPOACompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
        
        /// <summary>
        /// Fetches buy-in data. The local business method is named GetBuyInData, while the service
        /// operation and the event are named getBuyInBookType.
        /// </summary>
        public void getBuyInBookTypeAsync(Model.BuyInReversalparam param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile mResult;
                System.Exception _Exception = null;
                mResult = null;
                try {
                    if (base.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        var client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getBuyInBookType(param);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                {
                    if ((this.getBuyInBookTypeCompleted != null)) {
                        this.getBuyInBookTypeCompleted(this, new getBuyInBookTypeCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }), null);
            });
        }
    }
}
